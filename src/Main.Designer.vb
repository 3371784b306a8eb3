<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.pbImage = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelScroll = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.PanelConvert = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.pbConvert = New System.Windows.Forms.ProgressBar()
        Me.tlpSelectCanvasSize = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCanvasSize = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbX = New System.Windows.Forms.ComboBox()
        Me.cbY = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.cbTemplates = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnLoadpnt = New System.Windows.Forms.ToolStripButton()
        Me.btnLoadImage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSaveImage = New System.Windows.Forms.ToolStripButton()
        Me.btnSavepnt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.btnCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAspect = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.lblZoom = New System.Windows.Forms.ToolStripLabel()
        Me.btnZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnShowCost = New System.Windows.Forms.ToolStripButton()
        Me.btnColors = New System.Windows.Forms.ToolStripButton()
        Me.tsddLanguage = New System.Windows.Forms.ToolStripDropDownButton()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsddPalette = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmPalleteARK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPalleteAtlas = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelScroll.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelConvert.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.tlpSelectCanvasSize.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pbImage
        '
        Me.pbImage.Location = New System.Drawing.Point(0, 0)
        Me.pbImage.Margin = New System.Windows.Forms.Padding(0)
        Me.pbImage.Name = "pbImage"
        Me.pbImage.Size = New System.Drawing.Size(512, 256)
        Me.pbImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbImage.TabIndex = 0
        Me.pbImage.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "ARKpnt file|*.pnt"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.PanelScroll, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 50)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 264.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 264.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(619, 264)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.Panel1)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(3, 3)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(613, 258)
        Me.PanelScroll.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pbImage)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(514, 258)
        Me.Panel1.TabIndex = 3
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "PNG Image|*.png"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.Filter = "Recommended Image Files|*.png|Image Files|*.png;*.jpeg;*.jpg;*.gif;*.bmp"
        '
        'SaveFileDialog2
        '
        Me.SaveFileDialog2.Filter = "ARKpnt file|*.pnt"
        '
        'PanelConvert
        '
        Me.PanelConvert.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PanelConvert.BackColor = System.Drawing.Color.Transparent
        Me.PanelConvert.Controls.Add(Me.TableLayoutPanel4)
        Me.PanelConvert.Location = New System.Drawing.Point(168, 87)
        Me.PanelConvert.Name = "PanelConvert"
        Me.PanelConvert.Size = New System.Drawing.Size(323, 39)
        Me.PanelConvert.TabIndex = 1
        Me.PanelConvert.Visible = False
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.lblProgress, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.pbConvert, 0, 1)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(323, 39)
        Me.TableLayoutPanel4.TabIndex = 2
        '
        'lblProgress
        '
        Me.lblProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress.Location = New System.Drawing.Point(3, 0)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(317, 13)
        Me.lblProgress.TabIndex = 1
        Me.lblProgress.Text = "Converting..."
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pbConvert
        '
        Me.pbConvert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbConvert.Location = New System.Drawing.Point(6, 16)
        Me.pbConvert.Margin = New System.Windows.Forms.Padding(6, 3, 6, 3)
        Me.pbConvert.Name = "pbConvert"
        Me.pbConvert.Size = New System.Drawing.Size(311, 16)
        Me.pbConvert.TabIndex = 0
        '
        'tlpSelectCanvasSize
        '
        Me.tlpSelectCanvasSize.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.tlpSelectCanvasSize.AutoSize = True
        Me.tlpSelectCanvasSize.ColumnCount = 3
        Me.tlpSelectCanvasSize.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSelectCanvasSize.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpSelectCanvasSize.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSelectCanvasSize.Controls.Add(Me.lblCanvasSize, 0, 0)
        Me.tlpSelectCanvasSize.Controls.Add(Me.Label2, 1, 1)
        Me.tlpSelectCanvasSize.Controls.Add(Me.cbX, 0, 1)
        Me.tlpSelectCanvasSize.Controls.Add(Me.cbY, 2, 1)
        Me.tlpSelectCanvasSize.Controls.Add(Me.btnOK, 0, 2)
        Me.tlpSelectCanvasSize.Controls.Add(Me.btnCancel, 2, 2)
        Me.tlpSelectCanvasSize.Location = New System.Drawing.Point(225, 87)
        Me.tlpSelectCanvasSize.Name = "tlpSelectCanvasSize"
        Me.tlpSelectCanvasSize.RowCount = 3
        Me.tlpSelectCanvasSize.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectCanvasSize.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectCanvasSize.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpSelectCanvasSize.Size = New System.Drawing.Size(215, 90)
        Me.tlpSelectCanvasSize.TabIndex = 3
        Me.tlpSelectCanvasSize.Visible = False
        '
        'lblCanvasSize
        '
        Me.lblCanvasSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCanvasSize.AutoSize = True
        Me.tlpSelectCanvasSize.SetColumnSpan(Me.lblCanvasSize, 3)
        Me.lblCanvasSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCanvasSize.Location = New System.Drawing.Point(49, 8)
        Me.lblCanvasSize.Margin = New System.Windows.Forms.Padding(3, 8, 3, 8)
        Me.lblCanvasSize.Name = "lblCanvasSize"
        Me.lblCanvasSize.Size = New System.Drawing.Size(116, 13)
        Me.lblCanvasSize.TabIndex = 1
        Me.lblCanvasSize.Text = "Set Canvas tile size"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(101, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "x"
        '
        'cbX
        '
        Me.cbX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cbX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbX.FormattingEnabled = True
        Me.cbX.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cbX.Location = New System.Drawing.Point(40, 32)
        Me.cbX.MaxDropDownItems = 12
        Me.cbX.Name = "cbX"
        Me.cbX.Size = New System.Drawing.Size(55, 21)
        Me.cbX.TabIndex = 3
        '
        'cbY
        '
        Me.cbY.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbY.FormattingEnabled = True
        Me.cbY.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8"})
        Me.cbY.Location = New System.Drawing.Point(120, 32)
        Me.cbY.Name = "cbY"
        Me.cbY.Size = New System.Drawing.Size(55, 21)
        Me.cbY.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnOK.Location = New System.Drawing.Point(20, 64)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnCancel.Location = New System.Drawing.Point(120, 64)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cbTemplates, Me.ToolStripSeparator5, Me.btnLoadpnt, Me.btnLoadImage, Me.ToolStripSeparator1, Me.btnSaveImage, Me.btnSavepnt})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(638, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.TabStop = True
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'cbTemplates
        '
        Me.cbTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTemplates.MaxDropDownItems = 12
        Me.cbTemplates.Name = "cbTemplates"
        Me.cbTemplates.Size = New System.Drawing.Size(130, 25)
        Me.cbTemplates.ToolTipText = "Load a template"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btnLoadpnt
        '
        Me.btnLoadpnt.AutoToolTip = False
        Me.btnLoadpnt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnLoadpnt.Image = CType(resources.GetObject("btnLoadpnt.Image"), System.Drawing.Image)
        Me.btnLoadpnt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLoadpnt.Name = "btnLoadpnt"
        Me.btnLoadpnt.Size = New System.Drawing.Size(90, 22)
        Me.btnLoadpnt.Text = "&Load ARKpnt file"
        Me.btnLoadpnt.ToolTipText = "Load a .pnt file (ARK paint format)"
        '
        'btnLoadImage
        '
        Me.btnLoadImage.AutoToolTip = False
        Me.btnLoadImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnLoadImage.Image = CType(resources.GetObject("btnLoadImage.Image"), System.Drawing.Image)
        Me.btnLoadImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLoadImage.Name = "btnLoadImage"
        Me.btnLoadImage.Size = New System.Drawing.Size(67, 22)
        Me.btnLoadImage.Text = "Load &Image"
        Me.btnLoadImage.ToolTipText = "Load and convert image"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnSaveImage
        '
        Me.btnSaveImage.AutoToolTip = False
        Me.btnSaveImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnSaveImage.Image = CType(resources.GetObject("btnSaveImage.Image"), System.Drawing.Image)
        Me.btnSaveImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSaveImage.Name = "btnSaveImage"
        Me.btnSaveImage.Size = New System.Drawing.Size(82, 22)
        Me.btnSaveImage.Text = "&Save as Image"
        Me.btnSaveImage.ToolTipText = "Save paint as image"
        '
        'btnSavepnt
        '
        Me.btnSavepnt.AutoToolTip = False
        Me.btnSavepnt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnSavepnt.Image = CType(resources.GetObject("btnSavepnt.Image"), System.Drawing.Image)
        Me.btnSavepnt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSavepnt.Name = "btnSavepnt"
        Me.btnSavepnt.Size = New System.Drawing.Size(105, 22)
        Me.btnSavepnt.Text = "Save as &ARKpnt file"
        Me.btnSavepnt.ToolTipText = "Save as .pnt file (ARK paint format)"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCopy, Me.btnPaste, Me.ToolStripSeparator2, Me.btnAspect, Me.ToolStripSeparator4, Me.btnZoomOut, Me.lblZoom, Me.btnZoomIn, Me.ToolStripSeparator3, Me.btnShowCost, Me.btnColors, Me.tsddLanguage, Me.tsddPalette})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 25)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(638, 25)
        Me.ToolStrip2.TabIndex = 2
        Me.ToolStrip2.TabStop = True
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'btnCopy
        '
        Me.btnCopy.AutoToolTip = False
        Me.btnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnCopy.Image = CType(resources.GetObject("btnCopy.Image"), System.Drawing.Image)
        Me.btnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(36, 22)
        Me.btnCopy.Text = "&Copy"
        Me.btnCopy.ToolTipText = "Copy paint to Clipboard as image"
        '
        'btnPaste
        '
        Me.btnPaste.AutoToolTip = False
        Me.btnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnPaste.Image = CType(resources.GetObject("btnPaste.Image"), System.Drawing.Image)
        Me.btnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(38, 22)
        Me.btnPaste.Text = "&Paste"
        Me.btnPaste.ToolTipText = "Paste image from Clipboard"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnAspect
        '
        Me.btnAspect.AutoToolTip = False
        Me.btnAspect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnAspect.Image = CType(resources.GetObject("btnAspect.Image"), System.Drawing.Image)
        Me.btnAspect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAspect.Name = "btnAspect"
        Me.btnAspect.Size = New System.Drawing.Size(67, 22)
        Me.btnAspect.Text = "Asp&ect: 2:1"
        Me.btnAspect.ToolTipText = "Set aspect ratio (only for displaying, will not affect save!)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btnZoomOut
        '
        Me.btnZoomOut.AutoToolTip = False
        Me.btnZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnZoomOut.Image = CType(resources.GetObject("btnZoomOut.Image"), System.Drawing.Image)
        Me.btnZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.btnZoomOut.Text = "-"
        Me.btnZoomOut.ToolTipText = "Zoom Out"
        '
        'lblZoom
        '
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(69, 22)
        Me.lblZoom.Text = "&Zoom: 100%"
        Me.lblZoom.ToolTipText = "Click to toggle 50/100%"
        '
        'btnZoomIn
        '
        Me.btnZoomIn.AutoToolTip = False
        Me.btnZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnZoomIn.Image = CType(resources.GetObject("btnZoomIn.Image"), System.Drawing.Image)
        Me.btnZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.btnZoomIn.Text = "+"
        Me.btnZoomIn.ToolTipText = "Zoom In"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btnShowCost
        '
        Me.btnShowCost.AutoToolTip = False
        Me.btnShowCost.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnShowCost.Image = CType(resources.GetObject("btnShowCost.Image"), System.Drawing.Image)
        Me.btnShowCost.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnShowCost.Name = "btnShowCost"
        Me.btnShowCost.Size = New System.Drawing.Size(77, 22)
        Me.btnShowCost.Text = "Sho&w costs..."
        Me.btnShowCost.ToolTipText = "Show color costs window"
        '
        'btnColors
        '
        Me.btnColors.AutoToolTip = False
        Me.btnColors.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnColors.Image = CType(resources.GetObject("btnColors.Image"), System.Drawing.Image)
        Me.btnColors.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnColors.Name = "btnColors"
        Me.btnColors.Size = New System.Drawing.Size(75, 22)
        Me.btnColors.Text = "Limit c&olors..."
        Me.btnColors.ToolTipText = "Limit the colors used in paint"
        '
        'tsddLanguage
        '
        Me.tsddLanguage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsddLanguage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsddLanguage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem})
        Me.tsddLanguage.Image = CType(resources.GetObject("tsddLanguage.Image"), System.Drawing.Image)
        Me.tsddLanguage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddLanguage.Name = "tsddLanguage"
        Me.tsddLanguage.Size = New System.Drawing.Size(67, 22)
        Me.tsddLanguage.Text = "Language"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Checked = True
        Me.EnglishToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'tsddPalette
        '
        Me.tsddPalette.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsddPalette.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsddPalette.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmPalleteARK, Me.tsmPalleteAtlas})
        Me.tsddPalette.Image = CType(resources.GetObject("tsddPalette.Image"), System.Drawing.Image)
        Me.tsddPalette.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddPalette.Name = "tsddPalette"
        Me.tsddPalette.Size = New System.Drawing.Size(85, 22)
        Me.tsddPalette.Text = "Palette (ARK)"
        '
        'tsmPalleteARK
        '
        Me.tsmPalleteARK.Checked = True
        Me.tsmPalleteARK.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmPalleteARK.Name = "tsmPalleteARK"
        Me.tsmPalleteARK.Size = New System.Drawing.Size(152, 22)
        Me.tsmPalleteARK.Text = "ARK"
        '
        'tsmPalleteAtlas
        '
        Me.tsmPalleteAtlas.Name = "tsmPalleteAtlas"
        Me.tsmPalleteAtlas.Size = New System.Drawing.Size(152, 22)
        Me.tsmPalleteAtlas.Text = "Atlas"
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 329)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.tlpSelectCanvasSize)
        Me.Controls.Add(Me.PanelConvert)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(547, 356)
        Me.Name = "Main"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "ARKpnt Editor"
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.PanelConvert.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.tlpSelectCanvasSize.ResumeLayout(False)
        Me.tlpSelectCanvasSize.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbImage As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PanelScroll As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelConvert As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents pbConvert As System.Windows.Forms.ProgressBar
    Friend WithEvents tlpSelectCanvasSize As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblCanvasSize As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbX As System.Windows.Forms.ComboBox
    Friend WithEvents cbY As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cbTemplates As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btnLoadpnt As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnLoadImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSaveImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSavepnt As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAspect As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblZoom As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnShowCost As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnColors As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tsddLanguage As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsddPalette As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmPalleteARK As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPalleteAtlas As System.Windows.Forms.ToolStripMenuItem
End Class
