Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''  saves points and other data to Sm file as well as playlist
    Private Sub SaveSMFile(ByVal blNewfile As Boolean)
        Dim strPlaylist As String       ' name of the playlist
        Dim strPlr As String            ' path of location of playliat files - used for saving playlist file
        strPlr = ""
        Dim blPointreset As Boolean             ' used to see if scene points was reset because outside length of video
        Dim blPointchanged As Boolean = False   ' true if any scene point was reset

        '' check here that we have blCMCheck = True otherwise we quit !
        If Not blCMCheck Then
            End
        End If

        ''  check if all Scene points are numeric
        For i = 0 To intScenes - 1
            Dim blNotnumeric As Object = False
            If Not IsNumeric(TxtPoints(0, i).Text) Then         ' check point 1
                blNotnumeric = True
            End If
            If Not IsNumeric(TxtPoints(1, i).Text) Then         ' check point 2
                blNotnumeric = True
            End If
            If Not IsNumeric(TxtPoints(2, i).Text) Then         ' check point 3
                blNotnumeric = True
            End If
            If Not IsNumeric(TxtPoints(3, i).Text) Then         ' check point 4
                blNotnumeric = True
            End If
            If Not IsNumeric(TxtPoints(4, i).Text) Then         ' check point 5
                blNotnumeric = True
            End If
            If blNotnumeric Then
                MsgBox("Some scene points are not numbers. Please try again.")
                Exit Sub
            End If
        Next i

        ''  Scene points are all valid number

        Try
            ' Without imported videos nothing is written and no message is shown.
            If intFiles > 0 Then                ' only save data if we have videos imported

                If Timer.Enabled = True Then
                    Timer.Enabled = False
                End If
                If Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                    Controller.stop()
                End If

                ' The playlist entries are built before the dialog. Each item becomes one line, its
                ' path escaped as XML, e.g. <media src="C:\v\a.mp4"/> followed by CR LF.
                For i = 0 To plScenes.count - 1
                    strPlr = strPlr + "<media src=" + Chr(34) + Security.SecurityElement.Escape(plScenes(i).sourceURL) + Chr(34) + "/>" + vbCrLf
                Next i

                If blNewfile = True Then
                    SaveFileDialog.Filter = "SceneMax files (*.zsm)|*.zsm"
                    SaveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + "\Music\Playlists"
                    ' A path must be longer than just ".zsm" to be offered as the default name.
                    If Len(strScenesPath) > 4 Then
                        SaveFileDialog.FileName = strScenesPath
                    Else
                        SaveFileDialog.FileName = "MyScenes.zsm"
                    End If

                    ' If the dialog is cancelled, nothing is written.
                    If SaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        strScenesPath = SaveFileDialog.FileName
                    Else
                        Exit Sub
                    End If
                End If
                ' With blNewfile False no dialog is shown, so a path that has never been set fails
                ' this check and only the message appears.
                If Strings.Right(strScenesPath, 4) = ".zsm" Then     '' strScenesPath has valid ending, so we can open file
                    Dim strSngle As String                  ' each line is saved into this variable
                    ' The playlist sits beside the scene file with the same name, e.g.
                    ' C:\x\MyScenes.zsm gives C:\x\MyScenes.wpl.
                    strPlaylist = Strings.Left(strScenesPath, Len(strScenesPath) - 4) + ".wpl"
                    ' False overwrites any existing file rather than appending. Using closes it even
                    ' when a line fails.
                    Using file As New System.IO.StreamWriter(strScenesPath, False)
                        ''  write each scened into file on separate line as
                        ''  <X>,<y>,<next playlist item>,<slow motion flag>,<slow motion X>,<Slow motion  y>,
                        ''  <Slow motion speed in %>,<caption> 
                        For i = 0 To intScenes - 1
                            dblPositionX(i) = Convert.ToDouble(TxtPoints(0, i).Text)             ' get start of scene
                            ' Start points pass 5.0 and end points pass 0.0 to CheckDuration. Only
                            ' end-point resets get a message; start-point resets are just flagged so
                            ' that the boxes are redrawn.
                            blPointreset = CheckDuration(dblPositionX(i), intPlitem(i), 5.0)
                            If blPointreset Then                                    '  if we reset the point, flag this
                                blPointchanged = True
                            End If
                            dblPositionY(i) = Convert.ToDouble(TxtPoints(1, i).Text)             ' get end of scene
                            blPointreset = CheckDuration(dblPositionY(i), intPlitem(i), 0.0)
                            If blPointreset Then                                    '  if we reset the point, flag this
                                MsgBox("The end point for Scene #" + CStr(i + 1) + " is beyond the duration of video " + plScenes(intPlitem(i)).name + vbCrLf + _
                                       "It is reset to the end of the video.", MsgBoxStyle.Information)
                                blPointchanged = True
                            End If
                            dblSlowX(i) = Convert.ToDouble(TxtPoints(2, i).Text)      ' get slow motionstart of scene
                            blPointreset = CheckDuration(dblSlowX(i), intPlitem(i), 5.0)
                            If blPointreset Then                          '  if we reset the point, flag this
                                blPointchanged = True
                            End If
                            dblSlowY(i) = Convert.ToDouble(TxtPoints(3, i).Text)      ' get slow motion end of scene
                            blPointreset = CheckDuration(dblSlowY(i), intPlitem(i), 0.0)
                            If blPointreset Then                          '  if we reset the point, flag this
                                MsgBox("The slow motion end point for Scene #" + CStr(i + 1) + " is beyond the duration of video " + plScenes(intPlitem(i)).name + vbCrLf + _
                                       "It is reset to the end of the video.", MsgBoxStyle.Information)
                                blPointchanged = True
                            End If
                            dblSlowspeed(i) = Convert.ToDouble(TxtPoints(4, i).Text)            ' get speed for slow motion
                            ' A negative speed is made positive and written back to its box, e.g. -50
                            ' becomes 50.
                            If dblSlowspeed(i) < 0 Then
                                dblSlowspeed(i) = dblSlowspeed(i) * -1
                                TxtPoints(4, i).Text = Convert.ToString(dblSlowspeed(i))
                            End If
                            ' Any speed other than exactly 100 marks the scene as slow motion, e.g. 50
                            ' gives True and 100 gives False.
                            blSlow(i) = dblSlowspeed(i) <> 100.0                      '  set slow motion flag
                            strCaption(i) = TxtPoints(5, i).Text                    '  get caption for scene
                            ' One scene per line, e.g. 12.5,20,False,True,14,18,50,Goal. The numbers take a
                            ' decimal point in every culture, the booleans are written as True or False,
                            ' and the caption comes last.
                            strSngle = Convert.ToString(dblPositionX(i), Globalization.CultureInfo.InvariantCulture) + "," + Convert.ToString(dblPositionY(i), Globalization.CultureInfo.InvariantCulture) + "," + _
                                       blNextitem(i).ToString + ","
                            strSngle = strSngle + blSlow(i).ToString + "," + Convert.ToString(dblSlowX(i), Globalization.CultureInfo.InvariantCulture) + "," + Convert.ToString(dblSlowY(i), Globalization.CultureInfo.InvariantCulture) + ","
                            strSngle = strSngle + Convert.ToString(dblSlowspeed(i), Globalization.CultureInfo.InvariantCulture) + "," + strCaption(i)
                            file.WriteLine(strSngle)
                        Next i
                    End Using
                    ' The recent-file entry and the playlist are written only after the scene file
                    ' has been closed without an exception.
                    SaveRecentFile(strScenesPath)
                    SavePlaylist(strPlaylist, strPlr, txtTitle.Text, txtDesc.Text)

                Else        ' file does not have .zsm extention
                    MsgBox("The filename you entered does not have .zsm extention. Please try again.", MsgBoxStyle.Information)
                End If
            End If
            ' WriteBoxes puts clamped values back into the text boxes so that they match what was
            ' saved.
            If blPointchanged Then               '  if we reset the point, flag this
                WriteBoxes()
            End If

        Catch ex As Exception
            MsgBox("Error saving SceneMax file. The exception is: " + ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmdPlay_Click(sender As Object, e As EventArgs) Handles cmdPlay.Click
        '' check here that we have blCMCheck = True otherwise we quit !
        If Not blCMCheck Then
            End
        End If
        If blController Then
            PlayScenes()
        End If
    End Sub

    Private Sub cmdImportvideos_Click(sender As Object, e As EventArgs) Handles cmdImportvideos.Click
        blCMCheck = False
        ImportVideos()
    End Sub

    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click
        blCMCheck = False
        ImportPlaylist()
    End Sub

    ''   Save scenes in file mode
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        If menuSave.Enabled = False Then
            menuSave.Enabled = True     '' allow for normal saving of existing file
        End If
        ' Save always asks for a file name. It also enables menuSave so that later saves can reuse
        ' strScenesPath without the dialog.
        SaveSMFile(True)    ' if we select save -- we consider it a new file

    End Sub

    ''  Open existing scene file for editing
    Private Sub cmdLoad_Click(sender As Object, e As EventArgs) Handles cmdLoad.Click
        ' menuSave is enabled even if the dialog is cancelled or the extension is rejected.
        menuSave.Enabled = True     '' allow for normal saving of existing file
        ''  set up OpenFileDialog to deal with .SM files
        OpenFileDialog.Filter = "SceneMax files (*.zsm)|*.zsm"
        OpenFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + "\Music\Playlists"
        If Len(strScenesPath) > 4 Then
            OpenFileDialog.FileName = strScenesPath
        Else
            OpenFileDialog.FileName = "MyScenes"
        End If

        If OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            strScenesPath = OpenFileDialog.FileName
            If Strings.Right(strScenesPath, 4) = ".zsm" Then     '' strScenesPath has valid ending, so we can open file
                OpenSMFile(strScenesPath)
            Else    ' alert to wrong ending on file name
                MsgBox("The filename you selected does not have .zsm extension. Please try again", MsgBoxStyle.Information)
            End If
        End If


    End Sub
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Dim intAddbefore As Integer     ' before which point to add new scene
        Dim dblAddpoint(4) As Double    ' array to hold new scene points

        If Timer.Enabled = True Then
            Timer.Enabled = False
        End If
        If Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then       ' stop the video if it is playing
            Controller.stop()
        End If


        '' check if all new coordinates are numbers
        If Not IsNumeric(txtXpoint.Text) Then
            MsgBox("The Start Time must be a number. Please try again.")
            Exit Sub
        ElseIf Not IsNumeric(txtYpoint.Text) Then    '  check if end coordinate is a number
            MsgBox("The End Time must be a number. Please try again.")
            Exit Sub
        End If

        ' The layout of the new scene array is 0 start, 1 end, 2 next-item flag, 3 slow flag, 4
        ' speed. These points are not checked against the video length here.
        dblAddpoint(0) = Convert.ToDouble(txtXpoint.Text)       ' set new scene points
        dblAddpoint(1) = Convert.ToDouble(txtYpoint.Text)
        dblAddpoint(2) = 0                          ' initial stting for next playlist item flag
        dblAddpoint(3) = 0                          ' initial setting for slow motion flag
        dblAddpoint(4) = 100                        ' Slow motion speed flag set to 100% == normal
        ' dmAdd shows 1-based scene numbers, so 3 inserts before index 2.
        intAddbefore = Convert.ToInt32(dmAdd.Text) - 1         ' set which scene to insert new point before
        AddScene(dblAddpoint, intAddbefore)
        WriteBoxes()
    End Sub
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        Dim blNotnumeric As Object
        Dim blPointreset As Boolean             ' used to see if scene points was reset because outside length of video
        Dim blPointchanged As Boolean = False   ' true if any scene point was reset

        '' check here that we have blCMCheck = True otherwise we quit !
        If Not blCMCheck Then
            End
        End If
        If Timer.Enabled = True Then
            Timer.Enabled = False
        End If
        If Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            Controller.stop()
        End If
        Try
            For i = 0 To intScenes - 1

                ' Validation here is per row inside the store loop, so rows before a failing row
                ' keep the values they have just been given.
                blNotnumeric = False
                If Not IsNumeric(TxtPoints(0, i).Text) Then         ' check point 1
                    blNotnumeric = True
                End If
                If Not IsNumeric(TxtPoints(1, i).Text) Then         ' check point 2
                    blNotnumeric = True
                End If
                If Not IsNumeric(TxtPoints(2, i).Text) Then         ' check point 3
                    blNotnumeric = True
                End If
                If Not IsNumeric(TxtPoints(3, i).Text) Then         ' check point 4
                    blNotnumeric = True
                End If
                If Not IsNumeric(TxtPoints(4, i).Text) Then         ' check point 5
                    blNotnumeric = True
                End If
                If blNotnumeric Then
                    MsgBox("Some of the scene points are not numbers. Please try again.")
                    Exit Sub
                End If
                '  OK, all points re numeric


                dblPositionX(i) = Convert.ToDouble(TxtPoints(0, i).Text)             ' get start of scene
                blPointreset = CheckDuration(dblPositionX(i), intPlitem(i), 5.0)
                If blPointreset Then                                    '  if we reset the point, flag this
                    blPointchanged = True
                End If
                dblPositionY(i) = Convert.ToDouble(TxtPoints(1, i).Text)             ' get end of scene
                blPointreset = CheckDuration(dblPositionY(i), intPlitem(i), 0.0)
                If blPointreset Then                                    '  if we reset the point, flag this
                    MsgBox("The end point for Scene #" + CStr(i + 1) + " is beyond the duration of video " + plScenes(intPlitem(i)).name + vbCrLf + _
                           "It is reset to the end of the video.", MsgBoxStyle.Information)
                    blPointchanged = True
                End If
                dblSlowX(i) = Convert.ToDouble(TxtPoints(2, i).Text)      ' get slow motionstart of scene
                blPointreset = CheckDuration(dblSlowX(i), intPlitem(i), 5.0)
                If blPointreset Then                          '  if we reset the point, flag this
                    blPointchanged = True
                End If
                dblSlowY(i) = Convert.ToDouble(TxtPoints(3, i).Text)      ' get slow motion end of scene
                blPointreset = CheckDuration(dblSlowY(i), intPlitem(i), 0.0)
                If blPointreset Then                          '  if we reset the point, flag this
                    MsgBox("The slow motion end point for Scene #" + CStr(i + 1) + " is beyond the duration of video " + plScenes(intPlitem(i)).name + vbCrLf + _
                           "It is reset to the end of the video.", MsgBoxStyle.Information)
                    blPointchanged = True
                End If


                dblSlowspeed(i) = Convert.ToDouble(TxtPoints(4, i).Text)            ' get speed for slow motion
                If dblSlowspeed(i) < 0 Then
                    dblSlowspeed(i) = dblSlowspeed(i) * -1
                    TxtPoints(4, i).Text = Convert.ToString(dblSlowspeed(i))
                End If
                blSlow(i) = dblSlowspeed(i) <> 100.0                      '  set slow motion flag
                strCaption(i) = TxtPoints(5, i).Text                    '  get caption for scene
            Next i

        Catch ex As Exception
            MsgBox("Error updating scenes. The exception is: " + ex.Message, MsgBoxStyle.Critical)
        End Try
        If blPointchanged Then               '  if we reset the point, flag this
            WriteBoxes()
        End If

    End Sub
    Private Sub cmdRemove_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        Dim intRemscene As Integer                              ' which scene to remove
        If Timer.Enabled = True Then
            Timer.Enabled = False
        End If
        If Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            Controller.stop()
        End If

        ' dmRemove is 1-based. With nothing selected, CInt(Nothing) is 0, so -1 is passed on.
        intRemscene = CInt(dmRemove.SelectedItem) - 1         ' get index of item to remove
        RemoveScene(intRemscene)
        WriteBoxes()
    End Sub
    Private Sub ckbFullscreen_CheckedChanged(sender As Object, e As EventArgs) Handles ckbFullscreen.CheckedChanged
        SetFullscreen(ckbFullscreen.Checked)
    End Sub

    Private Sub cmdPlayrec_Click(sender As Object, e As EventArgs) Handles cmdPlayrec.Click
        '' check here that we have blCMCheck = True otherwise we quit !
        If Not blCMCheck Then
            End
        End If

        ' The flag is set even when no controller is available.
        blRecording = True                                  ' set flag to record scene starts
        If blController Then        ' only if the media player control is available
            If Timer.Enabled = True Then
                Timer.Enabled = False
            End If
            If Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                Controller.stop()
            End If
            ' Recording always starts from the first playlist item.
            Controller.currentItem = Player.currentPlaylist(0)     ' set start of playback from beggining
            If blFullscreenset = True Then
                blFullscreenset = False
            End If
            cmdInclude.Enabled = True                       ' allow first scene point to be set
            ' The first Include pair edits existing scene 1, which is why the 1-based counter
            ' starts at 1.
            blRecordaddscene = False                        ' flag that we are working on an existing scene
            ' Next is offered only when there is another video to move to.
            If plScenes.count > 1 Then
                cmdNext.Enabled = True
            End If
            Controller.play()
            intCurrentscene = 1                             ' initialize the current scene counter
        End If
    End Sub
    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        If blController Then        ' only if the media player control is available
            ' This must be set before Controller.next(), because PlayStateChange fires during the
            ' switch and reads it.
            blRecorderNext = True
            ' Cleared so that the position is set again for the new item.
            blFullscreenset = False
            Controller.next()

            If Me.Player.playState = WMPLib.WMPPlayState.wmppsStopped Then
                Controller.play()
            End If
        End If
    End Sub

    Private Sub cmdInclude_Click(sender As Object, e As EventArgs) Handles cmdInclude.Click
        '  sets start and end of current scene
        '   when the button is pressed it will get the
        ' counter value, subtract 1 (as that is the next scene)
        '  if this the start of the new scene, the start
        ' and end points of the NEXT scene will be
        ' set to the current point to be followed by
        '  start and end of following scene

        If Me.Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then      ' wait until playing
            If blRecordstart Then                   '  now we set the start point of scene
                If blRecordaddscene Then            ' set point for new scene
                    dblScene(0) = Controller.currentPosition    ' set starting point of new scene
                Else
                    ' intCurrentscene is 1-based, so scene n is stored at index n - 1.
                    dblPositionX(intCurrentscene - 1) = Controller.currentPosition ' set starting point of existing scene
                End If
                blRecordstart = False
                cmdInclude.Text = "Stop"                        ' now set button as a stop button
                cmdInclude.BackColor = Drawing.Color.Red

                Exit Sub
            End If
            ' cmdInclude_Click toggles between start and end on each click. After an existing
            ' scene's end is set, the next start/end pair becomes an added scene. If the current
            ' scene is flagged for the next playlist item, that pair is inserted after it.
            ' Otherwise it overwrites the following scene's start and end. Either way the counter
            ' moves on by one.
            If blRecordaddscene Then                            ' second point of added scene
                dblScene(1) = Controller.currentPosition
                If blNextitem(intCurrentscene - 1) Then
                    AddScene(dblScene, intCurrentscene)         ' add scene
                    intCurrentscene += 1                        ' adjust scene counter for addition of new scene
                Else                                         ' if the start of scene after add is not on next playlist item
                    dblPositionX(intCurrentscene) = dblScene(0)
                    dblPositionY(intCurrentscene) = dblScene(1)
                    intCurrentscene += 1
                End If

            Else                                                ' end of existing scene
                dblPositionY(intCurrentscene - 1) = Controller.currentPosition ' set end point of existing scene
                blRecordaddscene = True     '  flag that next point will be for new scene

            End If
            blRecordstart = True
            cmdInclude.Text = "Include"                         ' now set button back to start point
            cmdInclude.BackColor = Drawing.Color.LimeGreen      ' change color back to normal
            WriteBoxes()
        End If

    End Sub

    Private Sub Player_CurrentItemChange(sender As Object, e As AxWMPLib._WMPOCXEvents_CurrentItemChangeEvent) Handles Player.CurrentItemChange
        If Not blRecording Then                         ' only if we are not recording scenes
            ' i is the same form-level field that SaveSMFile and cmdUpdate_Click use as their loop
            ' counter; here it holds the index of the scene being played. With intScenes = 3 and i
            ' = 0, the next item change moves i to 1, the one after that to 2 and disables
            ' cmdNextscene, and later changes are ignored.
            If i < (intScenes - 1) Then                     '  if there are more scenes to play
                i += 1                                      '  then move on to play next scene
                If i = intScenes - 1 Then                   '  if this is last scene disable next scene button
                    cmdNextscene.Enabled = False            '  to prevent error/confustion
                End If
                ' Each new playlist item starts playback at the start point of its scene.
                Controller.currentPosition = dblPositionX(i)
                blFullscreenset = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' CheckedChanged fires when a button is unchecked as well, so ChangeResolution also runs for
    ''' the button being cleared.
    ''' </summary>
    Private Sub radRes1_CheckedChanged(sender As Object, e As EventArgs) Handles radRes1.CheckedChanged
        ChangeResolution(0)
    End Sub

    Private Sub radRes2_CheckedChanged(sender As Object, e As EventArgs) Handles radRes2.CheckedChanged
        ChangeResolution(1)
    End Sub

    Private Sub radRes3_CheckedChanged(sender As Object, e As EventArgs) Handles radRes3.CheckedChanged
        ChangeResolution(2)
    End Sub

    Private Sub radRes4_CheckedChanged(sender As Object, e As EventArgs) Handles radRes4.CheckedChanged

        ChangeResolution(3)
    End Sub

    Private Sub cmdNextscene_Click(sender As Object, e As EventArgs) Handles cmdNextscene.Click
        NextScene()

    End Sub

    Private Sub chkMenu_CheckedChanged(sender As Object, e As EventArgs) Handles chkMenu.CheckedChanged
        If chkMenu.Checked Then
            Me.AutoSize = True
        Else
            Me.AutoSize = False
            ' For example, a 640 x 360 player gives a 662 x 460 form.
            Me.Width = Player.Size.Width + 22     '  allow for buffers on sides of player
            Me.Height = Player.Size.Height + 100  '  allow for top and bottom  0f player
        End If
    End Sub


    Private Sub menuAbout_Click(sender As Object, e As EventArgs) Handles menuAbout.Click
        AboutBox1.ShowDialog()
    End Sub

    Private Sub menuExit_Click(sender As Object, e As EventArgs) Handles menuExit.Click
        Me.Close()

    End Sub

    '  help 
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        ' The help file is expected in the folder the program starts from.
        Help.ShowHelp(Me, Application.StartupPath + "\SceneMax.chm", HelpNavigator.TableOfContents)

    End Sub
    ''  save Scenes file as
    Private Sub menuSaveAs_Click(sender As Object, e As EventArgs) Handles menuSaveAs.Click
        If menuSave.Enabled = False Then
            menuSave.Enabled = True     '' allow for normal saving of existing file
        End If
        SaveSMFile(True)    ' if we select save -- we consider it a new file
    End Sub
    Private Sub Player_PlayStateChange(sender As Object, e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles Player.PlayStateChange

        ' PlayStateChange fires for every state change. Only a media end, or the flag
        ' cmdNext_Click sets just before calling next(), starts the move to the next recorded
        ' scene. The flag is always cleared below.
        If Me.Player.playState = WMPLib.WMPPlayState.wmppsMediaEnded Or blRecorderNext Then
            ' hits here when the current media ends or after the cmdNext button is pressed
            If blRecording Then                         ' we set up for next scene if recording
                ' blNextitem.Count is the number of scenes. On the next-to-last scene the Next
                ' button is turned off, and once the counter reaches the last scene recording ends
                ' and Include is disabled.
                If intCurrentscene = blNextitem.Count - 1 Then      ' if we are at the end 
                    cmdNext.Enabled = False                         '   then we disable next button
                ElseIf intCurrentscene = blNextitem.Count Then
                    blRecording = False         '  flag that we are no longer recording
                    cmdInclude.Enabled = False  ' so we disable the Include button
                End If
                If intCurrentscene > 0 And intCurrentscene <= blNextitem.Count Then
                    Do Until intCurrentscene = blNextitem.Count OrElse blNextitem(intCurrentscene - 1) = True
                        ' do not add point if not on next playlist item
                        intCurrentscene += 1
                    Loop
                    intCurrentscene += 1    '  go to next scene not to be skipped
                    ' Past the last scene there is nothing left to record.
                    If intCurrentscene > blNextitem.Count Then cmdInclude.Enabled = False
                    blRecordaddscene = False
                    blRecordstart = True
                    cmdInclude.Text = "Include"                         ' now set button back to start point
                    cmdInclude.BackColor = Drawing.Color.LimeGreen      ' change color back to normal
                End If

            End If
            blRecorderNext = False

        End If

    End Sub

    Private Sub menuVideos_Click(sender As Object, e As EventArgs) Handles menuVideos.Click
        blCMCheck = False
        ImportVideos()
    End Sub

    Private Sub menuOpen_Click(sender As Object, e As EventArgs) Handles menuOpen.Click
        menuSave.Enabled = True     '' allow for normal saving of existing file
        '' set up OpenFileDialog to deal with .SM files
        OpenFileDialog.Filter = "SceneMax files (*.zsm)|*.zsm"
        OpenFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) + "\Music\Playlists"
        If Len(strScenesPath) > 4 Then
            OpenFileDialog.FileName = strScenesPath
        Else
            OpenFileDialog.FileName = "MyScenes"
        End If

        If OpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            strScenesPath = OpenFileDialog.FileName
            If Strings.Right(strScenesPath, 4) = ".zsm" Then     '' strScenesPath has valid ending, so we can open file
                OpenSMFile(strScenesPath)
            Else    ' alert to wrong ending on file name
                MsgBox("The filename you selected does not have .zsm extension. Please try again", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    Private Sub menuSave_Click(sender As Object, e As EventArgs) Handles menuSave.Click
        ' No dialog is shown; the scene file is written to strScenesPath as it stands.
        SaveSMFile(False)   '  not a new file
    End Sub

    Private Sub menuPlaylist_Click(sender As Object, e As EventArgs) Handles menuPlaylist.Click
        blCMCheck = False
        ImportPlaylist()
    End Sub

End Class
