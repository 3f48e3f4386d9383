Imports WMPLib
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Dim strScenesPath As String
    'Variables for the scenes
    Dim dblPositionX As New ArrayList
    Dim dblPositionY As New ArrayList
    Dim blNextitem As New ArrayList
    Dim intPlitem As New ArrayList
    Dim blSlow As New ArrayList
    Dim dblSlowX As New ArrayList
    Dim dblSlowY As New ArrayList
    Dim dblSlowspeed As New ArrayList
    Dim strCaption As New ArrayList
    Dim i, j As Integer
    Dim intFiles = 0
    Dim intScenes = 0
    Dim plScenes As IWMPPlaylist
    Dim lblClipinfo(1, 0) As Label
    Dim TxtPoints(1, 0) As TextBox
    Dim blBoxescreated = False
    Dim intLabelwidth = 100
    Dim intBoxwidth = 40
    Dim intBoxgap = 40
    Dim intVertspace = 25
    Dim intLabelAleft = 20
    Dim intBoxAleft = 20
    Dim intVertstart = 28
    Dim Controller As IWMPControls
    Dim Settings As IWMPSettings
    Dim blController = False
    Dim blFullscreenset = False
    Dim blRecordstart = True
    Dim intCurrentscene = 0
    Dim blRecordaddscene = False
    ''' <summary>
    ''' Default scene values in the order AddScene reads them: start, end, slow start, slow end,
    ''' slow speed.
    ''' </summary>
    Dim dblScene() As Double = {0, 1, 0, 0, 100}
    Dim blBox As Object = False
    Private MRUlist As New Queue(Of String)
    Public blCMCheck = False
    Dim blRecording = False
    Dim blRecorderNext = False

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Player As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents cmdPlay As System.Windows.Forms.Button
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdLoad As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtXpoint As System.Windows.Forms.TextBox
    Friend WithEvents txtYpoint As System.Windows.Forms.TextBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents ckbFullscreen As System.Windows.Forms.CheckBox
    Friend WithEvents dmRemove As System.Windows.Forms.DomainUpDown
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdPlayrec As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdInclude As System.Windows.Forms.Button
    Friend WithEvents cmdImportvideos As System.Windows.Forms.Button
    Friend WithEvents ckbLoop As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents radRes4 As System.Windows.Forms.RadioButton
    Friend WithEvents radRes3 As System.Windows.Forms.RadioButton
    Friend WithEvents radRes2 As System.Windows.Forms.RadioButton
    Friend WithEvents radRes1 As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents lblTab1 As System.Windows.Forms.Label
    Friend WithEvents lblTab2 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dmAdd As System.Windows.Forms.DomainUpDown
    Friend WithEvents cmdNextscene As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub AddScene(Values() As Double, intLine As Integer)
        'Adds a new scene into the scene structure
        Dim strTemp As String
        Dim intTemp As Integer
        Dim blReset = False
        Dim blOverlap = False

        Try
            ' An index past the end appends the scene after the last one.
            If intLine > blNextitem.Count Then intLine = blNextitem.Count
            'Moves all the scenes one down to make room for the new scene
            dblPositionX.Insert(intLine, Values(0))
            dblPositionY.Insert(intLine, Values(1))
            dblSlowX.Insert(intLine, Values(2))
            dblSlowY.Insert(intLine, Values(3))
            dblSlowspeed.Insert(intLine, Values(4))
            ' A speed of exactly 100 is normal playback; any other value marks the scene as
            ' slowed.
            blSlow.Insert(intLine, Values(4) <> 100)
            If intLine > 0 Then
                ' The Next flag stays on the later of two neighbouring scenes: when the scene
                ' before the insert point holds it, the new scene takes it over and the earlier
                ' one is cleared. RemoveScene hands it back.
                If blNextitem(intLine - 1) Then
                    'Adds the new scene and makes sure the Next item is still true and placed in the correct position
                    blNextitem.Insert(intLine, True)
                    blNextitem(intLine - 1) = False
                Else
                    blNextitem.Insert(intLine, False)
                End If
                ' A scene inserted after another takes that scene's caption and playlist item.
                strTemp = strCaption(intLine - 1)
                strCaption.Insert(intLine, strTemp)
                intTemp = intPlitem(intLine - 1)
                intPlitem.Insert(intLine, intTemp)

                'Ensures that the next start point is not BEFORE the previous start point
                If dblPositionX(intLine) < dblPositionY(intLine - 1) Then
                    dblPositionX(intLine) = dblPositionY(intLine - 1) + 2
                    blOverlap = True
                End If
                ' An end short of a start that was moved is moved along with it.
                If dblPositionY(intLine) < dblPositionY(intLine - 1) Or (blOverlap And dblPositionY(intLine) < dblPositionX(intLine)) Then
                    dblPositionY(intLine) = dblPositionY(intLine - 1) + 6
                    blOverlap = True
                End If

                'Ensures that the scene points are within the duration of the video file
                If CheckDuration(dblPositionX(intLine), intTemp, 5) Then blReset = True
                ' The duration check may pull the start back before the previous scene's end.
                ' After an overlap shift, the start is clamped to that end so the two scenes still
                ' do not overlap.
                If blOverlap = True AndAlso dblPositionX(intLine) < dblPositionY(intLine - 1) Then dblPositionX(intLine) = dblPositionY(intLine - 1)
                If CheckDuration(dblPositionY(intLine), intTemp, 0) Then blReset = True

                'Resets the point when the slow down is active, within the duration
                If blSlow(intLine) Then
                    If CheckDuration(dblSlowX(intLine), intTemp, 5) Then blReset = True
                    If CheckDuration(dblSlowY(intLine), intTemp, 0) Then blReset = True
                End If
            Else
                'Setting default start point
                blNextitem.Insert(0, False)
                ' strCaption has not had its insert yet, so index 0 is still the old first scene's
                ' caption. With no scenes at all, the first scene gets an empty caption.
                strTemp = If(strCaption.Count > 0, strCaption(0), "")
                strCaption.Insert(0, strTemp)
                ' The first scene always uses playlist item 0.
                intPlitem.Insert(0, 0)

                ' Dropping ahead of the old first scene, which is now at index 1, the start goes
                ' 10 before that scene's start and the end 5 before it, both floored at 0. If the
                ' old first scene starts at 8, the start becomes 0 and the end 3. With no old first
                ' scene, the points stay as given.
                If dblPositionX.Count > 1 AndAlso dblPositionX(0) > dblPositionX(1) Then
                    dblPositionX(0) = dblPositionX(1) - 10
                    If dblPositionX(0) < 0 Then dblPositionX(0) = 0
                    dblSlowX(0) = dblPositionX(0)
                    blOverlap = True
                End If
                If dblPositionY.Count > 1 AndAlso dblPositionY(0) > dblPositionX(1) Then
                    dblPositionY(0) = dblPositionX(1) - 5
                    If dblPositionY(0) < 0 Then dblPositionY(0) = 0
                    dblSlowY(0) = dblPositionY(0)
                    blOverlap = True
                End If

                ' The slowed points are checked against playlist item 0 only when no overlap shift
                ' was made.
                If blOverlap = False And blSlow(0) Then
                    If CheckDuration(dblSlowX(0), 0, 5) Then blReset = True
                    If CheckDuration(dblSlowY(0), 0, 0) Then blReset = True
                End If

            End If

            intScenes += 1
            Call AddBoxes(1, True)
            ' The overlap message takes precedence; the reset message shows only when there was no
            ' overlap shift.
            If blReset = True And blOverlap = False Then MsgBox("One of the Scene points is outside the duration of the video file. It is reset to within the video duration.", MsgBoxStyle.Information)
            If blOverlap = True Then MsgBox("The new Scene overlaps an existing scene. It is reset according to its position in the sequence.", MsgBoxStyle.Information)
        Catch ex As Exception
            ' The new scene is taken back out of the lists that already hold it, and a Next flag it
            ' took over goes back to the scene before it.
            If intLine > 0 AndAlso blNextitem.Count > intScenes AndAlso blNextitem(intLine) Then blNextitem(intLine - 1) = True
            For Each lstScenes As ArrayList In {dblPositionX, dblPositionY, dblSlowX, dblSlowY, dblSlowspeed, blSlow, blNextitem, strCaption, intPlitem}
                If lstScenes.Count > intScenes Then lstScenes.RemoveAt(intLine)
            Next
            MsgBox("Error adding a new scene. The exception is: " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub RemoveScene(intLine As Integer)
        'Removes a scene from the scene structure
        Try
            ' The first RemoveAt rejects an index out of range before any list changes.
            dblPositionX.RemoveAt(intLine)
            dblPositionY.RemoveAt(intLine)
            ' The removed scene's flag has to be read before its entry is removed. Otherwise the
            ' Next flag would be lost rather than passed to the scene before it, if there is one.
            If blNextitem(intLine) AndAlso intLine > 0 Then blNextitem(intLine - 1) = True
            blNextitem.RemoveAt(intLine)
            dblSlowX.RemoveAt(intLine)
            dblSlowY.RemoveAt(intLine)
            dblSlowspeed.RemoveAt(intLine)
            blSlow.RemoveAt(intLine)
            strCaption.RemoveAt(intLine)
            intPlitem.RemoveAt(intLine)
            intScenes -= 1
            Call AddBoxes(1, False)
        Catch ex As Exception
            MsgBox("Error removing a scene. The exception is: " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

End Class
