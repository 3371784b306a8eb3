' Test helper: starts the program through its own entry point on a thread of its own, in a
' working folder of the tests' own (holding copies of Templates and Translations), and runs test
' steps on that thread, where the program's default instances are the forms on screen. Modal
' windows that a step opens are answered here.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Program
    Public ReadOnly Folder As String = MakeFolder()
    ''' <summary>The texts of the message boxes answered so far.</summary>
    Public ReadOnly Messages As New List(Of String)
    Private ui As Threading.Thread
    Private shown As Form

    Private Function MakeFolder() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "arkpnt-tests-" & Guid.NewGuid.ToString("N"))
        For Each name In {"Templates", "Translations"}
            My.Computer.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(dir, name))
        Next
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Close()
        Return dir
    End Function

    ''' <summary>The program's main form on screen; the program is started when none runs.</summary>
    Public ReadOnly Property Main As Form
        Get
            If ui Is Nothing OrElse Not ui.IsAlive Then Start()
            Return shown
        End Get
    End Property

    Private Sub Start()
        Dim before = shown
        Environment.CurrentDirectory = Folder
        Dim exe = GetType(ARKPntEditor.Main).Assembly.Location
        ui = New Threading.Thread(Sub() AppDomain.CurrentDomain.ExecuteAssembly(exe)) With {.IsBackground = True}
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
        Dim limit = Now.AddSeconds(60)
        Do
            If Now > limit Then Throw New TimeoutException("the main window did not show")
            Threading.Thread.Sleep(50)
            Try
                shown = Application.OpenForms.OfType(Of ARKPntEditor.Main).FirstOrDefault(Function(f) f IsNot before AndAlso f.Visible)
            Catch ex As InvalidOperationException
            End Try
        Loop While shown Is Nothing
    End Sub

    ''' <summary>Closes the program as its user does, if it runs.</summary>
    Private Sub Close()
        If ui IsNot Nothing AndAlso ui.IsAlive Then
            ' Not through Run: closing opens no window to answer, and Run's answering could reach
            ' the form after its window is gone.
            Dim done = shown.BeginInvoke(New Action(AddressOf shown.Close))
            If Not done.AsyncWaitHandle.WaitOne(30000) Then Throw New TimeoutException("the program did not close")
            shown.EndInvoke(done)
            ui.Join(30000)
        End If
    End Sub

    ''' <summary>Closes the program, if it runs, and starts it again.</summary>
    Public Sub Restart()
        Close()
        Start()
    End Sub

    ''' <summary>
    ''' Runs step on the program's thread. Each modal window that it opens takes the next answer:
    ''' a path for a file dialog, a MsgBoxResult for a message box, whose text goes to Messages.
    ''' </summary>
    Public Sub Run(stepOnUi As Action, ParamArray answers() As Object)
        Dim form = Main
        Dim left As New Queue(Of Object)(answers)
        Dim answered As New HashSet(Of Form)
        Dim done = form.BeginInvoke(stepOnUi)
        Dim poll As IAsyncResult = Nothing
        Dim limit = Now.AddSeconds(120)
        Do Until done.AsyncWaitHandle.WaitOne(50)
            If Now > limit Then Throw New TimeoutException("a step did not end")
            If poll Is Nothing OrElse poll.IsCompleted Then poll = form.BeginInvoke(Sub() Answer(left, answered))
        Loop
        form.EndInvoke(done)
        Assert.Empty(left)
    End Sub

    Private Sub Answer(left As Queue(Of Object), answered As HashSet(Of Form))
        For Each f In Application.OpenForms.OfType(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible OrElse Not answered.Add(f) Then Continue For
            Dim text = Member(f, "msgbox_text")
            If text IsNot Nothing Then Messages.Add(text)
            Dim reply = If(left.Count > 0, left.Dequeue(), MsgBoxResult.Cancel)
            If TypeOf reply Is String Then
                Dim dialog = Member(f, "owner")
                ' Mono's Open waits for the thread that draws the pictures' thumbnails while that
                ' thread waits for the dialog's own thread: that thread is let go without a wait.
                Dim view = Member(dialog, "mwfFileView")
                Dim thumbnails = Member(view, "thumbCreator")
                If thumbnails IsNot Nothing Then
                    thumbnails.GetType().GetField("stopped", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(thumbnails, True)
                    view.GetType().GetField("thumbCreator", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(view, Nothing)
                End If
                Member(dialog, "fileNameComboBox").Text = reply
                Member(dialog, "openSaveButton").PerformClick()
            Else
                f.DialogResult = CInt(reply)
            End If
        Next
    End Sub

    ''' <summary>A part of the main form (a control, a menu entry or a field), on the program's thread.</summary>
    Public Function Part(name As String) As Object
        Return Member(Main, name)
    End Function

    ''' <summary>Opens a .pnt file as its user does, through "Load ARKpnt file".</summary>
    Public Sub Load(file As String)
        Run(Sub() Part("btnLoadpnt").PerformClick(), file)
    End Sub

    ''' <summary>Clicks the entry of a drop-down menu of the main form, on the program's thread.</summary>
    Public Sub Choose(menu As String, entry As String)
        Dim button As ToolStripDropDownButton = Part(menu)
        button.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = entry).PerformClick()
    End Sub

    ''' <summary>Picks the shipped template from the list, as its user does.</summary>
    Public Sub Template()
        Run(Sub()
                Part("cbTemplates").SelectedIndex = 0
                Part("cbTemplates").SelectedIndex = 2
            End Sub)
    End Sub

    ''' <summary>The picture shown, on the program's thread.</summary>
    Public Function Picture() As Bitmap
        Return Part("pbImage").Image
    End Function

    ''' <summary>The texts of the checked colour boxes, on the program's thread.</summary>
    Public Function Checked() As String()
        Dim colorcbs As CheckBox() = Part("colorcbs")
        Return colorcbs.Skip(1).Where(Function(c) c.Checked).Select(Function(c) c.Text).ToArray()
    End Function

    ''' <summary>Writes a .pnt file of w x h pixels into the tests' folder, each pixel the ID that id gives.</summary>
    Public Function Pnt(name As String, w As Integer, h As Integer, id As Func(Of Integer, Integer, Byte)) As String
        Dim bytes(19 + w * h) As Byte
        bytes(4) = w Mod 256 : bytes(5) = w \ 256 : bytes(8) = h Mod 256 : bytes(9) = h \ 256 : bytes(18) = 1
        For y = 0 To h - 1
            For x = 0 To w - 1
                bytes(20 + y * w + x) = id(x, y)
            Next
        Next
        Dim file = Path.Combine(Folder, name)
        IO.File.WriteAllBytes(file, bytes)
        Return file
    End Function

    ''' <summary>256x256: Red (ID 1) above Blue (ID 3) in the left half, the right half transparent.</summary>
    Public Function RedBlue() As String
        Return Pnt("redblue.pnt", 256, 256, Function(x, y) If(x >= 128, 0, If(y < 128, 1, 3)))
    End Function

    ''' <summary>Writes a PNG of w x h pixels into the tests' folder.</summary>
    Public Function Png(name As String, w As Integer, h As Integer, color As Func(Of Integer, Integer, Color)) As String
        Dim file = Path.Combine(Folder, name)
        Using picture As New Bitmap(w, h)
            For y = 0 To h - 1
                For x = 0 To w - 1
                    picture.SetPixel(x, y, color(x, y))
                Next
            Next
            picture.Save(file, Imaging.ImageFormat.Png)
        End Using
        Return file
    End Function

    ''' <summary>The program's default instance of a form (My.Forms), on the program's thread.</summary>
    Public Function Forms(name As String) As Form
        Dim myProject = GetType(ARKPntEditor.Main).Assembly.GetType("ARKPntEditor.My.MyProject")
        Return CallByName(myProject.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), name, CallType.Get)
    End Function

    ''' <summary>A field or property of any access, found on the type or its bases; Nothing if none.</summary>
    Public Function Member(target As Object, name As String) As Object
        Const all = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly
        Dim t = target.GetType()
        Do While t IsNot Nothing
            Dim p = t.GetProperty(name, all)
            If p IsNot Nothing Then Return p.GetValue(target)
            Dim f = t.GetField(name, all)
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        Loop
        Return Nothing
    End Function
End Module
