' Builds and removes the runtime controls that show and edit scene data, and drives scene playback
' through the Windows Media Player control. AddBoxes and AddLabels grow or shrink two control
' arrays, TxtPoints and lblClipinfo, one column per scene or file. Their controls are found again
' by the names they are given here. LoadPlaylist binds Controller and Settings on first use and
' fills nine parallel lists indexed by scene. WriteLabels and WriteBoxes copy that data into the
' controls, so the arrays must already have enough columns. PlayScenes starts the Timer, and
' Timer_Tick then polls the position on each tick, using the form's i as the current scene index,
' which NextScene also advances.
Imports WMPLib

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub AddBoxes(intNumber As Integer, blAdd As Boolean)
        Dim intBoxes As Integer
        Dim pntLocation As Point
        Dim intTxtVplace As Integer
        ' A length of 6 or more means at least one column exists, so the last column index is the
        ' count to build on. With none, the new boxes start at column 0.
        If TxtPoints.Length >= 6 Then
            ' TxtPoints holds 6 rows (A to F) by one column per scene, so its second upper bound
            ' is the index of the last scene column.
            intBoxes = TxtPoints.GetUpperBound(1)
        Else
            intBoxes = -1
        End If
        If blAdd Then
            'ADDING TEXT BOXES
            Try
                ' Preserve keeps the existing controls, since only the last dimension grows;
                ' adding 3 boxes to upper bound 4 gives columns 0 to 7.
                ReDim Preserve TxtPoints(5, intBoxes + intNumber)
                Dim txtBoxA As TextBox
                Dim txtBoxB As TextBox
                Dim txtBoxC As TextBox
                Dim txtBoxD As TextBox
                Dim txtBoxE As TextBox
                Dim txtBoxF As TextBox
                Dim lblFile As Label
                ' A counter of its own: the form's i holds the scene being played.
                For i As Integer = 0 To intNumber - 1
                    txtBoxA = New TextBox
                    txtBoxB = New TextBox
                    txtBoxC = New TextBox
                    txtBoxD = New TextBox
                    txtBoxE = New TextBox
                    txtBoxF = New TextBox
                    lblFile = New Label
                    ' Each new column gets its own row on the tab pages; with a start of 10 and
                    ' spacing of 30, column 3 sits at 10 + 30 * 3 = 100.
                    intTxtVplace = intVertstart + (intVertspace * (intBoxes + 1 + i))
                    ' Names encode column and row letter, such as txtBox3A, because WriteBoxes and
                    ' the removal branch look controls up by these keys.
                    txtBoxA.Name = "txtBox" & intBoxes + 1 + i & "A"
                    pntLocation.X = intBoxAleft
                    pntLocation.Y = intTxtVplace
                    txtBoxA.Location = pntLocation
                    txtBoxA.Width = intBoxwidth
                    ' A control has one parent at a time, so the add to the tab page on the next
                    ' line moves it off the form, and it ends up on TabPage9.
                    Me.Controls.Add(txtBoxA)
                    TabPage9.Controls.Add(txtBoxA)
                    TxtPoints(0, intBoxes + 1 + i) = txtBoxA
                    txtBoxB.Name = "txtBox" & intBoxes + 1 + i & "B"
                    pntLocation.X += intBoxwidth + intBoxgap
                    txtBoxB.Location = pntLocation
                    txtBoxB.Width = intBoxwidth
                    Me.Controls.Add(txtBoxB)
                    TabPage9.Controls.Add(txtBoxB)
                    TxtPoints(1, intBoxes + 1 + i) = txtBoxB
                    'label showing point number in playlist
                    lblFile.Name = "lblFile" & intBoxes + 1 + i
                    Me.Controls.Add(lblFile)
                    TabPage9.Controls.Add(lblFile)
                    pntLocation.X += intBoxwidth + intBoxgap
                    lblFile.Location = pntLocation
                    ' The label stays empty here; WriteBoxes later writes the 1-based playlist
                    ' item number into it.
                    lblFile.Width = 20
                    'now on to TAB PAGE 10
                    txtBoxC.Name = "txtBox" & intBoxes + 1 + i & "C"
                    ' X is reset for the next tab page, while Y stays, so C, D and E line up with
                    ' the same scene row as A and B.
                    pntLocation.X = intBoxAleft
                    txtBoxC.Location = pntLocation
                    txtBoxC.Width = intBoxwidth
                    ' The slow-motion start and end boxes start disabled; WriteBoxes enables them
                    ' for scenes whose blSlow flag is set.
                    txtBoxC.Enabled = False
                    Me.Controls.Add(txtBoxC)
                    TabPage10.Controls.Add(txtBoxC)
                    TxtPoints(2, intBoxes + 1 + i) = txtBoxC
                    txtBoxD.Name = "txtBox" & intBoxes + 1 + i & "D"
                    pntLocation.X += intBoxwidth + intBoxgap
                    txtBoxD.Location = pntLocation
                    txtBoxD.Width = intBoxwidth
                    txtBoxD.Enabled = False
                    Me.Controls.Add(txtBoxD)
                    TabPage10.Controls.Add(txtBoxD)
                    TxtPoints(3, intBoxes + 1 + i) = txtBoxD
                    txtBoxE.Name = "txtBox" & intBoxes + 1 + i & "E"
                    pntLocation.X += intBoxwidth + intBoxgap
                    txtBoxE.Location = pntLocation
                    txtBoxE.Width = intBoxwidth
                    ' Leaving the speed box runs EnableBoxes, so each new E box gets the same
                    ' handler.
                    AddHandler txtBoxE.Leave, AddressOf EnableBoxes
                    Me.Controls.Add(txtBoxE)
                    TabPage10.Controls.Add(txtBoxE)
                    TxtPoints(4, intBoxes + 1 + i) = txtBoxE
                    txtBoxF.Name = "txtBox" & intBoxes + 1 + i & "F"
                    pntLocation.X = intBoxAleft
                    txtBoxF.Location = pntLocation
                    txtBoxF.Width = 250
                    Me.Controls.Add(txtBoxF)
                    TabPage11.Controls.Add(txtBoxF)
                    TxtPoints(5, intBoxes + 1 + i) = txtBoxF
                Next i
                ' When the last row would pass the bottom of TabPage9, the tab control is made
                ' tall enough for it plus 20 pixels. The update button is moved 5 pixels below the
                ' tab control so the two don't overlap.
                If (intTxtVplace + intVertspace) > TabPage9.Size.Height Then
                    TabControl2.Size = New Size(300, intTxtVplace + intVertspace + 20)
                    pntLocation = cmdUpdate.Location
                    pntLocation.Y = TabControl2.Location.Y + TabControl2.Size.Height + 5
                    cmdUpdate.Location = pntLocation
                End If
            Catch ex As Exception
                MsgBox("Error adding text boxes. The exception is: " & ex.Message, vbCritical)
            End Try
        Else
            'REMOVING TEXT BOXES
            Try
                ' Shrinks to the lower column count first; with upper bound 4 and 2 removed,
                ' columns 0 to 2 remain and the loop removes the controls of columns 4 and 3.
                ReDim Preserve TxtPoints(5, intBoxes - intNumber)
                For i = 0 To intNumber - 1
                    ' Removal goes by name from the highest column down and from both the tab page
                    ' and the form, so a control is found whichever collection holds it.
                    TabPage9.Controls.RemoveByKey("txtBox" & intBoxes - i & "A")
                    TabPage9.Controls.RemoveByKey("txtBox" & intBoxes - i & "B")
                    TabPage9.Controls.RemoveByKey("lblFile" & intBoxes - i)
                    TabPage10.Controls.RemoveByKey("txtBox" & intBoxes - i & "C")
                    TabPage10.Controls.RemoveByKey("txtBox" & intBoxes - i & "D")
                    TabPage10.Controls.RemoveByKey("txtBox" & intBoxes - i & "E")
                    TabPage11.Controls.RemoveByKey("txtBox" & intBoxes - i & "F")
                    Me.Controls.RemoveByKey("txtBox" & intBoxes - i & "A")
                    Me.Controls.RemoveByKey("txtBox" & intBoxes - i & "B")
                    Me.Controls.RemoveByKey("lblFile" & intBoxes - i)
                    Me.Controls.RemoveByKey("txtBox" & intBoxes - i & "C")
                    Me.Controls.RemoveByKey("txtBox" & intBoxes - i & "D")
                    Me.Controls.RemoveByKey("txtBox" & intBoxes - i & "E")
                    Me.Controls.RemoveByKey("txtBox" & intBoxes - i & "F")
                Next i
            Catch ex As Exception
                MsgBox("Error removing text boxes. The exception is: " & ex.Message, vbCritical)
            End Try
        End If
    End Sub

    Private Sub AddLabels(intNumber As Integer, blAdd As Boolean)
        'adds or removes labels for vids
        Dim intLabels As Integer
        Dim intLblVplace As Integer
        ' A length of 2 or more means at least one column exists; with none, the new labels start
        ' at column 0.
        If lblClipinfo.Length >= 2 Then
            ' lblClipinfo has 2 rows (title and duration), one column per playlist file.
            intLabels = lblClipinfo.GetUpperBound(1)
        Else
            intLabels = -1
        End If
        If blAdd Then
            'ADDING LABELS
            Try
                'redimension label array to fit the added labels
                ReDim Preserve lblClipinfo(1, intLabels + intNumber)
                Dim lblTitle As Label
                Dim LblDuration As Label
                For i = 0 To intNumber - 1
                    lblTitle = New Label
                    LblDuration = New Label
                    ' Rows use the same spacing as the scene boxes, with the label's column index
                    ' in place of the scene index.
                    intLblVplace = intVertstart + (intVertspace * (intLabels + 1 + i))
                    lblTitle.Name = "lblFileinfo" & intLabels + 1 + i & "A"
                    lblTitle.Location = New Point(intLabelAleft, intLblVplace)
                    lblTitle.Width = intLabelwidth
                    ' Placeholder text such as Label3A shows until WriteLabels writes the file's
                    ' name and duration.
                    lblTitle.Text = "Label" & intLabels + 1 + i & "A"
                    Me.Controls.Add(lblTitle)
                    TabPage8.Controls.Add(lblTitle)
                    lblClipinfo(0, intLabels + 1 + i) = lblTitle
                    'now add label for duration
                    LblDuration.Name = "lblFileinfo" & intLabels + 1 + i & "B"
                    ' The duration label sits 20 pixels right of the title label's right edge.
                    LblDuration.Location = New Point(intLabelAleft + intLabelwidth + 20, intLblVplace)
                    LblDuration.Width = intLabelwidth
                    LblDuration.Text = "Label" & intLabels + 1 + i & "B"
                    Me.Controls.Add(LblDuration)
                    TabPage8.Controls.Add(LblDuration)
                    lblClipinfo(1, intLabels + 1 + i) = LblDuration
                Next i
            Catch ex As Exception
                MsgBox("Error adding labels. The exception is: " & ex.Message, vbCritical)
            End Try
        Else
            'REMOVING LABELS
            Try
                ' As in AddBoxes, the highest columns are dropped; their labels are then removed
                ' by name.
                ReDim Preserve lblClipinfo(1, intLabels - intNumber)
                For i = 0 To intNumber - 1
                    TabPage8.Controls.RemoveByKey("lblFileinfo" & intLabels - i & "A")
                    Me.Controls.RemoveByKey("lblFileinfo" & intLabels - i & "A")
                    TabPage8.Controls.RemoveByKey("lblFileinfo" & intLabels - i & "B")
                    Me.Controls.RemoveByKey("lblFileinfo" & intLabels - i & "B")
                Next i
            Catch ex As Exception
                MsgBox("Error removing labels. The exception is: " & ex.Message, vbCritical)
            End Try
        End If
    End Sub

    Private Sub PlayScenes()
        ' Stopping first makes the switch to the first item and its start position begin from a
        ' stopped state.
        If Player.playState = WMPPlayState.wmppsPlaying Then
            'first stop audio
            Controller.stop()
        End If
        Controller.currentItem = Player.currentPlaylist.Item(0)
        ' Playback starts at the first scene's start point, not necessarily at 0 seconds.
        Controller.currentPosition = dblPositionX(0)
        ' Clearing the flag lets Timer_Tick apply the fullscreen choice again once the scene has
        ' run 0.3 seconds.
        blFullscreenset = False
        blRecording = False
        Controller.play()
        ' The timer tracks the scene through i, so it must be reset to the first scene before the
        ' timer runs.
        i = 0
        Timer.Enabled = True
        ' With one scene there is no next scene, so the button stays as it was.
        If intScenes > 1 Then cmdNextscene.Enabled = True
    End Sub

    Private Sub NextScene()
        Try
            ' On the last scene there is nothing to advance to.
            If i >= intScenes - 1 Then Exit Sub
            ' A true blNextitem means the scene runs to the end of its playlist item, so the
            ' player moves to the next item and i is left unchanged here.
            If blNextitem(i) = True Then
                'in this case, clip continues without any pause
                Controller.next()
            Else
                'advance to next multiclip item in playlist file
                i += 1
                ' Reaching the last scene disables the button so it can't go past the end.
                If i = intScenes - 1 Then cmdNextscene.Enabled = False
                ' Otherwise the next scene is in the current item, so only the position jumps to
                ' its start point.
                Controller.currentPosition = dblPositionX(i)
                blFullscreenset = False
            End If
        Catch ex As Exception
            MsgBox("Error advancing to next scene. The exception is: " & ex.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Polling replaces end-of-scene events: each tick compares the position with the scene's end
    ''' point dblPositionY(i).
    ''' </summary>
    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        'check whether we need to advance to next clip
        If Controller.currentPosition > dblPositionY(i) Then
            'yes, advance to next clip
            If i >= intScenes - 1 Then
                ' Past the end of the last scene, playback stops; with looping checked, PlayScenes
                ' restarts from the first scene.
                Timer.Enabled = False
                Controller.stop()
                cmdNextscene.Enabled = False
                If ckbLoop.Checked Then PlayScenes()
            ElseIf blNextitem(i) = True Then
                'in this case, clip continues without any pause
                Controller.next()
            Else
                'advance to next multiclip item in playlist file
                i += 1
                ' This mirrors NextScene: i moves to the next scene and the position jumps to its
                ' start within the same item.
                Controller.currentPosition = dblPositionX(i)
                If i = intScenes - 1 Then cmdNextscene.Enabled = False
                blFullscreenset = False
            End If
        Else
            'stop the timer and disable forward button once the player has stopped
            If Player.playState = WMPPlayState.wmppsStopped Then
                ' Once the player reports stopped, polling ends and the forward button is
                ' disabled.
                Timer.Enabled = False
                cmdNextscene.Enabled = False
            End If
            'handle slow motion if needed
            If blSlow(i) = True Then
                If Controller.currentPosition < dblSlowY(i) Then
                    If Controller.currentPosition >= dblSlowX(i) Then
                        Settings.rate = dblSlowspeed(i) / 100
                    End If
                Else
                    'no need for slow down anymore
                    Settings.rate = 1
                End If
            End If
        End If
        'if current position is more than 0.3 seconds into the scene then go to fullscreen
        If ((Controller.currentPosition - dblPositionX(i)) > 0.3) And (Not blFullscreenset) Then
            SetFullscreen(ckbFullscreen.Checked)
        End If
    End Sub

    Private Sub LoadPlaylist(strFilepath As String, blReset As Boolean)
        'load playlist file
        Dim intOldfiles
        intOldfiles = intFiles
        Try
            ' Controller and Settings are bound to the player only once; later calls reuse them.
            If Not blController Then
                'define controls and settings of player
                Controller = Player.Ctlcontrols
                Settings = Player.settings
                blController = True
            End If
            ' Builds a playlist from the file path; plScenes stays the form's handle to it for
            ' WriteLabels.
            plScenes = Player.newPlaylist("SceneMax Playlist", strFilepath)
            'now load playlist into player, if settings allow for it and turn off autostart
            If Player.settings.autoStart = True Then Player.settings.autoStart = False
            Player.currentPlaylist = plScenes
            intFiles = plScenes.count
            ' A reset rebuilds the nine lists, one entry per item: start 0, end at the item's
            ' duration, continuation on, no slow motion, speed 100 percent, and caption and
            ' playlist index taken from the item.
            If blReset Then
                dblPositionX.Clear()
                dblPositionY.Clear()
                blNextitem.Clear()
                blSlow.Clear()
                dblSlowX.Clear()
                dblSlowY.Clear()
                dblSlowspeed.Clear()
                strCaption.Clear()
                intPlitem.Clear()
                For i = 0 To intFiles - 1
                    dblPositionX.Add(0.0)
                    dblPositionY.Add(plScenes.Item(i).duration)
                    'if the duration is 0 we need to add some more time
                    If dblPositionY(i) = 0.0 Then dblPositionY(i) = 10
                    blNextitem.Add(True)
                    blSlow.Add(False)
                    dblSlowX.Add(0.0)
                    dblSlowY.Add(0.0)
                    dblSlowspeed.Add(100.0)
                    strCaption.Add(plScenes.Item(i).name)
                    intPlitem.Add(i)
                Next
                intScenes = intFiles
                txtTitle.Text = plScenes.name
                txtDesc.Text = "My Scenes"
            Else
                ' Without reset, existing scene settings are kept and only items past the old
                ' count are appended. The new entries take the same defaults as a reset.
                For i = intOldfiles To intFiles - 1
                    dblPositionX.Add(0.0)
                    dblPositionY.Add(plScenes.Item(i).duration)
                    ' The list index can differ from the item index i once scenes outnumber files,
                    ' so the last added entry is addressed by Count - 1.
                    If dblPositionY(dblPositionY.Count - 1) = 0.0 Then dblPositionY(dblPositionY.Count - 1) = 10
                    blNextitem.Add(True)
                    blSlow.Add(False)
                    dblSlowX.Add(0.0)
                    dblSlowY.Add(0.0)
                    dblSlowspeed.Add(100.0)
                    strCaption.Add(plScenes.Item(i).name)
                    intPlitem.Add(i)
                Next
                ' The scene count comes from the lists, not the file count, since one item can
                ' hold several scenes.
                intScenes = blNextitem.Count
            End If
        Catch ex As Exception
            MsgBox("Error loading playlist file. The exception is: " & ex.Message, vbCritical)
        End Try
        ' Both buttons are enabled even when loading raised an error.
        cmdUpdate.Enabled = True
        cmdPlay.Enabled = True
    End Sub

    ''' <summary>
    ''' Each playlist file fills one label column: its name in row 0 and its formatted duration in
    ''' row 1. AddLabels must have made at least intFiles columns first.
    ''' </summary>
    Private Sub WriteLabels()
        'write playlist items to labels and textboxes
        For i = 0 To intFiles - 1
            lblClipinfo(0, i).Text = plScenes.Item(i).name
            lblClipinfo(1, i).Text = plScenes.Item(i).durationString
        Next
    End Sub

    Private Sub WriteBoxes()
        'now write values to textboxes
        Dim blAddRemove As Boolean = False
        Dim intControlindex As Integer
        Try
            ' Mono's DomainUpDown keeps its selected index through Items.Clear, and a later
            ' selection then reads an item that is gone: the selections are cleared first.
            dmRemove.SelectedIndex = -1
            dmAdd.SelectedIndex = -1
            dmRemove.Items.Clear()
            dmAdd.Items.Clear()
            ' A counter of its own: the form's i holds the scene being played.
            For i As Integer = 0 To intScenes - 1
                ' Times show with one decimal place and the speed with none, as a whole
                ' percentage.
                TxtPoints(0, i).Text = FormatNumber(dblPositionX(i), 1)
                TxtPoints(1, i).Text = FormatNumber(dblPositionY(i), 1)
                TxtPoints(2, i).Text = FormatNumber(dblSlowX(i), 1)
                ' The C and D boxes are found by name on TabPage10 and enabled only for
                ' slow-motion scenes; this method never disables them.
                intControlindex = TabPage10.Controls.IndexOfKey("txtBox" & i & "C")
                If blSlow(i) = True Then TabPage10.Controls.Item(intControlindex).Enabled = True
                TxtPoints(3, i).Text = FormatNumber(dblSlowY(i), 1)
                intControlindex = TabPage10.Controls.IndexOfKey("txtBox" & i & "D")
                If blSlow(i) = True Then TabPage10.Controls.Item(intControlindex).Enabled = True
                TxtPoints(4, i).Text = FormatNumber(dblSlowspeed(i), 0)
                TxtPoints(5, i).Text = strCaption(i)
                'show corresponding playlist number in playlist in a label
                intControlindex = TabPage9.Controls.IndexOfKey("lblFile" & i)
                ' The label shows the playlist item number 1-based, so item index 0 displays as 1.
                TabPage9.Controls.Item(intControlindex).Text = intPlitem(i) + 1
                ' Removal choices come from scenes whose blNextitem is false, together with the
                ' next scene when that one has blNextitem set. With {False, True, True} the list
                ' is 1 and 2.
                If Not blNextitem(i) Then
                    'add this to remove dropdown
                    dmRemove.Items.Add(CStr(i + 1))
                    If i < intScenes - 1 Then
                        If blNextitem(i + 1) = True Then
                            dmRemove.Items.Add(CStr(i + 2))
                        End If
                    End If
                    blAddRemove = True
                End If
                dmAdd.Enabled = True
                cmdAdd.Enabled = True
                ' The add list holds every scene number plus one more after the loop, one per
                ' insert position; with 3 scenes it is 1 to 4.
                dmAdd.Items.Add(CStr(i + 1))
                dmAdd.SelectedIndex = 0
            Next
            dmAdd.Items.Add(CStr(intScenes + 1))
            ' Remove is offered only when at least one removal choice was listed; otherwise its
            ' controls are disabled with nothing selected.
            If blAddRemove Then
                dmRemove.SelectedIndex = 0
                dmRemove.Enabled = True
                cmdRemove.Enabled = True
            Else
                dmRemove.SelectedIndex = -1
                dmRemove.Enabled = False
                cmdRemove.Enabled = False
            End If
        Catch ex As Exception
            MsgBox("Error writing values to text boxes. The exception is: " & ex.Message, vbCritical)
        End Try
    End Sub

End Class
