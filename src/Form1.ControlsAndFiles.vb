Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' ----------------------------------------------------------------------
    ' Subroutines for populating and writing the interface
    ' ----------------------------------------------------------------------

    ' Generate the labels in the clip list
    Private Sub CreateLabels(Lines As Integer)
        ' With Lines = 0 the row dimension is empty, so SetControls sees a length of 0 and counts
        ' no existing rows.
        ReDim lblClipinfo(1, Lines - 1)
        Dim lblClipinfoA As Label
        Dim lblClipinfoB As Label

        For i = 0 To Lines - 1
            lblClipinfoA = New Label
            lblClipinfoB = New Label

            ' Column A
            lblClipinfoA.Name = "lblFileinfo" & i & "A"
            ' A control has only one parent, so the TabPage8 add below moves the label off the
            ' form and onto the tab page.
            Me.Controls.Add(lblClipinfoA)
            Me.TabPage8.Controls.Add(lblClipinfoA)
            ' Rows are spaced by intVertspace. For example, with intVertstart 10 and intVertspace
            ' 25, row 3 sits at Y = 85.
            lblClipinfoA.Location = New Point(intLabelAleft, intVertstart + (i * intVertspace))
            lblClipinfoA.Width = intLabelwidth
            lblClipinfoA.Height = 20
            lblClipinfoA.Text = "Label " & i & "A"

            lblClipinfo(0, i) = lblClipinfoA

            ' Column B
            lblClipinfoB.Name = "lblFileinfo" & i & "B"
            Me.Controls.Add(lblClipinfoB)
            Me.TabPage8.Controls.Add(lblClipinfoB)
            ' Column B starts 20 pixels past the end of column A.
            lblClipinfoB.Location = New Point(intLabelAleft + intLabelwidth + 20, intVertstart + (i * intVertspace))
            lblClipinfoB.Width = intLabelwidth
            lblClipinfoB.Height = 20
            lblClipinfoB.Text = "Label " & i & "B"

            lblClipinfo(1, i) = lblClipinfoB

        Next

    End Sub

    ' Generate the text boxes
    Private Sub CreateBoxes(Lines As Integer)
        Dim strName As String
        Dim txtBoxA, txtBoxB, txtBoxC, txtBoxD, txtBoxE, txtBoxF As TextBox
        Dim lblFile As Label
        Dim Pointpos As Point

        Try

            ' Two columns of text boxes for presenting point information and a column of single line boxes for the scene descriptions
            ReDim TxtPoints(5, Lines - 1)

            For i = 0 To Lines - 1
                strName = "txtBox" & i

                txtBoxA = New TextBox
                txtBoxB = New TextBox
                txtBoxC = New TextBox
                txtBoxD = New TextBox
                txtBoxE = New TextBox
                txtBoxF = New TextBox
                lblFile = New Label

                ' Column A
                txtBoxA.Name = strName & "A"
                ' As with the labels, the tab page add that follows leaves the tab page as the
                ' final parent.
                Me.Controls.Add(txtBoxA)
                Me.TabPage9.Controls.Add(txtBoxA)
                Pointpos.X = intBoxAleft
                ' Y is set once per row and shared by every control on that row, across all three
                ' tab pages.
                Pointpos.Y = intVertstart + (i * intVertspace)
                txtBoxA.Location = Pointpos
                txtBoxA.Width = intBoxwidth

                TxtPoints(0, i) = txtBoxA

                ' Column B
                txtBoxB.Name = strName & "B"
                Me.Controls.Add(txtBoxB)
                Me.TabPage9.Controls.Add(txtBoxB)
                ' Each further column steps by width plus gap. With intBoxAleft 10, width 60 and
                ' gap 5, A is at 10, B at 75 and the file label at 140, and C, D and E repeat at
                ' 10, 75 and 140.
                Pointpos.X = Pointpos.X + (intBoxwidth + intBoxgap)
                txtBoxB.Location = Pointpos
                txtBoxB.Width = intBoxwidth

                TxtPoints(1, i) = txtBoxB

                ' File ID label for point controls
                lblFile.Name = "lblFile" & i
                Me.Controls.Add(lblFile)
                Me.TabPage9.Controls.Add(lblFile)
                Pointpos.X = Pointpos.X + (intBoxwidth + intBoxgap)
                lblFile.Location = Pointpos
                lblFile.Width = 20

                ' Column C
                txtBoxC.Name = strName & "C"
                Me.Controls.Add(txtBoxC)
                Me.TabPage10.Controls.Add(txtBoxC)
                Pointpos.X = intBoxAleft
                txtBoxC.Location = Pointpos
                txtBoxC.Width = intBoxwidth
                ' C and D start disabled. Only E gets a Leave handler, which calls EnableBoxes.
                txtBoxC.Enabled = False

                TxtPoints(2, i) = txtBoxC

                ' Column D
                txtBoxD.Name = strName & "D"
                Me.Controls.Add(txtBoxD)
                Me.TabPage10.Controls.Add(txtBoxD)
                Pointpos.X = Pointpos.X + (intBoxwidth + intBoxgap)
                txtBoxD.Location = Pointpos
                txtBoxD.Width = intBoxwidth
                txtBoxD.Enabled = False

                TxtPoints(3, i) = txtBoxD

                ' Column E
                txtBoxE.Name = strName & "E"
                Me.Controls.Add(txtBoxE)
                Me.TabPage10.Controls.Add(txtBoxE)
                Pointpos.X = Pointpos.X + (intBoxwidth + intBoxgap)
                txtBoxE.Location = Pointpos
                txtBoxE.Width = intBoxwidth
                AddHandler txtBoxE.Leave, AddressOf EnableBoxes

                TxtPoints(4, i) = txtBoxE

                ' Column F
                txtBoxF.Name = strName & "F"
                Me.Controls.Add(txtBoxF)
                Me.TabPage11.Controls.Add(txtBoxF)
                Pointpos.X = intBoxAleft
                txtBoxF.Location = Pointpos
                txtBoxF.Width = 250

                TxtPoints(5, i) = txtBoxF

            Next

            ' Resize the scene fields tab control to accomodate the number of scene fields, measured
            ' from the last row as AddBoxes does
            If (Pointpos.Y + intVertspace) > TabPage9.Size.Height Then
                TabControl2.Size = New System.Drawing.Size(300, Pointpos.Y + intVertspace + 20)
                ' cmdUpdate is kept 5 pixels below the bottom of TabControl2, the same gap
                ' ChangeResolution uses.
                Pointpos = cmdUpdate.Location
                Pointpos.Y = (TabControl2.Location.Y + TabControl2.Size.Height + 5)
                cmdUpdate.Location = Pointpos
            End If

            ' Flag that the boxes have been created
            blBoxescreated = True

        Catch ex As Exception
            MsgBox("Error creating text boxes. The exception is: " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub


    ' Set or reset fullscreen
    Private Sub SetFullscreen(blFullscreen As Boolean)

        ' fullScreen is changed only while playing. The flag below is set either way.
        If Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            If blFullscreen Then
                Player.fullScreen = True
            Else
                Player.fullScreen = False
            End If
        End If

        blFullscreenset = True
    End Sub

    ' Configure the controls on the form to account for the number of scenes
    ' Create additional labels for the list of files
    ' Create additional preset boxes for the scene points
    Private Sub SetControls()

        Dim intOldsceneslines, intOldfileslines As Integer
        Dim intLinestohandle As Integer

        ' The flag starts False, so the first call builds the controls from scratch.
        If blBoxescreated Then

            ' Get the lines on the current form
            If lblClipinfo.Length / 2 >= 1 Then
                intOldfileslines = lblClipinfo.GetUpperBound(1) + 1
            Else
                intOldfileslines = 0
            End If

            intLinestohandle = intFiles - intOldfileslines

            ' Look for additional labels to show the files in the list add them if required
            If intLinestohandle > 0 Then
                ' The absolute row difference is passed, with True when the list grew and False
                ' when it shrank.
                AddLabels(intLinestohandle, True)
            ElseIf intLinestohandle < 0 Then
                AddLabels(intLinestohandle * -1, False)
            End If

            ' Get the lines on the current form
            If TxtPoints.Length / 6 >= 1 Then
                intOldsceneslines = TxtPoints.GetUpperBound(1) + 1
            Else
                intOldsceneslines = 0
            End If

            intLinestohandle = intScenes - intOldsceneslines

            ' Look for additional boxes to populate the scenes point data
            If intLinestohandle > 0 Then
                AddBoxes(intLinestohandle, True)
            ElseIf intLinestohandle < 0 Then
                AddBoxes(intLinestohandle * -1, False)
            End If


        Else
            CreateLabels(intFiles)
            CreateBoxes(intScenes)
        End If

        ' Write labels into preset file section
        WriteLabels()

        ' Write default values into preset boxes
        WriteBoxes()

    End Sub


    ' Save the Windows Media Player playlist file
    Private Sub SavePlaylist(filepath As String, s2 As String, title As String, desc As String)
        ' s2 holds the media elements and is inserted between <seq> and </seq>. The title and
        ' description are escaped as XML text, as the callers escape the media paths.
        title = Security.SecurityElement.Escape(title)
        desc = Security.SecurityElement.Escape(desc)
        Dim s1 As String = "<?wpl version=" & Chr(34) & "1.0" & Chr(34) & "?>" & vbCrLf & "<smil>" & vbCrLf _
            & "<head>" & vbCrLf
        s1 = s1 & "<meta name=" & Chr(34) & "Generator" & Chr(34) & " content=" & Chr(34) & "Microsoft Windows Media Player -- 12.0.7601.24499" & Chr(34) & "/>" & vbCrLf
        s1 = s1 & "<meta name=" & Chr(34) & "ItemCount" & Chr(34) & " content=" & Chr(34) & "0" & Chr(34) & "/>" & vbCrLf
        s1 = s1 & "<meta name=" & Chr(34) & "IsFavorite" & Chr(34) & "/>" & vbCrLf
        s1 = s1 & "<meta name=" & Chr(34) & "ContentPartnerListID" & Chr(34) & "/>" & vbCrLf
        s1 = s1 & "<meta name=" & Chr(34) & "ContentPartnerNameType" & Chr(34) & "/>" & vbCrLf
        s1 = s1 & "<meta name=" & Chr(34) & "ContentPartnerName" & Chr(34) & "/>" & vbCrLf
        s1 = s1 & "<meta name=" & Chr(34) & "Subtitle" & Chr(34) & "/>" & vbCrLf
        s1 = s1 & "<author/>" & vbCrLf
        s1 = s1 & "<title>" & title & "</title>" & vbCrLf
        s1 = s1 & "</head>" & vbCrLf & "<body>" & vbCrLf & "<seq>" & vbCrLf
        Dim s3 As String = "</seq>" & vbCrLf & "</body>" & vbCrLf
        ' The smax block carries the title and description that OpenSMFile reads back from
        ' smax/smtitle and smax/smdesc.
        s3 = s3 & "<smax>" & vbCrLf
        s3 = s3 & "<smtitle>" & title & "</smtitle>" & vbCrLf
        s3 = s3 & "<smdesc>" & desc & "</smdesc>" & vbCrLf
        s3 = s3 & "</smax>" & vbCrLf & "</smil>"
        s1 = s1 & s2 & s3

        ' Use a Streamwriter to create the XML file
        Try
            ' False overwrites any existing file.
            Dim sw As New StreamWriter(filepath, False)
            sw.Write(s1)
            sw.Close()
        Catch ex As Exception
            ' Errors are reported here and not rethrown, so the caller goes on to load whatever
            ' file is at the path.
            MsgBox("Error saving playlist file. The exception is: " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ' ----------------------------------------------------------------------
    ' Subroutine calls from form onto loaded packages
    ' ----------------------------------------------------------------------
    ' Change the resolution of the application
    Private Sub ChangeResolution(intBox As Object)
        Dim NewSize As New System.Drawing.Size
        Dim NewLocation As New System.Drawing.Point
        Dim intOffset As Integer = 20

        ' Set dimensions
        Select Case intBox

            Case 0 ' 424 x 240
                ' Each height is the commented video height plus 40.
                NewSize.Width = 427
                NewSize.Height = 280
                ' The button row sits at X = width / 2 - 90 and Y = height + 30. For example, 640
                ' x 400 gives (230, 430).
                NewLocation.X = 124
                NewLocation.Y = 310

            Case 1 ' 640 x 360
                NewSize.Width = 640
                NewSize.Height = 400
                NewLocation.X = 230
                NewLocation.Y = 430

            Case 2 ' 960 x 540
                NewSize.Width = 960
                NewSize.Height = 580
                NewLocation.X = 390
                NewLocation.Y = 610

            Case 3 ' 1280 x 720
                NewSize.Width = 1280
                NewSize.Height = 760
                NewLocation.X = 550
                NewLocation.Y = 790

        End Select

        ' Resize controls as needed
        Player.Size = NewSize

        cmdPlay.Location = NewLocation

        ' The next-scene button is 105 pixels right of Play, and the menu checkbox is another 65
        ' further right.
        NewLocation.X = NewLocation.X + 105

        cmdNextscene.Location = NewLocation

        NewLocation.X = NewLocation.X + 65

        chkMenu.Location = NewLocation

        ' Set the labels and tab controls according to the new video dimensions
        NewLocation.X = NewSize.Width + intOffset
        NewLocation.Y = 5
        lblTab1.Location = NewLocation
        NewLocation.Y = 26
        TabControl1.Location = NewLocation
        NewLocation.Y = 220
        lblTab2.Location = NewLocation
        NewLocation.Y = 240
        TabControl2.Location = NewLocation

        NewLocation.Y = NewLocation.Y + (TabControl2.Size.Height + 5)
        cmdUpdate.Location = NewLocation

    End Sub

    ' Import a playlist
    Private Sub ImportPlaylist()
        Dim strPlaylist As String
        Dim ErrCode As Integer

        ' Interrupt the player & timer
        If Timer.Enabled Then
            Timer.Enabled = False
        End If

        If Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            Controller.stop()
        End If

        ' Get expiry date
        ErrCode = MicrocosmAPI.CM_GetExpiryDate(False)

        If ErrCode <> 0 Then
            MicrocosmAPI.DisplayCMError(ErrCode)
            End
        End If

        Try
            OpenFileDialog.Multiselect = False
            OpenFileDialog.Filter = "Playlist files (*.wpl)|*.wpl"
            OpenFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & _
                "\Music\Playlists"

            If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strPlaylist = OpenFileDialog.FileName

                ' Load the playlist
                LoadPlaylist(strPlaylist, True)

                ' Set the state of the controls on the form according to the playlist loaded
                SetControls()
            End If

        Catch ex As Exception
            MsgBox("Error loading playlist file. The exception is: " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ' Import files from individual files - doesn't readily produce points, but can import all the media from a playlist to come up with a scenes file
    Private Sub ImportVideos()
        Dim Playlist As String = ""
        ' This is a fixed working playlist, overwritten on every import.
        Dim strPlaylist As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & _
            "\SceneMax\SceneMax.wpl"
        Dim ErrCode As Integer

        ' Interrupt the player & timer
        If Timer.Enabled Then
            Timer.Enabled = False
        End If

        If Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            Controller.stop()
        End If

        ' Get expiry date
        ErrCode = MicrocosmAPI.CM_GetExpiryDate(False)

        If ErrCode <> 0 Then
            MicrocosmAPI.DisplayCMError(ErrCode)
            End
        End If


        Try
            OpenFileDialog.Multiselect = True
            OpenFileDialog.Filter = "Video files (*.mp4,*.mov,*.avi)|*.mp4;*.mov;*.avi|Windows Media (*.wmv)|*.wmv|" & _
                "MPEG Video (*.mpg, *.mpeg)|*.mpg;*.mpeg|Photos (*.jpg, *.png, *.gif)|*.jpg; *.png; *.gif"
            OpenFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & _
                "\Videos"
            OpenFileDialog.FileName = "MyVideos"

            If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Keep the existing Playlist and then add the media from the folder
                If intFiles > 0 Then
                    For i = 0 To (intFiles - 1)
                        Playlist = Playlist & "<media src=" & Chr(34) & _
                            Security.SecurityElement.Escape(plScenes.Item(i).sourceURL) & Chr(34) & "/>" & vbCrLf
                    Next
                End If

                ' Add the new files 
                For i = 0 To OpenFileDialog.FileNames.Length - 1
                    Playlist = Playlist & "<media src=" & Chr(34) & _
                        Security.SecurityElement.Escape(OpenFileDialog.FileNames(i)) & Chr(34) & "/>" & vbCrLf
                Next

                ' Save the updated playlist
                SavePlaylist(strPlaylist, Playlist, "SceneMax Playlist", "Imported video files")

                ' Load the playlist
                If intFiles > 0 Then
                    LoadPlaylist(strPlaylist, False)
                Else
                    LoadPlaylist(strPlaylist, True)
                End If

                ' Set the state of the controls on the form according to the playlist loaded
                SetControls()
            End If

        Catch ex As Exception
            MsgBox("Error importing video files. The exception is: " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ' Open a SceneMax Scenes file and parse its contents.
    Private Sub OpenSMFile(strScenes As String)
        Dim strPlaylist As String
        Dim strXMLdoc As XElement

        ' Interrupt the player & timer
        If Timer.Enabled Then
            Timer.Enabled = False
        End If

        If Player.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            Controller.stop()
        End If

        ' Form playlist path based on scenes path name
        strPlaylist = Strings.Left(strScenes, Len(strScenes) - 4) + ".wpl"

        ' Check that the corresponding playlist file exists
        If FileIO.FileSystem.FileExists(strPlaylist) Then
            LoadPlaylist(strPlaylist, True)
        Else
            ' The scene rows are still read even when the playlist is absent.
            MsgBox("The Playlist corresponding to SceneMax file " & strScenes & " is not present. It was created upon saving the file." & vbCrLf & _
                    "It must be present in the same folder with the name " & strPlaylist & ". In order to load the file this playlist must be recovered." _
                    , MsgBoxStyle.Information)
        End If

        ' Read in the scenes contained
        Try

            ' Go through the file once to calculate the number of lines and ready the controls for population
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser _
              (strScenes)

                MyReader.TextFieldType =
                  Microsoft.VisualBasic.FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")
                ' The first pass only counts rows so that intScenes is known before the lists are
                ' refilled.
                intScenes = 0

                Do While Not MyReader.EndOfData
                    ' A malformed line is not counted here; the second pass skips it with its message.
                    Try
                        MyReader.ReadFields()
                        intScenes += 1
                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    End Try
                Loop

            End Using

            ' Clear all the relevant fields in the form before reloading
            dblPositionX.Clear()
            dblPositionY.Clear()
            blNextitem.Clear()
            blSlow.Clear()
            dblSlowX.Clear()
            dblSlowY.Clear()
            dblSlowspeed.Clear()
            strCaption.Clear()
            intPlitem.Clear()

            ' Go through the file a second time to insert the options into the form
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser _
              (strScenes)

                MyReader.TextFieldType =
                  Microsoft.VisualBasic.FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")
                ' Current Playlist item
                Dim intPlscn As Integer = 0

                i = 0
                Do While Not MyReader.EndOfData

                    j = 0

                    Try
                        Dim currentRow As String()

                        'Loop through all fields in the current line
                        currentRow = MyReader.ReadFields()
                        Dim currentField As String

                        For Each currentField In currentRow

                            ' Field order is X, Y, next-item flag, slow flag, slow X, slow Y, slow
                            ' speed, caption, the numbers with a decimal point in every culture. A
                            ' row with fewer than eight fields leaves later lists shorter and
                            ' misaligns every following scene. Fields past the eighth are ignored.
                            Select Case j

                                Case 0
                                    dblPositionX.Add(Convert.ToDouble(currentField, Globalization.CultureInfo.InvariantCulture))

                                Case 1
                                    dblPositionY.Add(Convert.ToDouble(currentField, Globalization.CultureInfo.InvariantCulture))

                                Case 2
                                    ' Any value other than "True" counts as False.
                                    If currentField = "True" Then
                                        blNextitem.Add(True)
                                        ' The flagged row keeps the current item and later rows
                                        ' get the next one. For example, flags False, True, False
                                        ' give items 0, 0, 1.
                                        intPlitem.Add(intPlscn)
                                        intPlscn += 1
                                    Else
                                        blNextitem.Add(False)
                                        intPlitem.Add(intPlscn)
                                    End If

                                Case 3
                                    If currentField = "True" Then
                                        blSlow.Add(True)
                                    Else
                                        blSlow.Add(False)
                                    End If

                                Case 4
                                    dblSlowX.Add(Convert.ToDouble(currentField, Globalization.CultureInfo.InvariantCulture))

                                Case 5
                                    dblSlowY.Add(Convert.ToDouble(currentField, Globalization.CultureInfo.InvariantCulture))

                                Case 6
                                    dblSlowspeed.Add(Convert.ToDouble(currentField, Globalization.CultureInfo.InvariantCulture))

                                Case 7
                                    strCaption.Add(currentField)

                            End Select

                            j += 1

                        Next

                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        ' Only malformed lines are skipped. Reading continues with the next line.
                        MsgBox("Line " & ex.Message &
                            "is not valid and will be skipped.", MsgBoxStyle.Information)
                    End Try

                    i += 1
                Loop
            End Using

        Catch ex As Exception
            MsgBox("Error loading SceneMax file. The exception is: " & ex.Message, MsgBoxStyle.Critical)
        End Try

        ' Set the state of the controls on the form according to the playlist loaded
        SetControls()

        ' Extract title and description from the playlist file and assign to the form
        If FileIO.FileSystem.FileExists(strPlaylist) Then
            Try
                strXMLdoc = XElement.Load(strPlaylist)

                ' The playlist must contain smax/smtitle and smax/smdesc as written by SavePlaylist.
                ' If either is missing, Element returns Nothing and the error message is shown.
                txtTitle.Text = strXMLdoc.Element("smax").Element("smtitle").Value
                txtDesc.Text = strXMLdoc.Element("smax").Element("smdesc").Value
            Catch ex As Exception
                MsgBox("Error loading playlist file. The exception is: " & ex.Message, MsgBoxStyle.Critical)
            End Try
        End If

    End Sub

End Class
