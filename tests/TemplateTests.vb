''' <summary>
''' Tests picking templates, including the canvas whose size is chosen in tiles, and saving it as
''' one .pnt file per 256 × 256 tile. It also tests switching languages, including a language file
''' the program rejects. Language and AssertTexts wrap the helpers' Run and Choose.
''' </summary>
Public Class TemplateTests
    <Fact>
    Public Sub PickingTheTemplateLoadsIt()
        Template()
        Run(Sub()
                Assert.Equal(New Size(256, 256), Picture.Size)
                Assert.EndsWith("Template size: 256 x 256", Main.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub CanvasTilesAreSavedBesideTheChosenName()
        Dim dir = Directory.CreateDirectory(Path.Combine(Folder, "canvas")).FullName
        Run(Sub()
                ' Index 0 is set first, so choosing 1 is a change even when 1 was already
                ' selected.
                Part("cbTemplates").SelectedIndex = 0
                Part("cbTemplates").SelectedIndex = 1
                Assert.True(Part("tlpSelectCanvasSize").Visible)
                ' Index 1 of cbX and index 0 of cbY give 2 × 1 tiles: 512 × 256 pixels.
                Part("cbX").SelectedIndex = 1
                Part("cbY").SelectedIndex = 0
                Part("btnOK").PerformClick()
                Assert.Equal(New Size(512, 256), Picture.Size)
                Assert.EndsWith("(2x1)", Main.Text)
            End Sub)
        ' The save writes each tile beside the chosen name, with -1-1 and -1-2 inserted before
        ' "_sign".
        Run(Sub() Part("btnSavepnt").PerformClick(), Path.Combine(dir, "Unnamed_sign_PaintingCanvas_C.pnt"))
        Assert.Equal({"Unnamed-1-1_sign_PaintingCanvas_C.pnt", "Unnamed-1-2_sign_PaintingCanvas_C.pnt"},
                     Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        ' Bytes 4–5 give 0 + 1 × 256 = 256 wide and bytes 8–9 give 256 high, with byte 18 set as
        ' in the Pnt helper. 20 header bytes + 65536 pixels = 65556.
        Dim header As Byte() = {0, 0, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 0, 0, 0, 0, 0, 1, 0}
        For Each tile In Directory.GetFiles(dir)
            Dim bytes = File.ReadAllBytes(tile)
            Assert.Equal(65556, bytes.Length)
            Assert.Equal(header, bytes.Take(20))
        Next
        Run(Sub()
                Part("cbTemplates").SelectedIndex = 0
                Part("cbTemplates").SelectedIndex = 1
                ' Cancel hides the size panel and sets the list back to index 0.
                Part("btnCancel").PerformClick()
                Assert.False(Part("tlpSelectCanvasSize").Visible)
                Assert.Equal(0, Part("cbTemplates").SelectedIndex)
            End Sub)
    End Sub

    Private Sub Language(name As String, ParamArray answers() As Object)
        Run(Sub() Choose("tsddLanguage", name), answers)
    End Sub

    Private Sub AssertTexts(load As String, colors As String, cost As String, red As String)
        Run(Sub()
                Assert.Equal(load, Part("btnLoadpnt").Text)
                Assert.Equal(colors, Forms("Colors").Text)
                Assert.Equal(cost, Forms("Cost").Text)
                Assert.Equal(red, Part("colorcbs")(1).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub LanguagesTranslateAndSwitchBack()
        Language("German")
        AssertTexts("ARKpnt-Datei &laden", "Farben", "Farbkosten", "Rot")
        Language("English")
        AssertTexts("&Load ARKpnt file", "Colors", "Color costs", "Red")

        Dim file = Path.Combine(Folder, "Translations", "German.txt")
        Dim german = IO.File.ReadAllText(file)
        Try
            ' The program rejects this three-line file with an error message, and the English
            ' texts stay in place.
            IO.File.WriteAllText(file, "Red" & vbLf & "Rot" & vbLf & "Colors" & vbLf)
            Language("German", MsgBoxResult.Ok)
            Assert.Equal("Error with language file!", Messages.Last())
            AssertTexts("&Load ARKpnt file", "Colors", "Color costs", "Red")
        Finally
            ' Runs even when an assertion fails, so the German file and English texts are back for
            ' the other tests.
            IO.File.WriteAllText(file, german)
            Language("English")
        End Try
    End Sub
End Class
