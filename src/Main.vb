' Converts between a raw paint file of palette IDs and ordinary bitmaps in a WinForms window, with
' palette reduction, color limiting, per-color pixel counts and translated UI text. LoadPnt copies
' a 20-byte header into initialbytes and turns each later byte into a pixel through _palette.
' SavePnt writes that header back and then one ID per pixel, found by TranslateColor. Loaded or
' pasted pictures are kept in originalImage so UpdateColors can reduce them again to the checked
' entries of colorcbs, and colorsUsed holds the per-index counts that set those checkboxes. A
' file, template or canvas must set initialbytes, imagewidth, imageheight and isCanvas before
' images are loaded, pasted or saved, and InitPalette must run after a language change so gt can
' translate the color names.
Imports System.IO

Public Class Main
    ''' <summary>
    ''' Title prefix built once in Main_Load from the product version; SetAspectandZoom appends the
    ''' template size and, in canvas mode, the tile grid.
    ''' </summary>
    Private BaseTitle As String

#Region "Declarations"
    ''' <summary>
    ''' First 20 bytes of the last loaded file, or the fixed canvas header from btnOK_Click. It
    ''' stays Nothing until one of these runs, which the image-load and save handlers check. SavePnt
    ''' writes it unchanged ahead of the pixel bytes.
    ''' </summary>
    Dim initialbytes() As Byte = Nothing
    Dim imagewidth As Integer
    Dim imageheight As Integer
    ''' <summary>
    ''' Display-only stretch factors (X, Y) used by SetAspectandZoom; saving always uses the
    ''' unstretched image.
    ''' </summary>
    Dim aspect As New Drawing.Point(2, 1)
    ''' <summary>
    ''' Display zoom in percent, moved in steps of 10 and held between 20 and 500 by the zoom
    ''' buttons, or set to 50 or 100 by lblZoom.
    ''' </summary>
    Dim zoom As Integer = 100

    ''' <summary>
    ''' Active palette rebuilt by InitPalette. Index 0 is the transparent entry with ID 0 in both
    ''' palettes. The array index is shared with colorcbs and colorsUsed, while ID is the byte
    ''' stored in the file.
    ''' </summary>
    Public _palette() As Palette
    ''' <summary>
    ''' One checkbox per palette index in the Colors window; element 0 is never created, so loops
    ''' over boxes start at 1.
    ''' </summary>
    Public colorcbs(25) As CheckBox
    ''' <summary>
    ''' Pixel count per palette index from the last conversion; a zero count unchecks the matching
    ''' box.
    ''' </summary>
    Dim colorsUsed(25) As Integer
    ''' <summary>
    ''' Unreduced source picture that UpdateColors starts from, so each new color limit is applied
    ''' to the loaded pixels rather than to an already reduced result.
    ''' </summary>
    Dim originalImage As Drawing.Image = New Bitmap(1, 1)
    Public isclosing As Boolean = False
    ''' <summary>
    ''' Number of non-transparent pixels that TranslateColor could not match exactly during the
    ''' current save; SavePnt resets it to 0 at its start.
    ''' </summary>
    Dim translateChanges As Integer
    ''' <summary>
    ''' Template files found at startup; combo item i above 1 maps to templates(i - 2) because the
    ''' first two items are fixed commands.
    ''' </summary>
    Dim templates() As FileInfo
    ''' <summary>
    ''' One translation: the source text and its replacement, read as consecutive line pairs from a
    ''' language file.
    ''' </summary>
    Private Structure StringPairs
        Dim Orig As String
        Dim Tran As String
    End Structure
    ''' <summary>
    ''' Nothing means no translation is active, so gt returns every string unchanged.
    ''' </summary>
    Private languageList As List(Of StringPairs)
    ''' <summary>
    ''' ID is the byte written to and read from the file for this color; it is not the array index.
    ''' </summary>
    Structure Palette
        Public Color As Drawing.Color
        Public Name As String
        Public ID As Byte
    End Structure
