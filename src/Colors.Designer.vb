<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Colors
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Colors))
        Me.tlpColors = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnAll = New System.Windows.Forms.Button()
        Me.btnNone = New System.Windows.Forms.Button()
        Me.btnInv = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.lblColors = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpColors
        '
        Me.tlpColors.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpColors.AutoScroll = True
        Me.tlpColors.BackColor = System.Drawing.SystemColors.Control
        Me.tlpColors.ColumnCount = 1
        Me.TableLayoutPanel1.SetColumnSpan(Me.tlpColors, 3)
        Me.tlpColors.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpColors.Location = New System.Drawing.Point(3, 61)
        Me.tlpColors.Name = "tlpColors"
        Me.tlpColors.Padding = New System.Windows.Forms.Padding(3)
        Me.tlpColors.RowCount = 25
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpColors.Size = New System.Drawing.Size(163, 607)
        Me.tlpColors.TabIndex = 4
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.tlpColors, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAll, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNone, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnInv, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnUpdate, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblColors, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(169, 670)
        Me.TableLayoutPanel1.TabIndex = 7
        '
        'btnAll
        '
        Me.btnAll.AutoSize = True
        Me.btnAll.Location = New System.Drawing.Point(3, 3)
        Me.btnAll.Name = "btnAll"
        Me.btnAll.Size = New System.Drawing.Size(48, 23)
        Me.btnAll.TabIndex = 0
        Me.btnAll.Text = "All"
        Me.btnAll.UseVisualStyleBackColor = True
        '
        'btnNone
        '
        Me.btnNone.AutoSize = True
        Me.btnNone.Location = New System.Drawing.Point(57, 3)
        Me.btnNone.Name = "btnNone"
        Me.btnNone.Size = New System.Drawing.Size(53, 23)
        Me.btnNone.TabIndex = 1
        Me.btnNone.Text = "None"
        Me.btnNone.UseVisualStyleBackColor = True
        '
        'btnInv
        '
        Me.btnInv.AutoSize = True
        Me.btnInv.Location = New System.Drawing.Point(116, 3)
        Me.btnInv.Name = "btnInv"
        Me.btnInv.Size = New System.Drawing.Size(48, 23)
        Me.btnInv.TabIndex = 2
        Me.btnInv.Text = "Invert"
        Me.btnInv.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnUpdate.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.btnUpdate, 2)
        Me.btnUpdate.Location = New System.Drawing.Point(70, 32)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(83, 23)
        Me.btnUpdate.TabIndex = 3
        Me.btnUpdate.Text = "Update image"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'lblColors
        '
        Me.lblColors.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblColors.AutoSize = True
        Me.lblColors.Location = New System.Drawing.Point(9, 37)
        Me.lblColors.Name = "lblColors"
        Me.lblColors.Size = New System.Drawing.Size(35, 13)
        Me.lblColors.TabIndex = 11
        Me.lblColors.Text = "25/25"
        '
        'Colors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(169, 670)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Colors"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Colors"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tlpColors As TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnAll As Button
    Friend WithEvents btnInv As Button
    Friend WithEvents btnNone As Button
    Friend WithEvents btnUpdate As Button
    Friend WithEvents lblColors As Label
End Class
