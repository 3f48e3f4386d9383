' Keeps a recently used list of up to five scene file paths in a queue, saves it one path per line
' in Recent.txt under the local application data SceneMax folder, and mirrors it as Recent menu
' items whose clicks open that path. When the form loads, it ends the application if the
' protection or checksum check fails, disables resolution options wider than the primary screen,
' and then loads or creates the recent list. SaveRecentFile reloads the queue from disk before
' adding a path, so the file drives the list. Other helpers clamp a duration to a playlist scene
' and toggle text box pairs.
Imports System.ComponentModel
Imports System.IO
Imports WMPLib
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub SaveRecentFile(strPath As String)
        Dim folderPath As String
        folderPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\SceneMax\Recent.txt"

        ' Clearing the menu and reloading from disk first lets the loop below rebuild the items
        ' instead of appending them to the old ones.
        menuRecent.DropDownItems.Clear()
        LoadRecentList()

        Try
            ' A path already in the list keeps its old position rather than moving to the newest
            ' end.
            If Not MRUlist.Contains(strPath) Then
                MRUlist.Enqueue(strPath)
            End If

            ' The oldest entries are dropped until at most five remain; for example, six saved
            ' paths plus one new path gives seven, and two are removed.
            Do Until MRUlist.Count < 6
                MRUlist.Dequeue()
            Loop


            For Each item As String In MRUlist
                Dim newMenuItem As New ToolStripMenuItem(item, Nothing, set_handler())
                menuRecent.DropDownItems.Add(newMenuItem)
            Next

            ' False overwrites the file with the trimmed queue.
            Dim strWriter As New StreamWriter(folderPath, False)

            For Each item As String In MRUlist
                strWriter.WriteLine(item)
            Next

            strWriter.Flush()
            strWriter.Close()
        Catch ex As Exception
            MsgBox("Error saving recently used file list. The exception is: " & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub

    Private Sub LoadRecentList()
        Dim folderPath As String
        folderPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\SceneMax\Recent.txt"

        ' Because the queue is cleared first, a failed read leaves it empty or holding only the
        ' lines read before the error.
        MRUlist.Clear()

        Try
            Dim strReader As New StreamReader(folderPath)

            Do Until strReader.EndOfStream
                MRUlist.Enqueue(strReader.ReadLine())
            Loop

            strReader.Close()

        Catch ex As Exception
            MsgBox("Error loading recently used file list. The exception is: " & ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim scrwidth As Integer
        Dim appData As String
        Dim folderPath As String
        Dim dtest As Integer

        scrwidth = Screen.PrimaryScreen.Bounds.Width
        appData = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

        ' MOST IMPORTANT PART OF THE CODE: DO NOT LET PROGRAM CONTINUE WITHOUT CORRECT SECURITY KEY

        dtest = MicrocosmAPI.CM_CheckProtection(0)

        ' End stops the whole application at once, so none of the rest of Load runs.
        If dtest <> 0 Then
            ' DisplayCMError displays an appropriate message box 
            MicrocosmAPI.DisplayCMError(dtest)
            ' End the application 
            End
        End If


        If MicrocosmAPI.ChecksumDLL() = False Then
            MsgBox("Program files have been modified since installation. The program will terminate.", MsgBoxStyle.Critical)
            End
        End If


        ' Each width is checked on its own, so a 1024-pixel screen disables radRes4 and radRes3
        ' but leaves radRes2 enabled.
        If scrwidth < 1600 Then
            radRes4.Enabled = False
        End If

        If scrwidth < 1280 Then
            radRes3.Enabled = False
        End If

        If scrwidth < 960 Then
            radRes2.Enabled = False
        End If


        ' CHECK FOR APPDATA FOLDER AND RECENTS FILE
        folderPath = appData + "\SceneMax"

        If Directory.Exists(folderPath) Then

            LoadRecentList()

            For Each item As String In MRUlist
                Dim newMenuItem As New ToolStripMenuItem(item, Nothing, set_handler())
                menuRecent.DropDownItems.Add(newMenuItem)
            Next

        Else
            Directory.CreateDirectory(folderPath)
            ' Close releases the stream that File.Create returns, so the file can be read and
            ' written later.
            File.Create(folderPath + "\Recent.txt").Close()
        End If

    End Sub

    ''' <summary>
    ''' Every recent menu item gets a new delegate to the same click handler.
    ''' </summary>
    Private Function set_handler() As EventHandler
        Return New EventHandler(AddressOf RecentFile_click)
    End Function

    Private Sub RecentFile_click(sender As Object, e As EventArgs)
        ' Text is read late-bound, and each menu item's text is the full saved path.
        strScenesPath = sender.text
        OpenSMFile(sender.text)
    End Sub

    ''' <summary>
    ''' If duration exceeds the scene's length, it becomes that length minus backtime, floored at
    ''' zero, and True is returned; for example, 50 against a 40-second scene with backtime 5
    ''' becomes 35. Otherwise it is left unchanged and False is returned.
    ''' </summary>
    Private Function CheckDuration(ByRef duration As Double, ByVal plitem As Integer, ByVal backtime As Double) As Boolean
        If duration > plScenes(plitem).duration Then
            Dim newdur As Double
            newdur = (plScenes(plitem).duration - backtime)
            If newdur < 0 Then newdur = 0
            duration = newdur
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub EnableBoxes(sender As Object, e As EventArgs)
        ' Mid is 1-based: the scene number runs from the seventh character of the sender's name to
        ' the one before its last letter, and picks the txtBox?C and txtBox?D pair.
        Dim BoxSuf As String = Mid(sender.name, 7, Len(sender.name) - 7)
        ' IndexOfKey returns -1 when no control has that name.
        Dim BoxCInd As Integer = TabPage10.Controls.IndexOfKey("txtBox" + BoxSuf + "C")
        Dim BoxDInd As Integer = TabPage10.Controls.IndexOfKey("txtBox" + BoxSuf + "D")

        ' A value of 100 disables both boxes; non-numeric text leaves them as they are.
        If Not IsNumeric(sender.Text) Then Exit Sub
        ' CInt rounds, so text such as 99.6 also counts as 100.
        If CInt(sender.Text) = 100 Then
            TabPage10.Controls.Item(BoxCInd).Enabled = False
            TabPage10.Controls.Item(BoxDInd).Enabled = False
        Else
            TabPage10.Controls.Item(BoxCInd).Enabled = True
            TabPage10.Controls.Item(BoxDInd).Enabled = True
        End If


    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