#End Region

    ''' <summary>
    ''' Leaves canvas mode before loading and returns the template combo to its first item
    ''' afterwards, which goes through cbTemplates_SelectedIndexChanged when the index actually
    ''' changes.
    ''' </summary>
    Private Sub btnLoadpnt_Click(sender As Object, e As EventArgs) Handles btnLoadpnt.Click
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            isCanvas = False
            LoadPnt(OpenFileDialog1.FileName)
            cbTemplates.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Reads the whole file into memory and takes the size from the header. Every byte after the
    ''' first 20 is then one palette ID per pixel, filling rows left to right and top to bottom.
    ''' </summary>
    Private Sub LoadPnt(filename As String)
        Dim Binary As New BinaryReader(File.OpenRead(filename))
        Dim pntFile() As Byte = Binary.ReadBytes(Binary.BaseStream.Length)
        Binary.Close()

        ' check if image size is supported
        Select Case pntFile(5)
            ' Width is header byte 5 times 256, or 128 when byte 5 is 0 and byte 4 is 128; for
            ' example byte 5 = 2 gives 512, and a byte 5 above 12 is rejected.
            Case 0
                If pntFile(4) = 128 Then
                    imagewidth = 128
                Else
                    NotSupported()
                    Exit Sub
                End If
            Case 1 To 12
                imagewidth = pntFile(5) * &H100
            Case Else
                NotSupported()
                Exit Sub
        End Select
        ' Height follows the same rule with bytes 8 and 9, so the largest accepted size is 3072 x
        ' 3072 (12 x 256).
        Select Case pntFile(9)
            Case 0
                If pntFile(8) = 128 Then
                    imageheight = 128
                Else
                    NotSupported()
                    Exit Sub
                End If
            Case 1 To 12
                imageheight = pntFile(9) * &H100
            Case Else
                NotSupported()
                Exit Sub
        End Select

        ' The form is disabled and the progress panel shown before the long loop. DoEvents lets
        ' the panel paint first, because the conversion runs on the UI thread.
        System.Windows.Forms.Application.UseWaitCursor = True
        Me.Enabled = False
        pbConvert.Value = 0
        pbConvert.Maximum = imageheight
        lblProgress.Text = gt("Converting...")
        PanelConvert.Visible = True
        Windows.Forms.Application.DoEvents()

        Dim x As Integer = 0
        Dim y As Integer = 0
        ' A new Bitmap starts fully transparent, so ID 0 pixels need no drawing.
        Dim OutImage As New Bitmap(imagewidth, imageheight)
        ' Counts down the header bytes still to copy: bytes 0 to 19 go to initialbytes(0) to
        ' initialbytes(19), offset then drops to -1, and every later byte is a pixel.
        Dim offset As Integer = 20
        Dim mypen As New Pen(Color.Black, -1)
        ' Allocated only when nothing was loaded before; otherwise the existing 20-byte array is
        ' overwritten in place.
        If initialbytes Is Nothing Then
            ReDim initialbytes(19)
        End If

        For i As Integer = 0 To _palette.Count - 1
            colorsUsed(i) = 0
        Next

        Dim current As Integer = 0
        ' x and y advance once per pixel byte, so in a 128-wide file the 129th pixel byte starts
        ' row 1 at x = 0.
        For Each b In pntFile
            If offset > 0 Then
                initialbytes(20 - offset) = b
                offset -= 1
            Else
                If offset = 0 Then 'In this part we convert the image (the actual line data(byte) in position 20
                    offset = -1 'just to make sure we don't repeat the previous if condition(Probably unnecessary)
                End If

                If b = 0 Then 'Background(transparent) Pixel do nothing!
                Else
                    If b <> current Then 'Just useless speed-up
                        current = b
                    End If

                    ' Starts at 1 because index 0 is the transparent entry with ID 0, handled
                    ' above. Only the first palette entry with a matching ID is counted, and an ID
                    ' missing from the palette leaves the pixel transparent.
                    mypen.Color = Color.FromArgb(0)
                    For i As Integer = 1 To _palette.Count - 1
                        If b = _palette(i).ID Then
                            mypen.Color = _palette(i).Color
                            colorsUsed(i) += 1
                            Exit For
                        End If
                    Next

                    OutImage.SetPixel(x, y, mypen.Color) 'Draw me...
                End If
                x += 1 'Next Pixel please
                ' At the end of each row the progress bar moves to the completed row count and
                ' DoEvents repaints it.
                If x = imagewidth Then
                    y += 1 'Next line please...
                    pbConvert.Value = y
                    x = 0
                    Windows.Forms.Application.DoEvents()
                End If
            End If
        Next

        ' The display and originalImage get separate clones, so later color limiting starts from
        ' the pixels as loaded.
        pbImage.Image = OutImage.Clone
        originalImage = OutImage.Clone
        SetAspectandZoom()
        ' Costs are recomputed only while the cost window is open; otherwise btnShowCost_Click
        ' computes them when it opens the window.
        If Cost.Visible Then
            CalculateCost()
        End If

        ' The boxes are set to match the palette indices that occur in the file.
        ' isProgrammUpdating stays raised during the loop, and RecalcColorsUsed runs once after
        ' it.
        Colors.isProgrammUpdating = True
        For i As Integer = 1 To _palette.Count - 1
            If colorsUsed(i) = 0 Then
                colorcbs(i).Checked = False
            Else
                colorcbs(i).Checked = True
            End If
        Next
        Colors.isProgrammUpdating = False
        Colors.RecalcColorsUsed()

        PanelConvert.Visible = False
        Me.Enabled = True
        System.Windows.Forms.Application.UseWaitCursor = False
    End Sub
    ''' <summary>
    ''' Shows a fixed message that does not pass through gt.
    ''' </summary>
    Private Sub NotSupported()
        MsgBox("This .pnt Image size is currently not supported, sorry!")
    End Sub
    ''' <summary>
    ''' Double-clicking the picture cycles the aspect ratio the same way the button does.
    ''' </summary>
    Private Sub pbImage_DoubleClick(sender As Object, e As EventArgs) Handles pbImage.DoubleClick
        btnAspect_Click(Me, Nothing)
    End Sub
    ''' <summary>
    ''' Saves the image as PNG at its stored pixel size, not the zoomed or stretched display size;
    ''' the suggested name comes from the last opened file or template.
    ''' </summary>
    Private Sub btnSaveImage_Click(sender As Object, e As EventArgs) Handles btnSaveImage.Click
        If pbImage.Image Is Nothing Then Exit Sub
        SaveFileDialog1.FileName = IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)
        If SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            pbImage.Image.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Png)
        End If
    End Sub

    ''' <summary>
    ''' Cycles 2:1, then 1:2, then 1:1, then back to 2:1 by comparing the button's translated
    ''' caption; an unrecognized caption falls back to 2:1. ApplyLanguage resets both the caption
    ''' and aspect to 2:1, so the comparison keeps matching after a language change.
    ''' </summary>
    Private Sub btnAspect_Click(sender As Object, e As EventArgs) Handles btnAspect.Click
        If pbImage.Image Is Nothing Then Exit Sub
        Select Case btnAspect.Text
            Case gt("Asp&ect: 1:1")
                aspect.X = 2
                aspect.Y = 1
                btnAspect.Text = gt("Asp&ect: 2:1")
            Case gt("Asp&ect: 2:1")
                aspect.X = 1
                aspect.Y = 2
                btnAspect.Text = gt("Asp&ect: 1:2")
            Case gt("Asp&ect: 1:2")
                aspect.X = 1
                aspect.Y = 1
                btnAspect.Text = gt("Asp&ect: 1:1")
            Case Else
                aspect.X = 2
                aspect.Y = 1
                btnAspect.Text = gt("Asp&ect: 2:1")
        End Select
        SetAspectandZoom()
    End Sub

    Private Sub btnZoomIn_Click(sender As Object, e As EventArgs) Handles btnZoomIn.Click
        If pbImage.Image Is Nothing Then Exit Sub
        ' Starting at 100, steps of 10 stop at 500.
        If zoom < 500 Then zoom += 10
        SetAspectandZoom()
    End Sub

    Private Sub btnZoomOut_Click(sender As Object, e As EventArgs) Handles btnZoomOut.Click
        If pbImage.Image Is Nothing Then Exit Sub
        ' Steps of 10 stop once zoom reaches 20; starting from 50 the steps go 40, 30, 20.
        If zoom > 20 Then zoom -= 10
        SetAspectandZoom()
    End Sub
    ''' <summary>
    ''' Sizes the picture box to image size x aspect x zoom / 100; for example a 256 x 256 image at
    ''' 2:1 and 150% becomes 768 x 384. It also rebuilds the title and zoom label and redraws the
    ''' checker background.
    ''' </summary>
    Private Sub SetAspectandZoom()
        If pbImage.Image Is Nothing Then Exit Sub
        pbImage.Size = New Point(imagewidth * aspect.X * (zoom / 100),
                                 imageheight * aspect.Y * (zoom / 100))
        Me.Text = BaseTitle & " - " & String.Format(gt("Template size: {0} x {1}"), imagewidth, imageheight)
        ' In canvas mode the title shows columns x rows, taken from the zero-based size combo
        ' indices plus one.
        If isCanvas Then
            Me.Text = Me.Text & " - " & "(" & cbX.SelectedIndex + 1 & "x" & cbY.SelectedIndex + 1 & ")"
        End If
        lblZoom.Text = String.Format(gt("&Zoom: {0}%"), zoom)
        redrawBackground()
    End Sub
    ''' <summary>
    ''' Paints a 63 x 63 tile used as the picture box background behind transparent pixels.
    ''' Positions run 7.875 pixels apart, 9 per axis from 0 to 63. A cell is dark gray when both
    ''' step numbers are even or both are odd, and light gray otherwise, which gives a checker.
    ''' </summary>
    Private Sub redrawBackground()
        Dim siz As Integer = 63
        Dim bm1 As New Bitmap(siz, siz)
        Dim g1 As Graphics = Graphics.FromImage(bm1)
        Dim curr As Drawing.Color
        For i As Double = 0 To siz Step (siz / 8)
            For f As Double = 0 To siz Step (siz / 8)

                If i Mod (siz / 4) = 0 Then
                    If f Mod (siz / 4) = 0 Then
                        curr = Color.FromArgb(102, 102, 102)
                    Else
                        curr = Color.FromArgb(153, 153, 153)
                    End If
                Else
                    If f Mod (siz / 4) = 0 Then
                        curr = Color.FromArgb(153, 153, 153)
                    Else
                        curr = Color.FromArgb(102, 102, 102)
                    End If
                End If
                g1.FillRectangle(New SolidBrush(curr), New RectangleF(i, f, i + (imagewidth / 8), f + (imagewidth / 8)))
            Next
        Next
        ' The picture box keeps the clone, so the tile bitmap and its Graphics can be disposed
        ' right afterwards.
        pbImage.BackgroundImage = bm1.Clone
        g1.Dispose()
        bm1.Dispose()
        g1 = Nothing
        bm1 = Nothing
    End Sub
    ''' <summary>
    ''' Loads a picture that must match the current template size exactly. It can reduce the picture
    ''' to the nearest entries of the whole palette, then refreshes the checkboxes, display and
    ''' costs.
    ''' </summary>
    Private Sub btnLoadImage_Click(sender As Object, e As EventArgs) Handles btnLoadImage.Click
        If initialbytes Is Nothing Then
            MsgBox(gt("You have to load a .pnt file first or select a template!"))
            Exit Sub
        End If

        If OpenFileDialog2.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Decodes from a stream, then copies into a new Bitmap, so the decoded image and the
            ' stream can be closed without the copy depending on either.
            Dim fs As New System.IO.FileStream(OpenFileDialog2.FileName, System.IO.FileMode.Open, IO.FileAccess.Read)
            Dim loaded As Drawing.Image = Drawing.Bitmap.FromStream(fs)
            Dim original As New Drawing.Bitmap(loaded)
            loaded.Dispose()
            fs.Close()


            If (original.Width <> imagewidth) Or (original.Height <> imageheight) Then
                MsgBox(String.Format(gt("Selected image size ({0}x{1}) does not match template file!") & vbNewLine &
                       gt("You have to use a {2}x{3} size image."), original.Width, original.Height, imagewidth, imageheight))
                original = Nothing
                Exit Sub
            Else
                Dim newimage As New System.Drawing.Bitmap(original.Width, original.Height)
                ' The question is asked before the progress panel appears. Answering No keeps
                ' every pixel as loaded and checks all color boxes.
                Dim mymsg As MsgBoxResult = MsgBox(gt("Do you want me to reduce the colors of the Image?") & vbNewLine &
                                                   gt("(Not necessary if you have alredy done it)"), vbYesNo, "ARKPnt Editor")

                System.Windows.Forms.Application.UseWaitCursor = True
                Me.Enabled = False
                pbConvert.Value = 0
                pbConvert.Maximum = imageheight
                lblProgress.Text = gt("Converting image...")
                PanelConvert.Visible = True

                ' originalImage keeps the unreduced picture in both branches, so UpdateColors
                ' always works from the source.
                originalImage = original.Clone
                If mymsg = MsgBoxResult.Yes Then
                    For i As Integer = 0 To _palette.Count - 1
                        colorsUsed(i) = 0
                    Next
                    ' Each pixel with alpha above 0 maps to the palette entry closest in RGB
                    ' space, and its alpha is otherwise ignored; fully transparent pixels are
                    ' skipped and stay transparent in newimage.
                    For h As Integer = 0 To original.Height - 1
                        If h <= original.Height Then
                            For w As Integer = 0 To original.Width - 1
                                If w <= original.Width Then
                                    Dim curr As Drawing.Color
                                    Dim tempColor As Drawing.Pen
                                    curr = original.GetPixel(w, h)
                                    If curr.A <> 0 Then
                                        Dim index As Integer = -1
                                        Dim differ As Integer = 9999999
                                        For x As Integer = 0 To _palette.Count - 1
                                            ' Euclidean RGB distance rounded to an integer. For
                                            ' example, pixel (250, 5, 5) against #ff0000 gives
                                            ' differences 5, 5, 5 and sqrt(75) = 8.66, stored as
                                            ' 9. The loop starts at index 0, so the transparent
                                            ' entry's color #000000 also competes, and a pixel
                                            ' drawn in it is later saved as ID 0 by
                                            ' TranslateColor.
                                            Dim pixeldiff As Integer = System.Math.Sqrt(getDiff(curr.R, _palette(x).Color.R) ^ 2 + getDiff(curr.G, _palette(x).Color.G) ^ 2 + getDiff(curr.B, _palette(x).Color.B) ^ 2)
                                            ' Using <= lets the later palette entry win a tie.
                                            If pixeldiff <= differ Then
                                                differ = pixeldiff
                                                index = x
                                            End If
                                        Next
                                        tempColor = New Drawing.Pen(_palette(index).Color, -1)
                                        If curr.A = 0 Or index = -1 Then
                                            tempColor.Color = Me.BackColor
                                        Else
                                            colorsUsed(index) += 1
                                        End If
                                        newimage.SetPixel(w, h, tempColor.Color)
                                    End If
                                End If
                            Next
                            pbConvert.Value = h
                            Windows.Forms.Application.DoEvents()
                        End If
                    Next
                    ' The boxes are set from the new counts under isProgrammUpdating, and
                    ' RecalcColorsUsed runs once afterwards.
                    Colors.isProgrammUpdating = True
                    For i As Integer = 1 To _palette.Count - 1
                        If colorsUsed(i) = 0 Then
                            colorcbs(i).Checked = False
                        Else
                            colorcbs(i).Checked = True
                        End If
                    Next
                    Colors.isProgrammUpdating = False
                    Colors.RecalcColorsUsed()

                    pbImage.Image = newimage.Clone
                    original.Dispose()
                    newimage.Dispose()
                    original = Nothing
                    newimage = Nothing
                Else
                    ' No counts are taken on this path, so every box is checked.
                    Colors.isProgrammUpdating = True
                    For i As Integer = 1 To _palette.Count - 1
                        colorcbs(i).Checked = True
                    Next
                    Colors.isProgrammUpdating = False
                    Colors.RecalcColorsUsed()

                    pbImage.Image = original.Clone
                    original.Dispose()
                    newimage.Dispose()
                    original = Nothing
                    newimage = Nothing
                End If
                ' Runs on both paths once the new image is in place.
                SetAspectandZoom()
                If Cost.Visible Then
                    CalculateCost()
                End If
                PanelConvert.Visible = False
                System.Windows.Forms.Application.UseWaitCursor = False
                Me.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Absolute difference of two channel values, so for color components the result lies between 0
    ''' and 255.
    ''' </summary>
    Private Function getDiff(value1 As Integer, value2 As Integer) As Integer
        If value1 > value2 Then
            Return value1 - value2
        ElseIf value2 > value1 Then
            Return value2 - value1
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Rebuilds _palette, colorcbs and colorsUsed for whichever palette menu item is checked, then
    ''' recreates one checkbox per non-transparent entry, all checked. Entries are ordered by name
    ''' rather than by ID, and the IDs have gaps, so index and ID differ. For example, Brown is
    ''' index 5 with ID 6 in the 26-entry palette.
    ''' </summary>
    Private Sub InitPalette()
        If tsmPalleteARK.Checked Then                              'Init the palette (no, there is no other way!)
            'Prepare Palette and Checkboxes
            tsddPalette.Text = gt("Palette (ARK)")                   'Changing the menu text
            ' Both arrays get 26 slots, matching _palette index for index.
            ReDim colorcbs(25)
            ReDim colorsUsed(25)

            ReDim _palette(25)
            Dim x As Integer = 0
            ' The transparent entry must stay at index 0 with ID 0, because the checkbox and
            ' counting loops start at 1 to skip it.
            _palette(x).Color = ColorTranslator.FromHtml("#000000") : _palette(x).ID = 0 : _palette(x).Name = gt("Transparent")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#ff0000") : _palette(x).ID = 1 : _palette(x).Name = gt("Red")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#00ff00") : _palette(x).ID = 2 : _palette(x).Name = gt("Green")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#0000ff") : _palette(x).ID = 3 : _palette(x).Name = gt("Blue")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#1c1c1c") : _palette(x).ID = 4 : _palette(x).Name = gt("Black")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#756046") : _palette(x).ID = 6 : _palette(x).Name = gt("Brown")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#00ffff") : _palette(x).ID = 7 : _palette(x).Name = gt("Cyan")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#006b00") : _palette(x).ID = 8 : _palette(x).Name = gt("Forest")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#ff8800") : _palette(x).ID = 11 : _palette(x).Name = gt("Orange")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#ffffba") : _palette(x).ID = 12 : _palette(x).Name = gt("Parchment")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#ff7be1") : _palette(x).ID = 13 : _palette(x).Name = gt("Pink")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#7b00e0") : _palette(x).ID = 14 : _palette(x).Name = gt("Purple")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#7b00a8") : _palette(x).ID = 16 : _palette(x).Name = gt("Royalty")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#e0e0e0") : _palette(x).ID = 17 : _palette(x).Name = gt("Silver")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#bad4ff") : _palette(x).ID = 18 : _palette(x).Name = gt("Sky")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#ffedb2") : _palette(x).ID = 19 : _palette(x).Name = gt("Tan")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#ad652b") : _palette(x).ID = 20 : _palette(x).Name = gt("Tangerine")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#fefefe") : _palette(x).ID = 21 : _palette(x).Name = gt("White")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#ffff00") : _palette(x).ID = 22 : _palette(x).Name = gt("Yellow")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#e71cd9") : _palette(x).ID = 23 : _palette(x).Name = gt("Magenta")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#94321c") : _palette(x).ID = 24 : _palette(x).Name = gt("Brick")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#ff9a00") : _palette(x).ID = 25 : _palette(x).Name = gt("Cantaloupe")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#463b2b") : _palette(x).ID = 26 : _palette(x).Name = gt("Mud")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#32326b") : _palette(x).ID = 27 : _palette(x).Name = gt("Navy")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#baba59") : _palette(x).ID = 28 : _palette(x).Name = gt("Olive")
            x += 1 : _palette(x).Color = ColorTranslator.FromHtml("#595959") : _palette(x).ID = 29 : _palette(x).Name = gt("Slate")
        ElseIf tsmPalleteAtlas.Checked Then
            tsddPalette.Text = gt("Palette (Atlas)")
            ' The second palette has 53 entries (indices 0 to 52), and the arrays are sized to
            ' match.
            ReDim colorcbs(52)
            ReDim colorsUsed(52)

            ReDim _palette(52)
            Dim x As Integer = 0
            _palette(x).Color = ColorTranslator.FromHtml("#000000") : _palette(x).ID = 0 : _palette(x).Name = gt("Transparent") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#d2323e") : _palette(x).ID = 30 : _palette(x).Name = gt("Alizarin Red") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#3b302e") : _palette(x).ID = 31 : _palette(x).Name = gt("Aubergine Brown") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#020202") : _palette(x).ID = 4 : _palette(x).Name = gt("Black") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#431b2f") : _palette(x).ID = 32 : _palette(x).Name = gt("Blackberry") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#1f172f") : _palette(x).ID = 33 : _palette(x).Name = gt("Blackcurrant") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#0000ff") : _palette(x).ID = 3 : _palette(x).Name = gt("Blue") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#0c3245") : _palette(x).ID = 34 : _palette(x).Name = gt("Blue Whale") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#841f27") : _palette(x).ID = 24 : _palette(x).Name = gt("Brick") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#8d2532") : _palette(x).ID = 35 : _palette(x).Name = gt("Bright Red") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#2e1e0f") : _palette(x).ID = 6 : _palette(x).Name = gt("Brown") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#fea620") : _palette(x).ID = 25 : _palette(x).Name = gt("Cantaloupe") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#0078ac") : _palette(x).ID = 36 : _palette(x).Name = gt("Cerulean") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#468658") : _palette(x).ID = 37 : _palette(x).Name = gt("Chateau Green") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#a1d65f") : _palette(x).ID = 38 : _palette(x).Name = gt("Conifer Green") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#01ffff") : _palette(x).ID = 7 : _palette(x).Name = gt("Cyan") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#c84895") : _palette(x).ID = 39 : _palette(x).Name = gt("Dark Pink") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#26007F") : _palette(x).ID = 10 : _palette(x).Name = gt("Dark Violet") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#002600") : _palette(x).ID = 8 : _palette(x).Name = gt("Forest") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#ffd309") : _palette(x).ID = 40 : _palette(x).Name = gt("Gold") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#00ff00") : _palette(x).ID = 2 : _palette(x).Name = gt("Green") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#7824fa") : _palette(x).ID = 41 : _palette(x).Name = gt("Indigo") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#18ada5") : _palette(x).ID = 42 : _palette(x).Name = gt("Light Sea Green") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#b2d4a3") : _palette(x).ID = 43 : _palette(x).Name = gt("Madang Green") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#ff00ff") : _palette(x).ID = 23 : _palette(x).Name = gt("Magenta") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#da7718") : _palette(x).ID = 44 : _palette(x).Name = gt("Mango") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#5e6462") : _palette(x).ID = 45 : _palette(x).Name = gt("Mineral Gray") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#2b2722") : _palette(x).ID = 26 : _palette(x).Name = gt("Mud") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#a39581") : _palette(x).ID = 46 : _palette(x).Name = gt("Napa Brown") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#000080") : _palette(x).ID = 27 : _palette(x).Name = gt("Navy") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#808000") : _palette(x).ID = 28 : _palette(x).Name = gt("Olive") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#ff3f00") : _palette(x).ID = 11 : _palette(x).Name = gt("Orange") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#f19a23") : _palette(x).ID = 47 : _palette(x).Name = gt("Orange Peel") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#1f5670") : _palette(x).ID = 48 : _palette(x).Name = gt("Orient Blue") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#4f4641") : _palette(x).ID = 49 : _palette(x).Name = gt("Paco Brown") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#ffff7f") : _palette(x).ID = 12 : _palette(x).Name = gt("Parchment") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#ff33c2") : _palette(x).ID = 13 : _palette(x).Name = gt("Pink") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#5f1c33") : _palette(x).ID = 50 : _palette(x).Name = gt("Pohutukawa Red") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#7b00e0") : _palette(x).ID = 14 : _palette(x).Name = gt("Purple") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#ff0000") : _palette(x).ID = 1 : _palette(x).Name = gt("Red") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#530073") : _palette(x).ID = 16 : _palette(x).Name = gt("Royalty") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#f1b61e") : _palette(x).ID = 51 : _palette(x).Name = gt("Selective Yellow") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#f9f4ae") : _palette(x).ID = 52 : _palette(x).Name = gt("Shalimar Yellow") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#bfbfbf") : _palette(x).ID = 17 : _palette(x).Name = gt("Silver") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#7aaaff") : _palette(x).ID = 18 : _palette(x).Name = gt("Sky") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#778899") : _palette(x).ID = 29 : _palette(x).Name = gt("Slate") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#fdf3f2") : _palette(x).ID = 53 : _palette(x).Name = gt("Snow White") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#382c39") : _palette(x).ID = 54 : _palette(x).Name = gt("Swamp Purple") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#ffd873") : _palette(x).ID = 19 : _palette(x).Name = gt("Tan") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#6c2105") : _palette(x).ID = 20 : _palette(x).Name = gt("Tangerine") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#14704b") : _palette(x).ID = 55 : _palette(x).Name = gt("Watercourse Green") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#fdfdfd") : _palette(x).ID = 21 : _palette(x).Name = gt("White") : x += 1
            _palette(x).Color = ColorTranslator.FromHtml("#ffff00") : _palette(x).ID = 22 : _palette(x).Name = gt("Yellow") : x += 1
        End If
        'End of Init


        '(Re)Build Colorboxes
        Dim mywidth As Integer = Colors.tlpColors.Width - 6 'Could be better coded, but 6 puts the vertical Scrollbar somewhere else messing up
        ' Layout is suspended and autoscroll turned off while the table is cleared and refilled,
        ' then both are restored at the end.
        Colors.tlpColors.SuspendLayout()
        'Build the Select/Deselectboxes
        Colors.tlpColors.Controls.Clear() 'Clear them first
        Colors.tlpColors.AutoScroll = False 'Avoid flickering
        ' Each box goes in column 0, row x of the table, and its CheckedChanged goes to
        ' Colors.CheckBoxChecked. ContrastColor picks black or white text against the box's own
        ' swatch color.
        For x As Integer = 1 To _palette.Count - 1 'Not trasparent
            colorcbs(x) = New CheckBox
            colorcbs(x).Margin = New Padding(0, 0, 0, 0)
            colorcbs(x).Checked = True
            colorcbs(x).BackColor = _palette(x).Color
            colorcbs(x).ForeColor = ContrastColor(_palette(x).Color)
            colorcbs(x).Width = mywidth      'Dynamic width, goes to proper width after resume layout
            colorcbs(x).Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            colorcbs(x).Text = gt(_palette(x).Name).Trim
            AddHandler colorcbs(x).CheckedChanged, AddressOf Colors.CheckBoxChecked
            Colors.tlpColors.Controls.Add(colorcbs(x), 0, x)
        Next
        ' Shows checked/total, both equal to the non-transparent entry count, for example 25/25 or
        ' 52/52.
        Colors.lblColors.Text = (_palette.Count - 1) & "/" & (_palette.Count - 1) 'All colors checked
        Colors.tlpColors.ResumeLayout()
        Colors.tlpColors.AutoScroll = True
    End Sub
    ''' <summary>
    ''' Left padding that brings numbers below 1000 to three characters; for example 7 gets two
    ''' spaces and 42 gets one.
    ''' </summary>
    Private Function getspaces(ByRef value As Integer) As String
        If value < 10 Then
            Return "  "
        ElseIf value < 100 Then
            Return " "
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Returns black text for bright colors and white text for dark ones. For #ffff00, a = 1 -
    ''' (76.2 + 149.7) / 255, about 0.11, so the result is black. For #32326b, a is about 0.78, so
    ''' the result is white.
    ''' </summary>
    Public Function ContrastColor(ByVal color As Color) As Color        ' to get http://24ways.org/2010/calculating-color-contrast/
        Dim d As Integer = 0

        ' Counting the perceptive luminance - human eye favors green color... 
        Dim a As Double = 1 - (0.299 * color.R + 0.587 * color.G + 0.114 * color.B) / 255

        If (a < 0.5) Then
            d = 0     ' bright colors - black font
        Else
            d = 255   ' dark colors - white font
        End If

        Return Drawing.Color.FromArgb(d, d, d)
    End Function
    ''' <summary>
    ''' Requires a header and an image of the template size. In canvas mode the image is cut into
    ''' 256 x 256 tiles with one file per tile, over cbX.SelectedIndex + 1 columns and
    ''' cbY.SelectedIndex + 1 rows. For indices 1 and 2 that is six files, named base-1-1 to
    ''' base-3-2 as row then column.
    ''' </summary>
    Private Sub btnSavepnt_Click(sender As Object, e As EventArgs) Handles btnSavepnt.Click
        If initialbytes Is Nothing Then
            MsgBox(gt("You have to load a .pnt file first or select a template!"))
            Exit Sub
        End If
        If pbImage.Image Is Nothing Then Exit Sub
        If Not (pbImage.Image.Width = imagewidth) Or Not (pbImage.Image.Height = imageheight) Then
            MsgBox(String.Format(gt("Image size does not match template file!") & vbNewLine &
                   gt("You have to use a {0}x{1} size image"), imagewidth, imageheight))
            Exit Sub
        End If
        SaveFileDialog2.FileName = IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)
        If SaveFileDialog2.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            System.Windows.Forms.Application.UseWaitCursor = True
            System.Windows.Forms.Application.DoEvents()
            Me.Enabled = False
            Colors.Enabled = False
            System.Windows.Forms.Application.DoEvents()
            If isCanvas = True Then
                Using img As New Drawing.Bitmap(pbImage.Image)
                    For c2 As Integer = 0 To cbY.SelectedIndex
                        For c1 As Integer = 0 To cbX.SelectedIndex

                            Dim temp As New Bitmap(256, 256)
                            For i As Integer = 0 To 255
                                For f As Integer = 0 To 255
                                    ' Tile (c1, c2) copies source pixels starting at (c1 x 256, c2
                                    ' x 256); for c1 = 1, c2 = 0 that is columns 256 to 511 of
                                    ' rows 0 to 255.
                                    temp.SetPixel(i, f, img.GetPixel(i + (c1 * 256), f + (c2 * 256)))
                                Next
                            Next
                            Dim baseName As String = IO.Path.GetFileNameWithoutExtension(SaveFileDialog2.FileName)
                            ' The canvas suffix is removed first so it is not doubled when the
                            ' suggested name already carries it, as the name set in btnOK_Click
                            ' does.
                            baseName = baseName.Replace("_sign_PaintingCanvas_C", "")
                            SavePnt(IO.Path.GetDirectoryName(SaveFileDialog2.FileName) & "/" & baseName & "-" & (c2 + 1) & "-" & (c1 + 1) & "_sign_PaintingCanvas_C.pnt", temp, " " & (c2 + 1) & "-" & (c1 + 1))
                            temp.Dispose()
                        Next
                    Next
                End Using
                PanelConvert.Visible = False
                System.Windows.Forms.Application.UseWaitCursor = False
                Me.Enabled = True
                Colors.Enabled = True
                Exit Sub
            Else
                SavePnt(SaveFileDialog2.FileName, pbImage.Image)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the stored header, then one ID byte per pixel in row order, and returns True on
    ''' success. On any exception it closes the stream, shows the message, re-enables the UI and
    ''' returns False.
    ''' </summary>
    Private Function SavePnt(filename As String, image As Bitmap, Optional text As String = "") As Boolean
        pbConvert.Value = 0
        pbConvert.Maximum = imageheight
        lblProgress.Text = gt("Saving .pnt file...") & text
        PanelConvert.Visible = True
        Dim fs As System.IO.FileStream = Nothing
        Try
            translateChanges = 0
            fs = New System.IO.FileStream(filename, IO.FileMode.Create, IO.FileAccess.Write)
            Dim bw As System.IO.BinaryWriter = New System.IO.BinaryWriter(fs)
            For i As Integer = 0 To initialbytes.Length - 1
                bw.Write(initialbytes(i))
            Next
            ' The loops run over imagewidth x imageheight, which is the whole canvas in canvas
            ' mode. The w and h bounds check keeps each 256 x 256 tile to its own pixels.
            Using img As New Drawing.Bitmap(image)
                For h As Integer = 0 To imageheight - 1
                    For w As Integer = 0 To imagewidth - 1
                        If w < image.Width And h < image.Height Then
                            bw.Write(TranslateColor(img.GetPixel(w, h)))
                        End If
                    Next
                    Windows.Forms.Application.DoEvents()
                    pbConvert.Value = h
                Next
            End Using
            ' In canvas mode the UI stays disabled between tiles, and btnSavepnt_Click restores it
            ' after the last one; the changed-colors prompt is also skipped there.
            If Not isCanvas Then
                PanelConvert.Visible = False
                System.Windows.Forms.Application.UseWaitCursor = False
                Me.Enabled = True
                Colors.Enabled = True
            End If
            bw.Close()
            fs.Close()
            If translateChanges > 0 And Not isCanvas Then
                If MsgBox(gt("The .pnt file has been saved but some colors have changed!") & vbNewLine & vbNewLine &
                   gt("Do you want to preview the file (recommended)?") & vbNewLine, vbYesNo, "ARKpnt Editor - " & gt("Warning")) = MsgBoxResult.Yes Then
                    ' Reloads the file just written, so the preview shows which pixels were saved
                    ' as transparent.
                    LoadPnt(SaveFileDialog2.FileName)
                End If
            End If
            Return True
        Catch ex As Exception
            ' Close releases the file even when it throws again on the bytes it could not write.
            Try
                ' Close runs inside its own Try, so a second failure while releasing the file
                ' cannot hide the original error message.
                If fs IsNot Nothing Then fs.Close()
            Catch
            End Try
            MsgBox(gt("An error occured while trying to save the file:") & vbNewLine & ex.Message, MsgBoxStyle.Critical, "ARKpnt Editor - " & gt("Error!"))
        End Try
        Me.Enabled = True
        Colors.Enabled = True
        System.Windows.Forms.Application.UseWaitCursor = False
        PanelConvert.Visible = False
        Return False
    End Function
    ''' <summary>
    ''' An exact ARGB match against each palette entry, index 0 included, returns that entry's ID.
    ''' Anything else becomes ID 0, and only misses that are not fully transparent add to
    ''' translateChanges. Opaque #000000 matches the transparent entry's color, so it is saved as ID
    ''' 0.
    ''' </summary>
    Private Function TranslateColor(ByRef _Color As System.Drawing.Color) As Byte
        For i As Integer = 0 To _palette.Count - 1
            If _Color.ToArgb = _palette(i).Color.ToArgb Then
                Return _palette(i).ID
            End If
        Next
        If _Color.A <> 0 Then translateChanges += 1
        Return 0
    End Function

    ''' <summary>
    ''' The True argument keeps the image on the clipboard after the program exits.
    ''' </summary>
    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        If pbImage.Image Is Nothing Then Exit Sub
        If pbImage.Image.Width = 0 And pbImage.Image.Height = 0 Then Exit Sub
        Clipboard.SetDataObject(pbImage.Image, True)
    End Sub

    ''' <summary>
    ''' Accepts only a bitmap of the exact template size. It replaces both the display and
    ''' originalImage, and checks every color box because the pasted colors are not counted.
    ''' </summary>
    Private Sub btnPaste_Click(sender As Object, e As EventArgs) Handles btnPaste.Click
        Dim data As IDataObject = Clipboard.GetDataObject()
        If data.GetDataPresent(GetType(System.Drawing.Bitmap)) Then
            Dim original As System.Drawing.Bitmap = CType(data.GetData(GetType(System.Drawing.Bitmap)), System.Drawing.Bitmap)
            If (original.Height <> imageheight) Or (original.Width <> imagewidth) Then
                MsgBox(String.Format(gt("Image size does not match template file!") & vbNewLine &
                       gt("You have to use a {0}x{1} size image"), imagewidth, imageheight))
                Exit Sub
            Else
                pbImage.Image = original.Clone
                originalImage = original.Clone
                original.Dispose()
                original = Nothing
                If Cost.Visible Then
                    CalculateCost()
                End If
                SetAspectandZoom()

                Colors.isProgrammUpdating = True
                For x As Integer = 1 To _palette.Count - 1
                    colorcbs(x).Checked = True
                Next
                Colors.isProgrammUpdating = False
                Colors.RecalcColorsUsed()
            End If
        Else
            MsgBox(gt("No usable image found in clipboard!"))
        End If
    End Sub
    ''' <summary>
    ''' Toggles between 100% and 50%; any zoom other than 100 goes back to 100.
    ''' </summary>
    Private Sub lblZoom_Click(sender As Object, e As EventArgs) Handles lblZoom.Click
        If zoom = 100 Then
            zoom = 50
            SetAspectandZoom()
        ElseIf zoom <> 100 Then
            zoom = 100
            SetAspectandZoom()
        End If
    End Sub
    ''' <summary>
    ''' Builds the title, lists templates and language files, and restores the language, palette
    ''' choice and window bounds from saved settings. InitPalette runs last, so the palette matches
    ''' the restored language and palette choice.
    ''' </summary>
    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set version info into title
        Dim len As Integer = Application.ProductVersion.Length - 1
        Dim tempstring As String = Application.ProductVersion
        For x As Integer = tempstring.Length - 1 To 0 Step -1
            If tempstring(x) <> "." Then
                If tempstring(x) > "0" Then
                    len = x + 1
                    Exit For
                End If
            End If
        Next
        If len > tempstring.Length - 1 Then
            len = tempstring.Length - 1
        End If
        tempstring = tempstring.Substring(0, len + 1)
        If tempstring.Length = 2 Then tempstring += "0"
        If tempstring.EndsWith(".") Then
            tempstring = tempstring.Substring(0, tempstring.Length - 1)
        End If
        BaseTitle = "ARKpnt Editor v" & tempstring
        Me.Text = BaseTitle

        ' Load templates
        If Directory.Exists("Templates") Then
            Dim info As DirectoryInfo = New DirectoryInfo("Templates")
            ' Templates are searched in subfolders too. Each file name must contain an underscore,
            ' because the combo shows only the part before the first one.
            Dim files() As FileInfo = info.GetFiles("*.pnt", SearchOption.AllDirectories)
            templates = files
            cbTemplates.Items.Clear()
            ' The two fixed items take indices 0 and 1, which is why template i sits at combo
            ' index i + 2.
            cbTemplates.Items.Add("Select a template...")
            cbTemplates.Items.Add("Add Canvas tiles...")
            For Each templatefile As FileInfo In files
                cbTemplates.Items.Add(templatefile.Name.Substring(0, templatefile.Name.IndexOf("_")))
            Next
            cbTemplates.SelectedIndex = 0
        End If

        ' load language files
        If Directory.Exists("Translations") Then
            Dim info As DirectoryInfo = New DirectoryInfo("Translations")
            Dim langfiles() As FileInfo = info.GetFiles("*.txt", SearchOption.TopDirectoryOnly)

            ' The existing first menu item and one added item per .txt file, named after the file,
            ' all share LanguageToolStripMenuItem_Click.
            AddHandler tsddLanguage.DropDownItems(0).Click, AddressOf LanguageToolStripMenuItem_Click
            For Each lang As FileInfo In langfiles
                tsddLanguage.DropDownItems.Add(lang.Name.Substring(0, lang.Name.IndexOf(".txt")))
                AddHandler tsddLanguage.DropDownItems(tsddLanguage.DropDownItems.Count - 1).Click, AddressOf LanguageToolStripMenuItem_Click
            Next
        End If

        ' The saved language is matched by menu text. Only a setting other than English loads a
        ' file; English relies on gt returning its input while languageList is Nothing.
        Dim setting As String = GetSetting("ARKpnt Editor", "Config", "Language", "English")
        For Each item As ToolStripMenuItem In tsddLanguage.DropDownItems
            item.Checked = False
        Next
        For Each item As ToolStripMenuItem In tsddLanguage.DropDownItems
            If item.Text = setting Then
                item.Checked = True
                Exit For
            End If
        Next
        If setting <> "English" Then
            LoadLanguageFile()
        End If

        setting = GetSetting("ARKpnt Editor", "Config", "Palette", "ARK")
        If setting = "Atlas" Then
            tsmPalleteAtlas.Checked = True
            tsmPalleteARK.Checked = False
        End If

        ' Bounds fall back to the current values when nothing was saved. FormClosing writes them
        ' only in normal window state, so a maximized or minimized size is not stored.
        Me.Top = GetSetting("ARKpnt Editor", "Config", "MainTop", Me.Top)
        Me.Left = GetSetting("ARKpnt Editor", "Config", "MainLeft", Me.Left)
        Me.Width = GetSetting("ARKpnt Editor", "Config", "MainWidth", Me.Width)
        Me.Height = GetSetting("ARKpnt Editor", "Config", "MainHeight", Me.Height)
        InitPalette()
    End Sub

    ''' <summary>
    ''' Saves the checked language's menu text, the palette choice and, only in normal window state,
    ''' the bounds. The lang variable is reused for the palette name.
    ''' </summary>
    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        isclosing = True
        Dim lang As String = ""
        For Each item As ToolStripMenuItem In tsddLanguage.DropDownItems
            If item.Checked Then
                lang = item.Text
                Exit For
            End If
        Next
        SaveSetting("ARKpnt Editor", "Config", "Language", lang)
        If tsmPalleteARK.Checked Then
            lang = "ARK"
        ElseIf tsmPalleteAtlas.Checked Then
            lang = "Atlas"
        End If
        SaveSetting("ARKpnt Editor", "Config", "Palette", lang)
        If Me.WindowState = FormWindowState.Normal Then
            SaveSetting("ARKpnt Editor", "Config", "MainTop", Me.Top)
            SaveSetting("ARKpnt Editor", "Config", "MainLeft", Me.Left)
            SaveSetting("ARKpnt Editor", "Config", "MainWidth", Me.Width)
            SaveSetting("ARKpnt Editor", "Config", "MainHeight", Me.Height)
        End If
    End Sub

