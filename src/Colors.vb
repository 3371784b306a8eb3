Public Class Colors
    ' Form containing the colors

    ''' <summary>Check if the program is currently updating the form</summary>
    Public isProgrammUpdating As Boolean = False

    ''' <summary>
    ''' Starts at 1, leaving palette entry 0 untouched.
    ''' </summary>
    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        ' Select all the colors

        For i As Integer = 1 To Main._palette.Count - 1
            Main.colorcbs(i).Checked = True
        Next
        RecalcColorsUsed()
    End Sub

    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click
        ' Deselect all the colors

        For i As Integer = 1 To Main._palette.Count - 1
            Main.colorcbs(i).Checked = False
        Next
        RecalcColorsUsed()
    End Sub

    Private Sub btnInv_Click(sender As Object, e As EventArgs) Handles btnInv.Click
        ' Invert the selection of colors

        For i As Integer = 1 To Main._palette.Count - 1
            Main.colorcbs(i).Checked = Not Main.colorcbs(i).Checked
        Next
        RecalcColorsUsed()
    End Sub

    ''' <summary>
    ''' The caption doubles as the run state: a translated "Update image" starts the update, any
    ''' other caption marks an abort request.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        ' Update or Abort the image update
        If btnUpdate.Text = Main.gt("Update image") Then
            btnUpdate.Text = Main.gt("Abort")
            Main.UpdateColors()
        Else
            btnUpdate.Text = Main.gt("Aborting...")
        End If
    End Sub

    Private Sub Colors_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Unless the main window is closing, hide instead, so the form keeps its state.
        If Not Main.isclosing Then
            e.Cancel = True
            Visible = False ' Don't close the form, just hide it!
        End If
    End Sub

    ''' <summary>
    ''' Palette entry 0 is skipped, so 26 entries give a label such as "7/25". Update stays disabled
    ''' while nothing is selected.
    ''' </summary>
    Public Sub RecalcColorsUsed()
        ' Recalculate how many colors are selected and check, if any color is selected

        Dim counter = 0
        For x = 1 To Main._palette.Count - 1
            If Main.colorcbs(x).Checked Then counter += 1
        Next
        lblColors.Text = counter & "/" & Main._palette.Count - 1
        If counter < 1 Then
            Me.btnUpdate.Enabled = False
        Else
            Me.btnUpdate.Enabled = True
        End If
    End Sub

    Public Sub CheckBoxChecked(sender As System.Object, e As System.EventArgs)
        ' If a color is altered, update the form
        If Not isProgrammUpdating Then
            RecalcColorsUsed()
        End If
    End Sub
End Class
