''' <summary>
''' Tests loading a PNG over the template and saving the picture as a PNG. The answer queue feeds
''' the file dialog its path and then the next message box its result.
''' </summary>
Public Class ImageTests
    <Fact>
    Public Sub LoadImageReducesToTheNearestColors()
        Template()
        ' Rows above 100 are (250,10,10) and the rest (10,10,240); answering Yes reduces them to
        ' the nearest palette colours, Red and Blue.
        Dim image = Png("near.png", 256, 256, Function(x, y) If(y < 100, Color.FromArgb(250, 10, 10), Color.FromArgb(10, 10, 240)))
        Run(Sub() Part("btnLoadImage").PerformClick(), image, MsgBoxResult.Yes)
        Run(Sub()
                Assert.Equal(Color.Red.ToArgb, Picture.GetPixel(5, 5).ToArgb)
                Assert.Equal(Color.Blue.ToArgb, Picture.GetPixel(5, 200).ToArgb)
                Assert.Equal({"Red", "Blue"}, Checked())
            End Sub)
    End Sub

    <Fact>
    Public Sub LoadImageAnsweredNoKeepsItAndOtherSizesAreRefused()
        Template()
        ' Answering No keeps the off-palette colour as it is and leaves all 25 boxes checked.
        Run(Sub() Part("btnLoadImage").PerformClick(), Png("asis.png", 256, 256, Function(x, y) Color.FromArgb(250, 10, 10)), MsgBoxResult.No)
        Run(Sub()
                Assert.Equal(Color.FromArgb(250, 10, 10).ToArgb, Picture.GetPixel(3, 3).ToArgb)
                Assert.Equal(25, Checked().Length)
            End Sub)
        ' A 128 × 128 PNG is refused against the 256 × 256 template, and Ok answers the message
        ' that says so.
        Run(Sub() Part("btnLoadImage").PerformClick(), Png("small.png", 128, 128, Function(x, y) Color.Red), MsgBoxResult.Ok)
        Assert.Equal("Selected image size (128x128) does not match template file!" & vbNewLine & "You have to use a 256x256 size image.", Messages.Last())
    End Sub

    <Fact>
    Public Sub SaveAsImageKeepsTheOwnSizeAndPixels()
        Load(RedBlue())
        Run(Sub()
                ' Zoom and aspect change only the view, so the saved file must still be 256 × 256
                ' with the same pixels.
                Part("btnZoomIn").PerformClick()
                Part("btnAspect").PerformClick()
            End Sub)
        Dim file = Path.Combine(Folder, "saved.png")
        Run(Sub() Part("btnSaveImage").PerformClick(), file)
        Using saved As New Bitmap(file)
            Assert.Equal(New Size(256, 256), saved.Size)
            Assert.Equal(Color.Red.ToArgb, saved.GetPixel(0, 0).ToArgb)
            Assert.Equal(Color.Blue.ToArgb, saved.GetPixel(127, 255).ToArgb)
            Assert.Equal(0, saved.GetPixel(128, 0).A)
        End Using
    End Sub
End Class