#Region "Language facilities and Functions"
    ''' <summary>
    ''' Checks only the clicked item, then reloads the language. InitPalette also runs here because
    ''' LoadLanguageFile returns early for English or a missing file without rebuilding the
    ''' translated color names.
    ''' </summary>
    Private Sub LanguageToolStripMenuItem_Click(sender As Object, e As EventArgs)
        For Each item As ToolStripMenuItem In tsddLanguage.DropDownItems
            item.Checked = False
        Next
        sender.Checked = True
        LoadLanguageFile()
        InitPalette()
    End Sub
    ''' <summary>
    ''' Reads the last checked language's file as alternating lines, source then translation, after
    ''' dropping carriage returns and empty lines. An odd line count makes the final pair read past
    ''' the end. The Catch turns that into an error message and an untranslated UI.
    ''' </summary>
    Private Sub LoadLanguageFile()
        Dim currentLanguage As String = ""
        For Each item As ToolStripMenuItem In tsddLanguage.DropDownItems
            If item.Checked Then
                currentLanguage = item.Text
            End If
        Next
        If currentLanguage = "English" Then
            languageList = Nothing
            ApplyLanguage()
            Exit Sub
        End If
        If Not File.Exists("Translations/" & currentLanguage & ".txt") Then
            languageList = Nothing
            MsgBox("Language file does not exist!")
            Exit Sub
        End If
        Dim languageFile() As String = My.Computer.FileSystem.ReadAllText("Translations/" & currentLanguage & ".txt").Replace(vbCr, "").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        languageList = New List(Of StringPairs)
        Dim x As Integer = 0
        Try
            While x < languageFile.Count
                Dim temp As New StringPairs
                temp.Orig = languageFile(x)
                temp.Tran = languageFile(x + 1)
                languageList.Add(temp)
                x += 2
            End While
        Catch ex As Exception
            MsgBox("Error with language file!", MsgBoxStyle.OkOnly)
            languageList = Nothing
        End Try
        ' Runs on success and after a bad file alike. It hides the Colors and Cost windows and
        ' resets the aspect to 2:1.
        ApplyLanguage()

        InitPalette() 'Add This after Applylanguage
    End Sub
    ''' <summary>
    ''' Relabels every control through gt. With languageList Nothing, each caption gets its source
    ''' string back.
    ''' </summary>
    Private Sub ApplyLanguage()
        Colors.Visible = False
        Cost.Visible = False

        ' Language Adjustments
        Dim index As Integer = cbTemplates.SelectedIndex
        ' The two fixed combo items are replaced in place, and the earlier selection index is then
        ' restored.
        cbTemplates.Items.RemoveAt(0)
        cbTemplates.Items.Insert(0, gt("Select a template..."))
        cbTemplates.Items.RemoveAt(1)
        cbTemplates.Items.Insert(1, gt("Add Canvas tiles..."))
        cbTemplates.SelectedIndex = index

        btnLoadpnt.Text = gt("&Load ARKpnt file")
        btnLoadImage.Text = gt("Load &Image")
        btnSaveImage.Text = gt("&Save as Image")
        btnSavepnt.Text = gt("Save as &ARKpnt file")
        btnCopy.Text = gt("&Copy")
        btnPaste.Text = gt("&Paste")
        btnShowCost.Text = gt("Sho&w costs...")
        btnColors.Text = gt("Limit c&olors...")
        tsddLanguage.Text = gt("Language")
        lblCanvasSize.Text = gt("Set Canvas tile size")
        btnOK.Text = gt("Ok")
        btnCancel.Text = gt("Cancel")
        btnAspect.Text = gt("Asp&ect: 2:1")
        aspect.X = 2
        aspect.Y = 1
        lblZoom.Text = String.Format(gt("&Zoom: {0}%"), zoom)
        tsddLanguage.Text = gt("Language")

        SetAspectandZoom()

        ' other forms
        Colors.btnAll.Text = gt("All")
        Colors.btnNone.Text = gt("None")
        Colors.btnInv.Text = gt("Invert")
        Colors.btnUpdate.Text = gt("Update image")
        Colors.Text = gt("Colors")

        Cost.Text = gt("Color costs")

        ' ToolTips
        cbTemplates.ToolTipText = gt("Load a template")
        btnLoadpnt.ToolTipText = gt("Load a .pnt file (ARK paint format)")
        btnLoadImage.ToolTipText = gt("Load and convert image")
        btnSaveImage.ToolTipText = gt("Save paint as image")
        btnSavepnt.ToolTipText = gt("Save as .pnt file (ARK paint format)")
        btnCopy.ToolTipText = gt("Copy paint to Clipboard as image")
        btnPaste.ToolTipText = gt("Paste image from Clipboard")
        btnAspect.ToolTipText = gt("Set aspect ratio (only for displaying, will not affect save!)")
        btnZoomOut.ToolTipText = gt("Zoom Out")
        lblZoom.ToolTipText = gt("Click to toggle 50/100%")
        btnZoomIn.ToolTipText = gt("Zoom In")
        btnShowCost.ToolTipText = gt("Show color costs window")
        btnColors.ToolTipText = gt("Limit the colors used in paint")
        tsddLanguage.ToolTipText = gt("Language")
    End Sub
    ''' <summary>
    ''' Linear search for the first pair whose source matches exactly. Text without a translation,
    ''' or any text while languageList is Nothing, comes back unchanged.
    ''' </summary>
    Friend Function gt(orig As String) As String
        If languageList Is Nothing Then Return orig
        For Each item As StringPairs In languageList
            If item.Orig = orig Then
                Return item.Tran
            End If
        Next
        Return orig
    End Function
