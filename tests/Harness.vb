<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the real Form1 from the state the program is in after its licence check, with the
''' player stand-in reading real files.
''' </summary>
Public Module Harness

    Private Const Hidden = BindingFlags.Instance Or BindingFlags.NonPublic

    ''' <summary>
    ''' A Form1 as Form1_Load leaves it once the check has passed: blCMCheck set, and a fresh
    ''' SceneMax app-data folder holding an empty Recent.txt.
    ''' </summary>
    Public Function NewForm() As Form1
        Dim appData = NewFolder()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", appData)
        Directory.CreateDirectory(Path.Combine(appData, "SceneMax"))
        File.Create(Path.Combine(appData, "SceneMax", "Recent.txt")).Close()
        Dim form As New Form1()
        form.blCMCheck = True
        ' Shown as the user sees it, without Form1_Load: its licence check would end the process.
        RemoveHandler form.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), form, "Form1_Load"), EventHandler)
        form.Show()
        Return form
    End Function

    ''' <summary>The paths in the Recent list file of the SceneMax app-data folder.</summary>
    Public Function RecentList() As String()
        Return File.ReadAllLines(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "SceneMax", "Recent.txt"))
    End Function

    Public Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    Public Function Run(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Hidden).Invoke(target, args)
    End Function

    Public Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, Hidden).GetValue(target)
    End Function

    Public Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, Hidden).SetValue(target, value)
    End Sub

    ''' <summary>The scene box of a row: A start, B end, C and D slow start and end, E speed, F caption.</summary>
    Public Function Box(form As Form1, row As Integer, letter As String) As TextBox
        Return CType(form.Controls.Find("txtBox" & row & letter, True).Single(), TextBox)
    End Function

    ''' <summary>The texts of one column of scene boxes, row by row.</summary>
    Public Function Rows(form As Form1, letter As String) As String()
        Return Enumerable.Range(0, CInt(Field(form, "intScenes"))).Select(Function(row) Box(form, row, letter).Text).ToArray()
    End Function

    ''' <summary>Leaves a box, as moving the focus away from it does.</summary>
    Public Sub Leave(box As Control)
        GetType(Control).GetMethod("OnLeave", Hidden).Invoke(box, {EventArgs.Empty})
    End Sub

    ''' <summary>Adds a scene through the Add tab, and gives the messages it shows.</summary>
    Public Function Add(form As Form1, start As String, [end] As String, line As Integer) As List(Of String)
        form.txtXpoint.Text = start
        form.txtYpoint.Text = [end]
        form.dmAdd.SelectedIndex = line - 1
        Return Answer(Sub() Press(form.cmdAdd))
    End Function

    ''' <summary>Clicks a button as the user does, on its tab page brought to the front.</summary>
    Public Sub Press(button As Button)
        Dim page = TryCast(button.Parent, TabPage)
        If page IsNot Nothing Then CType(page.Parent, TabControl).SelectedTab = page
        button.PerformClick()
    End Sub

    ''' <summary>What ImportVideos does behind its licence check with the files chosen in its dialog.</summary>
    Public Sub Import(form As Form1, ParamArray files() As String)
        Dim working = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\SceneMax\SceneMax.wpl"
        Dim known = CInt(Field(form, "intFiles"))
        Dim entries = ""
        For k = 0 To known - 1
            entries &= "<media src=""" & Security.SecurityElement.Escape(CType(Field(form, "plScenes"), WMPLib.IWMPPlaylist).Item(k).sourceURL) & """/>" & vbCrLf
        Next
        For Each file In files
            entries &= "<media src=""" & Security.SecurityElement.Escape(file) & """/>" & vbCrLf
        Next
        Run(form, "SavePlaylist", working, entries, "SceneMax Playlist", "Imported video files")
        Run(form, "LoadPlaylist", working, known = 0)
        Run(form, "SetControls")
    End Sub

    ''' <summary>Writes an AVI whose header gives it the length in seconds (10 frames a second).</summary>
    Public Function Avi(folder As String, name As String, seconds As Integer) As String
        Dim path = IO.Path.Combine(folder, name & ".avi")
        Using w As New BinaryWriter(File.Create(path))
            Dim chunk = Sub(id As String) w.Write(Text.Encoding.ASCII.GetBytes(id))
            chunk("RIFF") : w.Write(204) : chunk("AVI ")
            chunk("LIST") : w.Write(192) : chunk("hdrl")
            chunk("avih") : w.Write(56) : w.Write(100000) : w.Write(New Byte(11) {}) : w.Write(seconds * 10) : w.Write(New Byte(35) {})
            chunk("LIST") : w.Write(116) : chunk("strl")
            chunk("strh") : w.Write(56) : chunk("vids") : w.Write(New Byte(51) {})
            chunk("strf") : w.Write(40) : w.Write(40) : w.Write(New Byte(35) {})
        End Using
        Return path
    End Function

    ''' <summary>A form with two loaded videos, a and b, of the given lengths.</summary>
    Public Function Loaded(Optional seconds As Integer = 30) As Form1
        Dim form = NewForm()
        Dim folder = NewFolder()
        Import(form, Avi(folder, "a", seconds), Avi(folder, "b", seconds))
        Return form
    End Function

    ''' <summary>Videos a and b, scene 1 cut to 0-10 s of a, and a scene of 12-20 s of a added after it.</summary>
    Public Function ThreeScenes() As Form1
        Dim form = Loaded()
        Box(form, 0, "B").Text = "10"
        form.cmdUpdate.PerformClick()
        Assert.Empty(Add(form, "12", "20", 2))
        Return form
    End Function

    ''' <summary>
    ''' Runs an action and answers the modal windows it opens: message boxes are read and closed,
    ''' a file dialog is given the next of the file names (Nothing cancels it), and any other form
    ''' goes to other.
    ''' </summary>
    Public Function Answer(action As Action, Optional dialog As FileDialog = Nothing, Optional fileNames() As String = Nothing,
                           Optional other As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim names As New Queue(Of String)(If(fileNames, {}))
        Dim watcher As New Timer With {.Interval = 20}
        AddHandler watcher.Tick,
            Sub()
                For Each open In Application.OpenForms.Cast(Of Form).ToList()
                    Dim text = open.GetType().GetField("msgbox_text", Hidden)
                    If text IsNot Nothing Then
                        texts.Add(CStr(text.GetValue(open)))
                        open.Close()
                    ElseIf open.GetType().Name = "DialogForm" Then
                        Dim name = names.Dequeue()
                        If name IsNot Nothing Then CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = name
                        CType(GetType(FileDialog).GetField(If(name Is Nothing, "cancelButton", "openSaveButton"), Hidden).GetValue(dialog), Button).PerformClick()
                    ElseIf other IsNot Nothing AndAlso open.Modal Then
                        other(open)
                    End If
                Next
            End Sub
        watcher.Start()
        Try
            action()
        Finally
            watcher.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>Runs the message loop until the condition holds, for at most the given seconds.</summary>
    Public Function Pump(condition As Func(Of Boolean), seconds As Double) As Boolean
        Dim clock = Stopwatch.StartNew()
        Do Until condition() OrElse clock.Elapsed.TotalSeconds > seconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function

End Module
