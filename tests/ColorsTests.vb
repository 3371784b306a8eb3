''' <summary>
''' Tests the Colors window by opening it from the main form and driving its buttons and the main
''' form's colour boxes on the program's thread. The checks cover the "checked/total" label, the
''' state of the Update button and the pixels shown. Entry 0 of colorcbs is never a colour box:
''' Checked skips it and counts use Length - 1, so the first colour box is index 1. In RedBlue and
''' Pnt files, ID 1 is Red.
''' </summary>
Public Class ColorsTests
    ''' <summary>
    ''' Clicking the main form's button shows the window, and the default instance found by name is
    ''' the one on screen.
    ''' </summary>
    Private Shared Function Colors() As Form
        Part("btnColors").PerformClick()
        Return Forms("Colors")
    End Function

    ''' <summary>
    ''' Reads the label from the default instance on each call, so it shows the count after the
    ''' latest click.
    ''' </summary>
    Private Shared Function Label() As String
        Return Member(Forms("Colors"), "lblColors").Text
    End Function

    <Fact>
    Public Sub AllNoneAndInvertSetTheBoxes()
        Load(RedBlue())
        Run(Sub()
                Dim form = Colors()
                Member(form, "btnNone").PerformClick()
                ' With no box checked the label reads 0 of 25 and Update is disabled.
                Assert.Equal("0/25", Label())
                Assert.False(Member(form, "btnUpdate").Enabled)
                ' Checking only the first box and then inverting leaves the other 24 checked and
                ' this one unchecked.
                Part("colorcbs")(1).Checked = True
                Member(form, "btnInv").PerformClick()
                Assert.Equal("24/25", Label())
                Assert.False(Part("colorcbs")(1).Checked)
                Member(form, "btnAll").PerformClick()
                Assert.Equal("25/25", Label())
                Assert.True(Member(form, "btnUpdate").Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub UpdateImageKeepsTheCheckedColorsAndUnchecksTheUnused()
        Load(Pnt("red.pnt", 256, 256, Function(x, y) 1))
        Run(Sub()
                Dim form = Colors()
                Member(form, "btnAll").PerformClick()
                ' Red is unchecked, so updating an all-Red picture must give its pixels another
                ' checked colour; the test expects #94321c at (9, 9).
                Part("colorcbs")(1).Checked = False
                Member(form, "btnUpdate").PerformClick()
                Assert.Equal(ColorTranslator.FromHtml("#94321c").ToArgb, Picture.GetPixel(9, 9).ToArgb)
                ' After the update only one colour is left checked, the one now in the picture.
                Assert.Equal("1/25", Label())
                ' Rechecking Red and updating again gives the pixels back their Red, while box 20
                ' stays unchecked.
                Part("colorcbs")(1).Checked = True
                Member(form, "btnUpdate").PerformClick()
                Assert.Equal(Color.Red.ToArgb, Picture.GetPixel(9, 9).ToArgb)
                Assert.False(Part("colorcbs")(20).Checked)
                Assert.Equal("1/25", Label())
            End Sub)
    End Sub

    <Fact>
    Public Sub AClickDuringTheUpdateAbortsItAndClosingHides()
        Load(RedBlue())
        Run(Sub()
                Dim form = Colors()
                Dim update As Button = Member(form, "btnUpdate")
                Dim before = Picture()
                Dim during = ""
                ' The queued lambda runs only when the update started below lets the program's
                ' thread handle messages. It then sees the button reading "Abort", and its click
                ' turns the text to "Aborting...".
                Main.BeginInvoke(Sub()
                                     during = update.Text
                                     update.PerformClick()
                                     during &= "|" & update.Text
                                 End Sub)
                ' This click starts the update and returns once the second click has aborted it.
                update.PerformClick()
                Assert.Equal("Abort|Aborting...", during)
                Assert.Equal("Update image", update.Text)
                ' Assert.Same shows that the aborted update kept the same bitmap object on screen.
                Assert.Same(before, Picture())
                ' Closing hides the window without disposing it, so the default instance can be
                ' shown again.
                form.Close()
                Assert.False(form.Visible)
                Assert.False(form.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub ThePaletteRebuildsTheBoxesAndReducesThePicture()
        Load(Pnt("brown.pnt", 256, 256, Function(x, y) 6))
        Run(Sub()
                Part("tsmPalleteAtlas").PerformClick()
                ' Each palette entry's Color member is read late-bound and turned into ARGB
                ' values, giving the Atlas colours to compare against.
                Dim atlas = CType(Part("_palette"), Array).Cast(Of Object).Select(Function(p) CType(p.Color, Color).ToArgb).ToList()
                Assert.Equal(52, Part("colorcbs").Length - 1)
                Assert.Contains(Picture.GetPixel(0, 0).ToArgb, atlas)
                ' Every pixel has ID 6. Under Atlas it must show an Atlas colour, not the ARK
                ' colour #756046.
                Assert.NotEqual(ColorTranslator.FromHtml("#756046").ToArgb, Picture.GetPixel(0, 0).ToArgb)
                Assert.Equal("1/52", Label())
                ' Going back to ARK gives 25 boxes, and the pixel shows #756046 again.
                Part("tsmPalleteARK").PerformClick()
                Assert.Equal(25, Part("colorcbs").Length - 1)
                Assert.Equal(ColorTranslator.FromHtml("#756046").ToArgb, Picture.GetPixel(0, 0).ToArgb)
                Assert.Equal("1/25", Label())
            End Sub)
    End Sub
End Class