#End Region

    ''' <summary>
    ''' Index 0 leaves canvas mode. Index 1 shows the canvas size picker, with each size combo
    ''' defaulting to its first item. Higher indices load templates(index - 2) and keep its path as
    ''' the name suggested by later saves.
    ''' </summary>
    Private Sub cbTemplates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTemplates.SelectedIndexChanged
        If cbTemplates.SelectedIndex > 1 Then
            LoadPnt(templates(cbTemplates.SelectedIndex - 2).FullName)
            OpenFileDialog1.FileName = templates(cbTemplates.SelectedIndex - 2).FullName
            If tlpSelectCanvasSize.Visible Then
                tlpSelectCanvasSize.Visible = False
            End If
            isCanvas = False
            SetAspectandZoom()

        ElseIf cbTemplates.SelectedIndex = 1 Then
            If cbX.SelectedIndex = -1 Then cbX.SelectedIndex = 0
            If cbY.SelectedIndex = -1 Then cbY.SelectedIndex = 0
            tlpSelectCanvasSize.Visible = True
        ElseIf cbTemplates.SelectedIndex = 0 Then
            isCanvas = False
            If tlpSelectCanvasSize.Visible Then
                tlpSelectCanvasSize.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' If the cost window is already open, it is restored and raised. Otherwise costs are computed
    ''' first, and the window is placed at the right edge of this form, or of the Colors window when
    ''' that one sits there, then pulled back inside the screen's working area. Setting TopMost to
    ''' True and then False brings a window to the front without keeping it on top.
    ''' </summary>
    Private Sub btnShowCost_Click(sender As Object, e As EventArgs) Handles btnShowCost.Click
        If Cost.Visible Then
            Cost.Show()
            Cost.WindowState = FormWindowState.Normal
            Cost.TopMost = True
            Cost.TopMost = False
        Else
            If Not Cost.Visible Then
                System.Windows.Forms.Application.UseWaitCursor = True
                System.Windows.Forms.Application.DoEvents()
                CalculateCost()
            End If
            If Colors.Visible And Colors.Left = Me.Right And Colors.Top = Me.Top Then
                Cost.Left = Colors.Right
                Cost.Top = Colors.Top
            Else
                Cost.Left = Me.Right
                Cost.Top = Me.Top
            End If
            If Cost.Right > Screen.GetWorkingArea(Me).Right Then
                Cost.Left = Screen.GetWorkingArea(Me).Right - Cost.Width
            End If
            Cost.Show()
            Cost.TopMost = True
            Cost.TopMost = False
            System.Windows.Forms.Application.DoEvents()
            Me.TopMost = True
            Me.TopMost = False
        End If
    End Sub
    ''' <summary>
    ''' Maps a file ID back to its palette index, returning 0 for unknown IDs; for example ID 6
    ''' gives index 5 in the 26-entry palette.
    ''' </summary>
    Private Function ColorIndexFromID(ByRef ID As Byte) As Integer
        For x As Integer = 0 To _palette.Count - 1
            If _palette(x).ID = ID Then
                Return x
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Counts pixels per palette index the way a save would: each pixel goes through TranslateColor
    ''' and then ColorIndexFromID. Only exact palette colors count as colors, and everything else
    ''' lands in the transparent slot. This also raises translateChanges, which SavePnt resets.
    ''' </summary>
    Private Sub CalculateCost()
        If pbImage.Image Is Nothing Then
            Me.Enabled = True
            System.Windows.Forms.Application.UseWaitCursor = False
            Exit Sub
        End If

        System.Windows.Forms.Application.UseWaitCursor = True
        Me.Enabled = False
        Colors.Enabled = False
        pbConvert.Value = 0
        pbConvert.Maximum = imageheight
        lblProgress.Text = gt("Calculating cost...")
        PanelConvert.Visible = True
        Windows.Forms.Application.DoEvents()

        ' One slot per palette index plus a spare; slot 0 collects transparent and unmatched
        ' pixels.
        Dim colorCost(_palette.Count) As Integer
        Using img As New Drawing.Bitmap(pbImage.Image)
            For h As Integer = 0 To pbImage.Image.Height - 1
                For w As Integer = 0 To pbImage.Image.Width - 1
                    colorCost(ColorIndexFromID(TranslateColor(img.GetPixel(w, h)))) += 1
                Next
                pbConvert.Value = h
                If h Mod 10 = 0 Then 'Every tenth loop
                    Windows.Forms.Application.DoEvents()
                End If
            Next
        End Using
        'end of work
        Dim maxnamelen As Integer = 0
        ' maxvaluelen holds the largest count, and its digit count sets the width of the number
        ' column.
        Dim maxvaluelen As Integer = 0
        For i As Integer = 0 To _palette.Count - 1
            If _palette(i).Name.Length > maxnamelen Then maxnamelen = _palette(i).Name.Length
            If colorCost(i) > maxvaluelen Then maxvaluelen = colorCost(i)
        Next

        'Result
        Dim totalPixels As Integer = imagewidth * imageheight
        ' Percentages are 100 / totalPixels x count, rounded to four places; for 256 x 256 =
        ' 65,536 pixels, a count of 16,384 gives 25.0000 %.
        Cost.txtCost.Text = String.Format(gt("Transparent pixels: {0}  ({1} %)"), colorCost(0), System.Math.Round(100 / totalPixels * colorCost(0), 4)) & vbNewLine & vbNewLine
        Dim colorvariations As Integer = 0
        Dim myvalue As String
        For i As Integer = 1 To _palette.Count - 1
            If colorCost(i) > 0 Then
                colorvariations += 1
                myvalue = Format(System.Math.Round(100 / totalPixels * colorCost(i), 4), "0.0000")
                Cost.txtCost.Text &= _palette(i).Name.PadLeft(maxnamelen) & ": " & colorCost(i).ToString.PadLeft(maxvaluelen.ToString.Length) & " (" & myvalue & " %)" & vbNewLine
            End If
        Next
        Cost.Text = String.Format(gt("Color costs (total pixels: {0})"), totalPixels)
        Cost.txtCost.Text &= vbNewLine & String.Format(gt("Total color variations: {0}"), colorvariations)
        Cost.txtCost.SelectionStart = 0
        Cost.txtCost.SelectionLength = 0

        PanelConvert.Visible = False
        Colors.Enabled = True
        Me.Enabled = True
        System.Windows.Forms.Application.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Same placement rule as the cost window with the two windows' roles swapped.
    ''' </summary>
    Private Sub btnColors_Click(sender As Object, e As EventArgs) Handles btnColors.Click
        If Colors.Visible Then
            Colors.Show()
            Colors.WindowState = FormWindowState.Normal
            Colors.TopMost = True
            Colors.TopMost = False
        Else
            If Cost.Visible And Cost.Left = Me.Right And Cost.Top = Me.Top Then
                Colors.Left = Cost.Right
                Colors.Top = Cost.Top
            Else
                Colors.Left = Me.Right
                Colors.Top = Me.Top
            End If
            If Colors.Right > Screen.GetWorkingArea(Me).Right Then
                Colors.Left = Screen.GetWorkingArea(Me).Right - Colors.Width
            End If
            Colors.Show()
            Colors.TopMost = True
            Colors.TopMost = False
            System.Windows.Forms.Application.DoEvents()
            Me.TopMost = True
            Me.TopMost = False
        End If
    End Sub
    ''' <summary>
    ''' Reduces originalImage again to the nearest checked palette entry, with index 0 excluded,
    ''' shows the result, and unchecks boxes whose color ended up unused. For example, with only
    ''' #ff0000 and #0000ff checked, pixel (200, 0, 100) is 114 from red and 253 from blue, so it
    ''' becomes red.
    ''' </summary>
    Public Sub UpdateColors()
        If pbImage.Image Is Nothing Then
            Colors.btnUpdate.Text = gt("Update image")
            Exit Sub
        End If

        System.Windows.Forms.Application.UseWaitCursor = True
        Me.Enabled = False
        pbConvert.Value = 0
        pbConvert.Maximum = imageheight
        lblProgress.Text = gt("Recalculating colors...")
        PanelConvert.Visible = True
        Windows.Forms.Application.DoEvents()

        For i As Integer = 0 To _palette.Count - 1
            colorsUsed(i) = 0
        Next
        Dim original As Drawing.Bitmap = CType(originalImage.Clone, Drawing.Bitmap)
        Dim newimage As New System.Drawing.Bitmap(original.Width, original.Height)

        For h As Integer = 0 To original.Height - 1
            If h <= original.Height Then
                For w As Integer = 0 To original.Width - 1
                    If w <= original.Width Then
                        Dim curr As Drawing.Color
                        Dim tempColor As Drawing.Pen

                        curr = original.GetPixel(w, h)
                        If curr.A <> 0 Then
                            Dim index As Integer = -1
                            Dim differ As Integer = 9999999
                            For x As Integer = 1 To _palette.Count - 1
                                If colorcbs(x).Checked Then
                                    Dim pixeldiff As Integer = System.Math.Sqrt(getDiff(curr.R, _palette(x).Color.R) ^ 2 + getDiff(curr.G, _palette(x).Color.G) ^ 2 + getDiff(curr.B, _palette(x).Color.B) ^ 2)
                                    If pixeldiff <= differ Then
                                        differ = pixeldiff
                                        index = x
                                    End If
                                End If
                            Next
                            ' No box is checked, so the first opaque pixel ends the run and the
                            ' displayed image is left as it was.
                            If index = -1 Then
                                Colors.btnUpdate.Text = gt("Update image")
                                original.Dispose()
                                newimage.Dispose()
                                original = Nothing
                                newimage = Nothing
                                PanelConvert.Visible = False
                                System.Windows.Forms.Application.UseWaitCursor = False
                                Me.Enabled = True
                                Exit Sub
                            End If
                            tempColor = New Drawing.Pen(_palette(index).Color, -1)
                            If curr.A = 0 Or index = -1 Then
                                tempColor.Color = Me.BackColor
                            Else
                                colorsUsed(index) += 1
                            End If
                            newimage.SetPixel(w, h, tempColor.Color)
                        End If
                    End If
                Next
                ' At the end of each row the button caption is compared with the translated
                ' Aborting... text; a match stops the run and leaves the display unchanged. The
                ' DoEvents below each row is what lets a click change that caption mid-run.
                If Colors.btnUpdate.Text = gt("Aborting...") Then
                    Colors.btnUpdate.Text = gt("Update image")
                    original.Dispose()
                    newimage.Dispose()
                    original = Nothing
                    newimage = Nothing
                    PanelConvert.Visible = False
                    System.Windows.Forms.Application.UseWaitCursor = False
                    Me.Enabled = True
                    Exit Sub
                End If
                pbConvert.Value = h
                Windows.Forms.Application.DoEvents()
            End If
        Next

        pbImage.Image = newimage.Clone
        original.Dispose()
        newimage.Dispose()
        original = Nothing
        newimage = Nothing
        Colors.btnUpdate.Text = gt("Update image")

        ' Boxes are only unchecked here, never checked, so colors already turned off stay off.
        Colors.isProgrammUpdating = True
        For i As Integer = 1 To _palette.Count - 1
            If colorsUsed(i) = 0 Then
                colorcbs(i).Checked = False
            End If
        Next
        Colors.isProgrammUpdating = False

        Colors.RecalcColorsUsed()
        If Cost.Visible Then
            CalculateCost()
        End If
        PanelConvert.Visible = False
        System.Windows.Forms.Application.UseWaitCursor = False
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Starts a blank canvas. The header becomes a fixed 20-byte array, the size is the chosen tile
    ''' counts times 256 (2 x 3 gives 512 x 768), and the suggested name carries the canvas suffix
    ''' that btnSavepnt_Click strips and adds back.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        tlpSelectCanvasSize.Visible = False
        initialbytes = {&H0, &H0, &H0, &H0, &H0, &H1, &H0, &H0, &H0, &H1, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H1, &H0}
        imagewidth = Convert.ToInt16(cbX.Text) * &H100
        imageheight = Convert.ToInt16(cbY.Text) * &H100
        pbImage.Image = New System.Drawing.Bitmap(imagewidth, imageheight)
        OpenFileDialog1.FileName = gt("Unnamed") & "_sign_PaintingCanvas_C.pnt"
        isCanvas = True
        SetAspectandZoom()

    End Sub
    ''' <summary>
    ''' Returning the combo to index 0 also leaves canvas mode through
    ''' cbTemplates_SelectedIndexChanged.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        tlpSelectCanvasSize.Visible = False
        cbTemplates.SelectedIndex = 0
    End Sub

    Private Sub Main_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ToolStrip2.Focus()
    End Sub

    ''' <summary>
    ''' True while the picture is a multi-tile canvas; this makes saving write one file per tile and
    ''' adds the tile grid to the title.
    ''' </summary>
    Private isCanvas As Boolean = False

    ''' <summary>
    ''' Switching palettes rebuilds the checkboxes with all boxes checked, then immediately reduces
    ''' originalImage to the new palette.
    ''' </summary>
    Private Sub tsmPalleteARK_Click(sender As Object, e As EventArgs) Handles tsmPalleteARK.Click
        tsmPalleteARK.Checked = True
        tsmPalleteAtlas.Checked = False
        InitPalette()
        UpdateColors()
    End Sub
    ''' <summary>
    ''' Same as the other palette item: the check marks are swapped, then the palette is rebuilt and
    ''' the image reduced again.
    ''' </summary>
    Private Sub tsmPalleteAtlas_Click(sender As Object, e As EventArgs) Handles tsmPalleteAtlas.Click
        tsmPalleteAtlas.Checked = True
        tsmPalleteARK.Checked = False
        InitPalette()
        UpdateColors()
    End Sub

End Class
