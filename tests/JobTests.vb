''' <summary>One short test a job of JOBS.md, through Form1 as the program joins it.</summary>
Public Class JobTests

    ''' <summary>
    ''' With no protection on the test process, the check returns 88. The test then passes that same
    ''' code to DisplayCMError, and Answer reads the text of the message box it raises and closes
    ''' it.
    ''' </summary>
    <Fact>
    Public Sub StartIsRefusedByTheLicenceCheck()
        Dim code = MicrocosmAPI.CM_CheckProtection(0)
        Assert.Equal(88, code)
        Assert.Equal({"CopyMinder error 88. This program has not been protected by CopyMinder.exe."},
                     Answer(Sub() MicrocosmAPI.DisplayCMError(code)))
    End Sub

    <Fact>
    Public Sub LoadVideosListsThemAndAppendsMore()
        ' The two videos get distinct lengths, 75 s and 12 s, so each row's length label and end
        ' box can be told apart.
        Dim folder = NewFolder()
        Using form = NewForm()
            Import(form, Avi(folder, "alpha", 75), Avi(folder, "beta", 12))
            ' A file's length is shown as minutes and seconds: 75 s gives 01:15. Its row's end box
            ' gets the length with one decimal, so 12 s gives 12.0. The caption box F takes the
            ' file name without its extension.
            Assert.Equal("alpha", form.TabPage8.Controls("lblFileinfo0A").Text)
            Assert.Equal("01:15", form.TabPage8.Controls("lblFileinfo0B").Text)
            Assert.Equal("00:12", form.TabPage8.Controls("lblFileinfo1B").Text)
            Assert.Equal("12.0", Box(form, 1, "B").Text)
            Assert.Equal("beta", Box(form, 1, "F").Text)

            ' A photo has no duration: loaded after the videos it still plays for 10 seconds.
            Dim photo = Path.Combine(folder, "photo.jpg")
            ' An empty file is enough here, since the assertions only need a row that has no
            ' duration.
            File.WriteAllBytes(photo, {})
            Import(form, photo)
            Assert.Equal("photo", form.TabPage8.Controls("lblFileinfo2A").Text)
            Assert.Equal("0.0", Box(form, 2, "A").Text)
            Assert.Equal("10.0", Box(form, 2, "B").Text)
            Assert.Equal("alpha", Box(form, 0, "F").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ImportPlaylistGivesOneScenePerItem()
        Dim folder = NewFolder()
        ' Six items use absolute paths to v1 to v6, lasting 1 to 6 s. The seventh, v7 of 7 s, sits
        ' in a subfolder and is named relative to the playlist, so row 6 shows whether relative
        ' sources resolve.
        Dim wpl = Path.Combine(folder, "list.wpl")
        ' The last item is given relative to the playlist's folder, as the player writes it.
        Avi(Directory.CreateDirectory(Path.Combine(folder, "media")).FullName, "v7", 7)
        File.WriteAllText(wpl, "<?wpl version=""1.0""?><smil><head><title>Mine</title></head><body><seq>" &
                          String.Concat(Enumerable.Range(1, 6).Select(Function(k) "<media src=""" & Avi(folder, "v" & k, k) & """/>")) &
                          "<media src=""media\v7.avi""/></seq></body></smil>")
        Using form = NewForm()
            ' True is what Import passes for an empty form. SetControls then builds the rows and
            ' labels from what was loaded.
            Run(form, "LoadPlaylist", wpl, True)
            Run(form, "SetControls")
            Assert.Equal("7.0", Box(form, 6, "B").Text)
            Assert.Equal("v7", form.TabPage8.Controls("lblFileinfo6A").Text)
            Assert.Equal("00:07", form.TabPage8.Controls("lblFileinfo6B").Text)
            ' The Add line list holds one more entry than there are scenes, so a scene can be
            ' placed after the last one. Here seven scenes give eight entries.
            Assert.Equal(7, form.dmAdd.Items.Count - 1)
            ' Seven rows overflow the pages: the tab control grows to hold the last one, and
            ' Update moves below it.
            Assert.True(form.TabControl2.Height >= Box(form, 6, "A").Bottom + 25)
            Assert.Equal(form.TabControl2.Bottom + 5, form.cmdUpdate.Top)
        End Using
    End Sub

    <Fact>
    Public Sub PlayPlaysEachSceneFromItsStartToItsEnd()
        Using form = Loaded(2)
            For row = 0 To 1
                Box(form, row, "A").Text = "0.4"
                Box(form, row, "B").Text = "1"
            Next
            form.cmdUpdate.PerformClick()
            form.ckbFullscreen.Checked = True
            Dim starts As New List(Of String)
            Dim controls = form.Player.Ctlcontrols
            ' Each change of item is logged as name@position, so the log shows both which video
            ' came next and where it began.
            AddHandler form.Player.CurrentItemChange, Sub() starts.Add(controls.currentItem.name & "@" & controls.currentPosition)
            Dim clock = Stopwatch.StartNew()
            form.cmdPlay.PerformClick()
            Assert.Equal("a", controls.currentItem.name)
            ' The timer switches off once the last scene ends. Pump keeps the message loop running
            ' so the player and the timer can advance while the test waits.
            Assert.True(Pump(Function() Not form.Timer.Enabled, 5))
            ' The one item change recorded is the move to b, which starts at its scene's 0.4 s
            ' rather than at 0.
            Assert.Equal({"b@0.4"}, starts)
            Assert.InRange(clock.Elapsed.TotalSeconds, 1.1, 2.5)
            Assert.Equal(WMPPlayState.wmppsStopped, form.Player.playState)
            Assert.True(form.Player.fullScreen)
        End Using
    End Sub

    <Fact>
    Public Sub NextSkipsToTheNextScene()
        ' Each scene runs 0 to 5 s, long enough that Next is pressed while the first scene is
        ' still playing.
        Using form = Loaded(5)
            form.cmdPlay.PerformClick()
            Assert.True(form.cmdNextscene.Enabled)
            form.cmdNextscene.PerformClick()
            Assert.Equal("b", form.Player.Ctlcontrols.currentItem.name)
            ' Once b, the last scene, is playing, there is nothing to skip to, so Next is
            ' disabled.
            Assert.False(form.cmdNextscene.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub RecordSetsScenePointsAndAddsFurtherPairs()
        Using form = Loaded(5)
            Dim controls = form.Player.Ctlcontrols
            ' Pump waits until playback passes each mark before Include is pressed. That keeps the
            ' recorded points in order and near the marks.
            Dim include = Sub(at As Double)
                              Assert.True(Pump(Function() controls.currentPosition >= at, 3))
                              Press(form.cmdInclude)
                          End Sub
            Press(form.cmdPlayrec)
            ' In video a, the first pair sets scene 1's start and end, and the second pair adds a
            ' scene after it.
            include(0.2) : include(0.4)
            include(0.6) : include(0.8)
            Press(form.cmdNext)
            Assert.Equal("b", controls.currentItem.name)
            include(0.2) : include(0.4)
            Dim x = CType(Field(form, "dblPositionX"), ArrayList), y = CType(Field(form, "dblPositionY"), ArrayList)
            Assert.Equal(3, x.Count)
            For Each scene In {(0, 0.2, 0.4), (1, 0.6, 0.8), (2, 0.2, 0.4)}
                ' The extra 0.15 s in each range covers the delay between a position being reached
                ' and Include being handled.
                Assert.InRange(CDbl(x(scene.Item1)), scene.Item2, scene.Item2 + 0.15)
                Assert.InRange(CDbl(y(scene.Item1)), scene.Item3, scene.Item3 + 0.15)
            Next
            Assert.Equal("2", form.TabPage9.Controls("lblFile2").Text)
        End Using
    End Sub

    <Fact>
    Public Sub AddInsertsASceneAtTheLine()
        Using form = ThreeScenes()
            Assert.Equal({"0.0", "12.0", "0.0"}, Rows(form, "A"))
            Assert.Equal({"10.0", "20.0", "30.0"}, Rows(form, "B"))
            Assert.Equal({"a", "a", "b"}, Rows(form, "F"))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveTakesOutTheSceneAndHandsBackTheNextFlag()
        Using form = ThreeScenes()
            ' With three scenes, the Remove list offers only two entries, 1 and 2.
            Assert.Equal({"1", "2"}, form.dmRemove.Items.Cast(Of String))
            form.dmRemove.SelectedIndex = 1
            Press(form.cmdRemove)
            Assert.Equal({"0.0", "0.0"}, Rows(form, "A"))
            Assert.Empty(form.Controls.Find("txtBox2A", True))
            ' After removal, the first scene again moves on to video b, so both remaining
            ' next-item flags are True.
            Assert.Equal({True, True}, CType(Field(form, "blNextitem"), ArrayList).Cast(Of Boolean))
        End Using
    End Sub

    <Fact>
    Public Sub EditedScenesAreStoredAndClampedToTheVideo()
        Using form = Loaded()
            ' An end of 45 on a 30-second video exercises the clamp. Update reports it and then
            ' stores 30.
            Box(form, 0, "A").Text = "3"
            Box(form, 0, "B").Text = "45"
            Box(form, 1, "F").Text = "goal"
            Box(form, 1, "E").Text = "50"
            ' Leaving the speed box with 50 enables that row's slow-motion boxes straight away,
            ' before Update is pressed.
            Leave(Box(form, 1, "E"))
            Assert.True(Box(form, 1, "C").Enabled)
            Assert.Equal({"The end point for Scene #1 is beyond the duration of video a" & vbCrLf & "It is reset to the end of the video."},
                         Answer(AddressOf form.cmdUpdate.PerformClick))
            Assert.Equal({"3.0", "0.0"}, Rows(form, "A"))
            Assert.Equal({"30.0", "30.0"}, Rows(form, "B"))
            ' Only the row whose speed is not 100 is stored as slow.
            Assert.Equal({False, True}, CType(Field(form, "blSlow"), ArrayList).Cast(Of Boolean))
            Assert.Equal("goal", CType(Field(form, "strCaption"), ArrayList)(1))
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesTheScenesAndThePlaylistBesideThem()
        Dim zsm = SavedScenes()
        ' Each line holds start, end, the move-on-to-next-video flag, the slow flag, slow start,
        ' slow end, speed and caption. The first line carries the edits made in SavedScenes; the
        ' second is b's untouched default.
        Assert.Equal({"2,9,True,True,3,6,50,goal", "0,30,True,False,0,0,100,b"}, File.ReadAllLines(zsm))
        Dim wpl = XElement.Load(Path.ChangeExtension(zsm, ".wpl"))
        ' The playlist is written beside the scenes file with the same name. Its sources resolve
        ' back to videos a and b, even though their folder name contains & and an apostrophe.
        Assert.Equal({"a", "b"}, wpl.Descendants("media").Select(Function(m) Path.GetFileNameWithoutExtension(m.@src)))
        ' The & in the title has to survive being written as XML and read back.
        Assert.Equal("Tom & Jerry", wpl.<smax>.<smtitle>.Value)
        Assert.Equal("My description", wpl.<smax>.<smdesc>.Value)
        Assert.Equal({zsm}, RecentList())
    End Sub

    <Fact>
    Public Sub LoadScenesRestoresThemWithTheirPlaylist()
        Dim zsm = SavedScenes()
        Using form = NewForm()
            ' Opening the scenes file also loads the .wpl beside it. Answer's empty list shows
            ' that no message was raised while doing so.
            Assert.Empty(Answer(Sub() Press(form.cmdLoad), form.OpenFileDialog, {zsm}))
            Assert.Equal("b", form.TabPage8.Controls("lblFileinfo1A").Text)
            Assert.Equal({"2.0", "0.0"}, Rows(form, "A"))
            Assert.Equal({"3.0", "0.0"}, Rows(form, "C"))
            Assert.Equal({"50", "100"}, Rows(form, "E"))
            Assert.Equal({"goal", "b"}, Rows(form, "F"))
            ' Row 0 was saved as slow, so its slow-motion boxes are enabled again on load.
            Assert.True(Box(form, 0, "C").Enabled)
            Assert.Equal("Tom & Jerry", form.txtTitle.Text)
            Assert.Equal("My description", form.txtDesc.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PlayerSizeMovesTheControlsBesideThePlayer()
        Using form = NewForm()
            ' The smallest player size moves the Play and Next Scene buttons below the player, and
            ' the tab control to its right.
            form.radRes1.Checked = True
            Assert.Equal(New Size(427, 280), form.Player.Size)
            Assert.Equal(New Point(124, 310), form.cmdPlay.Location)
            Assert.Equal(New Point(229, 310), form.cmdNextscene.Location)
            Assert.Equal(New Point(447, 240), form.TabControl2.Location)
            ' With the largest size, the tab control and the Update button move to x = 980, to the
            ' right of the 960-pixel player.
            form.radRes3.Checked = True
            Assert.Equal(New Size(960, 580), form.Player.Size)
            Assert.Equal(New Point(980, 26), form.TabControl1.Location)
            Assert.Equal(New Point(980, 445), form.cmdUpdate.Location)
        End Using
    End Sub

    <Fact>
    Public Sub ShowControlsSizesTheForm()
        Using form = NewForm()
            ' Hiding the controls turns AutoSize off and fixes the form at 662 × 500. Checking the
            ' box again gives sizing back to AutoSize.
            form.chkMenu.Checked = False
            Assert.False(form.AutoSize)
            Assert.Equal(New Size(662, 500), form.Size)
            form.chkMenu.Checked = True
            Assert.True(form.AutoSize)
        End Using
    End Sub

    <Fact>
    Public Sub HelpFileShipsAndTheAboutBoxShowsAndCloses()
        Using form = NewForm()
            ' Mono's Help.ShowHelp does nothing; the help file ships beside the program, and F1
            ' finds it there with its index.
            form.HelpToolStripMenuItem.PerformClick()
            ' F1 help is pointed at the .chm in the startup folder, with a backslash-joined path.
            Assert.Equal(Application.StartupPath & "\SceneMax.chm", form.HelpProvider.HelpNamespace)
            ' The help file is read as raw text. The assertions only check that its contents file,
            ' a topic page and the keyword index are present inside it.
            Dim chm = File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(Form1).Assembly.Location), "SceneMax.chm"))
            Assert.Contains("/SceneMax.hhc", chm)
            Assert.Contains("/Controls-overview.htm", chm)
            Assert.Contains("/$WWKeywordLinks/BTree", chm)
            Dim shown = ""
            ' The About box opens modally, so it reaches Answer's other callback. That callback
            ' reads the labels and closes the box with OK.
            Answer(AddressOf form.menuAbout.PerformClick,
                   other:=Sub(about)
                              Dim dialog = CType(about, AboutBox1)
                              shown = String.Join("|", dialog.Text, dialog.LabelProductName.Text, dialog.LabelVersion.Text)
                              dialog.OKButton.PerformClick()
                          End Sub)
            Assert.Equal("About SceneMax|SceneMax|Version 1.0.0.0", shown)
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesTheForm()
        Dim form = NewForm()
        ' Ctrl+X in a text box is left to the box, to cut its text.
        Run(form.txtTitle, "ProcessCmdKey", Message.Create(form.txtTitle.Handle, &H100, IntPtr.Zero, IntPtr.Zero), Keys.Control Or Keys.X)
        Assert.False(form.IsDisposed)
        form.menuExit.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub LicenceHelpersReadTheirSources()
        Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "HA")
        Directory.CreateDirectory(Path.Combine(folder, "SCENEMAX", "cm"))
        Try
            File.WriteAllText(Path.Combine(folder, "SCENEMAX", "cm", "SCENEMAX.ini"), "[Licence]" & vbCrLf & "Number=SM-2024-000123-ABCDEF" & vbCrLf)
            ' Only what follows the first three characters of the stored number is compared.
            Assert.Equal("2024-000123-ABCDEF", MicrocosmAPI.ReadLicenceNum().Substring(3))
        Finally
            Directory.Delete(folder, True)
        End Try
        ' The text is cut at its first null character, so "ABC" & null & "D" & null gives "ABC".
        Assert.Equal("ABC", MicrocosmAPI.TrimCopyMinderString("ABC" & vbNullChar & "D" & vbNullChar))

        ' A zeroed 150-byte block is filled at fixed offsets with an int 1 at 12, a key at 16 and
        ' a 32-bit value at 54. Its address is then passed as decimal text in PROCESSOR_DELTA for
        ' Init to read.
        Dim block = Marshal.AllocHGlobal(150)
        Try
            Marshal.Copy(New Byte(149) {}, 0, block, 150)
            Marshal.WriteInt32(block, 12, 1)
            Marshal.Copy(Text.Encoding.ASCII.GetBytes("KEY-1"), 0, block + 16, 5)
            Marshal.WriteInt32(block, 54, 1767225600)
            Environment.SetEnvironmentVariable("PROCESSOR_DELTA", block.ToInt64().ToString())
            Dim info As New CMShellInfo()
            Assert.True(info.Init())
            ' The value written at offset 54 comes back as the expiry, and the key comes back
            ' padded with nulls, which TrimEnd removes.
            Assert.Equal(1767225600UI, info.GetExpiryDate())
            Assert.True(info.IsItTrial())
            Assert.Equal("KEY-1", info.GetLicenseKey().TrimEnd(ChrW(0)))
        Finally
            ' The variable is cleared before the block is freed, so nothing is left naming freed
            ' memory.
            Environment.SetEnvironmentVariable("PROCESSOR_DELTA", Nothing)
            Marshal.FreeHGlobal(block)
        End Try
    End Sub

    ''' <summary>Saves two edited scenes of videos a and b through Save Scenes, and gives the .zsm path.</summary>
    Private Function SavedScenes() As String
        ' The scenes file is saved to a different folder from the videos. That makes the
        ' playlist's media sources cross folders.
        Dim zsm = Path.Combine(NewFolder(), "mine.zsm")
        Dim folder = Directory.CreateDirectory(Path.Combine(NewFolder(), "Tom & Jerry's")).FullName
        Using form = NewForm()
            Import(form, Avi(folder, "a", 30), Avi(folder, "b", 30))
            ' Only row 0 is edited. Row 1 keeps b's defaults: 0 to 30 s, speed 100 and caption b.
            For Each entry In {("A", "2"), ("B", "9"), ("C", "3"), ("D", "6"), ("E", "50"), ("F", "goal")}
                Box(form, 0, entry.Item1).Text = entry.Item2
            Next
            form.txtTitle.Text = "Tom & Jerry"
            form.txtDesc.Text = "My description"
            Assert.Empty(Answer(Sub() Press(form.cmdSave), form.SaveFileDialog, {zsm}))
        End Using
        Return zsm
    End Function

End Class
