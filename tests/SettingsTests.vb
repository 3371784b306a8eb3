''' <summary>
''' Tests that the language, palette and window bounds chosen in one run are back after a restart.
''' The test then sets English and ARK again, so later tests start from those choices.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub TheNextStartRestoresLanguagePaletteAndBounds()
        Dim bounds As New Rectangle(40, 30, 700, 420)
        Run(Sub()
                Choose("tsddLanguage", "German")
                Choose("tsddPalette", "Atlas")
                Main.Bounds = bounds
            End Sub)
        Restart()
        Run(Sub()
                Assert.Equal("ARKpnt-Datei &laden", Part("btnLoadpnt").Text)
                Assert.True(Part("tsmPalleteAtlas").Checked)
                Assert.Equal(52, Part("colorcbs").Length - 1)
                Assert.Equal(bounds, Main.Bounds)
                Choose("tsddLanguage", "English")
                Choose("tsddPalette", "ARK")
            End Sub)
    End Sub
End Class
