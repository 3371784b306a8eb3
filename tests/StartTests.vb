''' <summary>
''' Tests that a fresh start shows the title, uses the default instance as the main form and checks
''' all 25 ARK colour boxes.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartsWithTitleAndTheArkColors()
        Restart()
        Run(Sub()
                Assert.Same(Forms("Main"), Main)
                Assert.Equal("ARKpnt Editor v1.0", Main.Text)
                Dim colors = Forms("Colors")
                Dim boxes As Control = Member(colors, "tlpColors")
                Assert.Equal(25, boxes.Controls.OfType(Of CheckBox).Count(Function(c) c.Checked))
                Assert.Equal("25/25", Member(colors, "lblColors").Text)
            End Sub)
    End Sub
End Class
