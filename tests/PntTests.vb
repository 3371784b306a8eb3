''' <summary>
''' Tests loading and saving .pnt files written by the Pnt helper. In those files the 20-byte header
''' holds the width in bytes 4–5 and the height in bytes 8–9, low byte first. Each following byte is
''' one pixel's ID, in rows.
''' </summary>
Public Class PntTests
    <Fact>
    Public Sub LoadShowsThePaletteColorsAndChecksThem()
        Load(RedBlue())
        Run(Sub()
                Assert.Equal(Color.Red.ToArgb, Picture.GetPixel(0, 0).ToArgb)
                Assert.Equal(Color.Blue.ToArgb, Picture.GetPixel(127, 255).ToArgb)
                ' ID 0 pixels come out fully transparent.
                Assert.Equal(0, Picture.GetPixel(128, 0).A)
                Assert.Equal({"Red", "Blue"}, Checked())
                Assert.Equal("2/25", Member(Forms("Colors"), "lblColors").Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub LoadReadsAFileThatIsOpenOnlyForReading()
        Dim file = Pnt("held.pnt", 128, 128, Function(x, y) 3)
        ' With the file held open for reading and sharing read only, the load must still succeed.
        Using New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read)
            Load(file)
        End Using
        Run(Sub() Assert.Equal(Color.Blue.ToArgb, Picture.GetPixel(0, 0).ToArgb))
    End Sub

    <Fact>
    Public Sub LoadTakes128AndRefusesOtherSizes()
        ' 128 × 128 is accepted, and the shown bitmap is kept for comparison after the refused
        ' load.
        Load(Pnt("small.pnt", 128, 128, Function(x, y) 1))
        Dim shown As Image = Nothing
        Run(Sub()
                shown = Picture()
                Assert.Equal(New Size(128, 128), shown.Size)
            End Sub)
        Load(Pnt("tiny.pnt", 64, 64, Function(x, y) 1))
        Assert.Equal("This .pnt Image size is currently not supported, sorry!", Messages.Last())
        ' After the 64 × 64 refusal the very same bitmap is still shown.
        Run(Sub() Assert.Same(shown, Picture()))
    End Sub

    <Fact>
    Public Sub SavingALoadedFileGivesTheSameBytes()
        Dim source = RedBlue()
        Load(source)
        Dim copy = Path.Combine(Folder, "copy.pnt")
        ' Loading and saving again must reproduce the file byte for byte.
        Run(Sub() Part("btnSavepnt").PerformClick(), copy)
        Assert.Equal(File.ReadAllBytes(source), File.ReadAllBytes(copy))
    End Sub

    <Fact>
    Public Sub SavingAColorOutsideThePaletteWritesZeroAndWarns()
        Template()
        ' Column 0 gets an off-palette red, kept by answering No. Every other pixel is Red.
        Dim image = Png("outside.png", 256, 256, Function(x, y) If(x = 0, Color.FromArgb(250, 10, 10), Color.Red))
        Run(Sub() Part("btnLoadImage").PerformClick(), image, MsgBoxResult.No)
        Dim saved = Path.Combine(Folder, "outside.pnt")
        Run(Sub() Part("btnSavepnt").PerformClick(), saved, MsgBoxResult.No)
        Assert.StartsWith("The .pnt file has been saved but some colors have changed!", Messages.Last())
        Dim bytes = File.ReadAllBytes(saved)
        ' Byte 20 is pixel (0, 0), the off-palette one, written as 0. Byte 21 is pixel (1, 0),
        ' Red, written as ID 1.
        Assert.Equal(0, bytes(20))
        Assert.Equal(1, bytes(21))
    End Sub

    <Fact>
    Public Sub SaveRefusesAnotherSizeAndAMissingHeader()
        ' A file whose width is taken before its height is refused leaves that width behind.
        Dim bytes = File.ReadAllBytes(RedBlue())
        ' Width becomes 0 + 2 × 256 = 512 and height 0 + 13 × 256 = 3328, while the pixel bytes
        ' still fit only 256 × 256.
        bytes(5) = 2 : bytes(9) = 13
        File.WriteAllBytes(Path.Combine(Folder, "wide.pnt"), bytes)
        Load(RedBlue())
        Load(Path.Combine(Folder, "wide.pnt"))
        Run(Sub() Part("btnSavepnt").PerformClick(), MsgBoxResult.Ok)
        Assert.StartsWith("Image size does not match template file!", Messages.Last())

        ' A fresh program has neither a file nor a template loaded, so saving gets the other
        ' message.
        Restart()
        Run(Sub() Part("btnSavepnt").PerformClick(), MsgBoxResult.Ok)
        Assert.Equal("You have to load a .pnt file first or select a template!", Messages.Last())
    End Sub
End Class
