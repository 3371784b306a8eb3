''' <summary>
''' Tests how zoom and aspect clicks set the picture box size for the 256 × 256 RedBlue picture.
''' Zoom and aspect are first stepped to known states.
''' </summary>
Public Class ViewTests
    Private Shared Sub Click(name As String, Optional times As Integer = 1)
        For i = 1 To times
            Part(name).PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub AspectAndZoomSetTheShownSize()
        Load(RedBlue())
        Run(Sub()
                Dim zoom = Part("lblZoom")
                ' Clicking the zoom label changes the zoom, and the loop stops at 100 %.
                Do Until zoom.Text = "&Zoom: 100%"
                    zoom.PerformClick()
                Loop
                Do Until Part("btnAspect").Text = "Asp&ect: 2:1"
                    Click("btnAspect")
                Loop
                ' One click past 2:1 gives 1:2, which doubles the height: 256 × 512.
                Click("btnAspect")
                Assert.Equal("Asp&ect: 1:2", Part("btnAspect").Text)
                Assert.Equal(New Size(256, 512), Part("pbImage").Size)
                ' Double-clicking the picture, called through reflection, sets the aspect back to
                ' 1:1.
                Part("pbImage").GetType().GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Part("pbImage"), {EventArgs.Empty})
                Assert.Equal("Asp&ect: 1:1", Part("btnAspect").Text)
                Click("btnAspect")
                Click("btnZoomIn", 5)
                ' One click from 1:1 gives 2:1 (512 × 256 at 100 %). Five zoom-ins reach 768 ×
                ' 384, i.e. 150 %.
                Assert.Equal(New Size(768, 384), Part("pbImage").Size)
                ' Twenty zoom-outs stop at 20 % and sixty zoom-ins stop at 500 %.
                Click("btnZoomOut", 20)
                Assert.Equal("&Zoom: 20%", zoom.Text)
                Click("btnZoomIn", 60)
                Assert.Equal("&Zoom: 500%", zoom.Text)
                ' From 500 % a label click gives 100 % and the next gives 50 %, where 2:1 shows
                ' 256 × 128.
                zoom.PerformClick()
                Assert.Equal("&Zoom: 100%", zoom.Text)
                zoom.PerformClick()
                Assert.Equal("&Zoom: 50%", zoom.Text)
                Assert.Equal(New Size(256, 128), Part("pbImage").Size)
            End Sub)
    End Sub
End Class
