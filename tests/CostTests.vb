''' <summary>
''' Tests the Cost window's text for the RedBlue file, then checks that loading another file
''' refreshes the open window without clicking its button again.
''' </summary>
Public Class CostTests
    <Fact>
    Public Sub ShowCostsCountsEachColorAndFollowsTheNextFile()
        Load(RedBlue())
        Run(Sub()
                Part("btnShowCost").PerformClick()
                Dim cost = Forms("Cost")
                Dim text As String = Member(cost, "txtCost").Text
                ' Columns 128 to 255 are ID 0: 128 × 256 = 32768 of 65536 pixels, 50 %. Each
                ' colour fills a 128 × 128 quarter: 16384 pixels, 25 %.
                Assert.StartsWith("Transparent pixels: 32768  (50 %)", text)
                Assert.Contains("        Red: 16384 (25.0000 %)", text)
                Assert.Contains("       Blue: 16384 (25.0000 %)", text)
                Assert.EndsWith("Total color variations: 2", text)
                Assert.Equal("Color costs (total pixels: 65536)", cost.Text)
            End Sub)
        ' No button is clicked after this load, so the text must be refreshed by the load itself.
        Load(Pnt("red.pnt", 256, 256, Function(x, y) 1))
        Run(Sub()
                Dim text As String = Member(Forms("Cost"), "txtCost").Text
                Assert.Contains("        Red: 65536 (100.0000 %)", text)
                Assert.EndsWith("Total color variations: 1", text)
                Forms("Cost").Hide()
            End Sub)
    End Sub
End Class
