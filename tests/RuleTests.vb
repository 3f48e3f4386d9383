''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
Public Class RuleTests

    ''' <summary>
    ''' The overlap message is shared by every Add case that has to move the new scene's points.
    ''' </summary>
    Private Const Overlap = "The new Scene overlaps an existing scene. It is reset according to its position in the sequence."

    <Fact>
    Public Sub AddKeepsScenesApartAndWithinTheVideo()
        Using form = Loaded()
            ' Scene 1 becomes 8 to 10 s of a, and b's 0 to 30 s scene follows it.
            Box(form, 0, "A").Text = "8"
            Box(form, 0, "B").Text = "10"
            form.cmdUpdate.PerformClick()
            Assert.Equal({"The Start Time must be a number. Please try again."}, Add(form, "x", "20", 2))
            Assert.Equal({"The End Time must be a number. Please try again."}, Add(form, "12", "y", 2))
            ' After a scene, points before its end move past it.
            Assert.Equal({Overlap}, Add(form, "5", "9", 2))
            ' An end past the video goes back to the video's end.
            Assert.Equal({"One of the Scene points is outside the duration of the video file. It is reset to within the video duration."},
                         Add(form, "20", "40", 3))
            ' Before the first scene, the points go 10 and 5 before its start, floored at 0.
            Assert.Equal({Overlap}, Add(form, "9", "12", 1))
            ' A start moved past the scene before takes an end that lies short of it along.
            Assert.Equal({Overlap}, Add(form, "1", "4", 2))
            ' After 0 to 3, the scene 1 to 4 becomes 5 to 9: its start goes to 3 + 2 and its end
            ' to 5 + 4. This gives the six rows checked here.
            Assert.Equal({"0.0", "5.0", "8.0", "12.0", "20.0", "0.0"}, Rows(form, "A"))
            Assert.Equal({"3.0", "9.0", "10.0", "16.0", "30.0", "30.0"}, Rows(form, "B"))
        End Using
    End Sub

    <Fact>
    Public Sub AddGivesAnEmptyListItsFirstSceneAndTakesBackOneThatFails()
        Dim zsm = Path.Combine(NewFolder(), "none.zsm")
        Using form = Loaded()
            ' The save creates a matching .wpl. The .zsm is then emptied, so the load below gives
            ' no scenes but still has the videos.
            Answer(Sub() Press(form.cmdSave), form.SaveFileDialog, {zsm})
            File.WriteAllText(zsm, "")
            Assert.Empty(Answer(Sub() Press(form.cmdLoad), form.OpenFileDialog, {zsm}))
            ' With no scenes, the new scene is stored as given, as the only row.
            Assert.Empty(Add(form, "2", "5", 1))
            Assert.Equal({"2.0"}, Rows(form, "A"))
            Assert.Equal({"5.0"}, Rows(form, "B"))
        End Using
        ' Scenes opened without their playlist have no video to check a new scene against.
        File.WriteAllLines(zsm, {"1,2,False,False,0,0,100,one", "5,6,True,False,0,0,100,two"})
        ' Without the .wpl, the load below reports the missing playlist. Answer's result is
        ' ignored here because the test only needs the form state.
        File.Delete(Path.ChangeExtension(zsm, ".wpl"))
        Using form = NewForm()
            Answer(Sub() Press(form.cmdLoad), form.OpenFileDialog, {zsm})
            ' With no video to check against, the add fails with a single message, and the rows
            ' stay as they were loaded.
            Assert.StartsWith("Error adding a new scene.", Add(form, "3", "4", 2).Single())
            Assert.Equal({"1.0", "5.0"}, Rows(form, "A"))
            Assert.Equal({"one", "two"}, Rows(form, "F"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateRejectsTextAndClampsEachPoint()
        ' The 4-second videos make the clamps easy to trace.
        Using form = Loaded(4)
            Box(form, 0, "A").Text = "x"
            ' Update stops at text that is not a number and stores nothing.
            Assert.Equal({"Some of the scene points are not numbers. Please try again."}, Answer(AddressOf form.cmdUpdate.PerformClick))
            Box(form, 0, "A").Text = "6"
            Box(form, 0, "C").Text = "9"
            Box(form, 0, "D").Text = "9"
            ' A start of 6 goes to 4 - 5, which is floored at 0, and the slow start 9 is treated
            ' the same way. The slow end 9 goes to the video's end, 4. Only the slow end raises a
            ' message.
            Assert.Equal({"The slow motion end point for Scene #1 is beyond the duration of video a" & vbCrLf & "It is reset to the end of the video."},
                         Answer(AddressOf form.cmdUpdate.PerformClick))
            ' A start goes 5 before the video's end, floored at 0; an end goes to the video's end.
            Assert.Equal({"0.0", "0.0"}, Rows(form, "A"))
            Assert.Equal({"0.0", "0.0"}, Rows(form, "C"))
            ' Row 1 was not touched, so its slow points stay at 0.
            Assert.Equal({"4.0", "0.0"}, Rows(form, "D"))
        End Using
    End Sub

    <Fact>
    Public Sub LeavingASpeedBoxSwitchesItsOwnSceneFromTheEleventhOn()
        Dim folder = NewFolder()
        Using form = NewForm()
            ' Eleven 3-second videos give eleven rows, so row index 10 is the eleventh.
            Import(form, Enumerable.Range(0, 11).Select(Function(k) Avi(folder, "v" & k, 3)).ToArray())
            Box(form, 10, "E").Text = "50"
            Leave(Box(form, 10, "E"))
            Assert.True(Box(form, 10, "C").Enabled)
            Assert.True(Box(form, 10, "D").Enabled)
            ' Switching row 10 leaves the other rows' slow-motion boxes as they were.
            Assert.False(Box(form, 1, "C").Enabled)
            ' A box left empty keeps the slow-motion boxes as they are.
            Box(form, 10, "E").Text = ""
            Leave(Box(form, 10, "E"))
            Assert.True(Box(form, 10, "C").Enabled)
            Box(form, 10, "E").Text = "100"
            Leave(Box(form, 10, "E"))
            ' A speed of 100 disables the slow-motion boxes again.
            Assert.False(Box(form, 10, "C").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TimerEndsScenesJumpsSlowsDownAndLoops()
        Using form = ThreeScenes()
            ' Scene 2, 12 to 20 s of a, is made slow between 14 and 16 s at speed 25.
            Box(form, 1, "C").Text = "14"
            Box(form, 1, "D").Text = "16"
            Box(form, 1, "E").Text = "25"
            form.cmdUpdate.PerformClick()
            Dim controls = form.Player.Ctlcontrols
            Dim tick = Sub(at As Double)
                           controls.currentPosition = at
                           ' Calling Timer_Tick directly runs one step at a position set by hand,
                           ' without waiting for real playback.
                           Run(form, "Timer_Tick", form.Timer, EventArgs.Empty)
                       End Sub
            ' The scene index starts at the first scene, so each tick below is measured against
            ' the scene currently playing.
            SetField(form, "i", 0)
            ' A scene that does not go on to the next item jumps to the next scene's start.
            tick(10.5)
            Assert.Equal(12.0, controls.currentPosition)
            ' Between the slow points the rate is the scene's speed, after them 1 again.
            tick(15)
            ' A speed of 25 gives a player rate of 0.25.
            Assert.Equal(0.25, form.Player.settings.rate)
            tick(17)
            Assert.Equal(1.0, form.Player.settings.rate)
            ' A flagged scene moves on to the next item, at its scene's start.
            tick(20.5)
            Assert.Equal("b", controls.currentItem.name)
            Assert.Equal(0.0, controls.currentPosition)
            ' After the last scene, Loop starts again at the first.
            form.ckbLoop.Checked = True
            ' At 30.5 s, b's single scene has ended. With Loop on, playback returns to a, keeps
            ' playing, and the timer stays on.
            tick(30.5)
            Assert.Equal("a", controls.currentItem.name)
            Assert.Equal(WMPLib.WMPPlayState.wmppsPlaying, form.Player.playState)
            Assert.True(form.Timer.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub IncludeWhileScenesPlayLeavesThePlayingSceneAlone()
        Using form = Loaded()
            ' Record mode is turned on first, so the Includes below land while the scenes are also
            ' playing.
            Press(form.cmdPlayrec)
            form.cmdPlay.PerformClick()
            ' The first pair of points sets scene 1, the second adds a scene after it.
            Assert.Empty(Answer(Sub()
                                    For k = 1 To 4
                                        Press(form.cmdInclude)
                                    Next
                                End Sub))
            Dim controls = form.Player.Ctlcontrols
            ' A position is forced and one tick is run, instead of waiting for a to reach 10.5 s.
            controls.currentPosition = 10.5
            Run(form, "Timer_Tick", form.Timer, EventArgs.Empty)
            ' Scene 1 has ended, and the added scene plays next in the same video.
            Assert.Equal("a", controls.currentItem.name)
        End Using
    End Sub

    <Fact>
    Public Sub RecordingGoesOnPastAVideoThatNoSceneMovesOnFrom()
        Dim zsm = Path.Combine(NewFolder(), "held.zsm")
        ' The 1-second videos keep the wait short.
        Using form = Loaded(1)
            Answer(Sub() Press(form.cmdSave), form.SaveFileDialog, {zsm})
            ' Neither scene moves on to the next video.
            File.WriteAllLines(zsm, {"0,1,False,False,0,0,100,one", "0,1,False,False,0,0,100,two"})
            Assert.Empty(Answer(Sub() Press(form.cmdLoad), form.OpenFileDialog, {zsm}))
            Press(form.cmdPlayrec)
            ' Recording still moves the player on to b, even though no scene moves on there.
            Assert.True(Pump(Function() form.Player.Ctlcontrols.currentItem.name = "b", 3))
            ' Video b has no scene left to record.
            Assert.False(form.cmdInclude.Enabled)
            ' The player stops by itself after b.
            Assert.True(Pump(Function() form.Player.playState = WMPLib.WMPPlayState.wmppsStopped, 3))
        End Using
    End Sub

    <Fact>
    Public Sub OpenSkipsAMalformedLineAndReportsAMissingPlaylist()
        Dim zsm = Path.Combine(NewFolder(), "odd.zsm")
        ' The second line's quoted field, followed by text, makes it unreadable. The lines around
        ' it are still loaded.
        File.WriteAllLines(zsm, {"1,2,False,False,0,0,100,one", "3,""4""x,True,False,0,0,100,two", "5,6,True,False,0,0,100,three"})
        Using form = NewForm()
            Dim shown = Answer(Sub() Press(form.cmdLoad), form.OpenFileDialog, {zsm})
            ' Exactly two messages appear: the missing .wpl first, then the skipped line.
            Assert.Equal(2, shown.Count)
            Assert.StartsWith("The Playlist corresponding to SceneMax file " & zsm & " is not present.", shown(0))
            Assert.EndsWith("is not valid and will be skipped.", shown(1))
            Assert.Equal({"1.0", "5.0"}, Rows(form, "A"))
            Assert.Equal({"one", "three"}, Rows(form, "F"))
            ' Videos loaded next are listed from the first row on.
            Dim video = Avi(Path.GetDirectoryName(zsm), "v", 9)
            ' No playlist was loaded, so the form holds no files. Import therefore starts a new
            ' list, and v lands in row 0.
            Import(form, video)
            Assert.Equal("v", form.TabPage8.Controls("lblFileinfo0A").Text)
            ' A playlist without the title block still gives its scenes, and the missing title is reported.
            File.WriteAllText(Path.ChangeExtension(zsm, ".wpl"), "<smil><body><seq><media src=""" & video & """/></seq></body></smil>")
            shown = Answer(Sub() Press(form.cmdLoad), form.OpenFileDialog, {zsm})
            ' The error is the last message shown. The scenes are still restored from the .zsm.
            Assert.StartsWith("Error loading playlist file.", shown.Last())
            Assert.Equal({"1.0", "5.0"}, Rows(form, "A"))
        End Using
    End Sub

    <Fact>
    Public Sub ScenesFilesUseAPointInEveryCulture()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' German formatting writes 2.5 as "2,5". This is a comma, the same character that
        ' separates fields in the file.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim zsm = Path.Combine(NewFolder(), "comma.zsm")
            Using form = Loaded()
                Box(form, 0, "A").Text = "2,5"
                Answer(Sub() Press(form.cmdSave), form.SaveFileDialog, {zsm})
            End Using
            ' The file always holds a point, whatever the culture.
            Assert.Equal("2.5,30,True,False,0,0,100,a", File.ReadAllLines(zsm)(0))
            Using form = NewForm()
                Answer(Sub() Press(form.cmdLoad), form.OpenFileDialog, {zsm})
                ' On load, the box shows the value in the current culture again.
                Assert.Equal({"2,5", "0,0"}, Rows(form, "A"))
            End Using
        Finally
            ' The culture is restored in Finally so that later tests parse numbers as before.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub ScenesFilesNeedTheirExtensionAndRecentKeepsFive()
        Dim folder = NewFolder()
        Dim other = Path.Combine(folder, "x.txt")
        Using form = Loaded()
            ' Save and Load reject a name without .zsm, each with its own wording.
            Assert.Equal({"The filename you entered does not have .zsm extention. Please try again."},
                         Answer(Sub() Press(form.cmdSave), form.SaveFileDialog, {other}))
            File.WriteAllText(other, "")
            Assert.Equal({"The filename you selected does not have .zsm extension. Please try again"},
                         Answer(Sub() Press(form.cmdLoad), form.OpenFileDialog, {other}))
            Dim saved = Enumerable.Range(1, 6).Select(Function(k) Path.Combine(folder, k & ".zsm")).ToArray()
            For Each zsm In saved
                ' Six Save As calls are made against a list that keeps five entries.
                Answer(AddressOf form.menuSaveAs.PerformClick, form.SaveFileDialog, {zsm})
            Next
            ' The oldest file drops off. The list file and the menu both keep the remaining five
            ' in the order they were saved.
            Assert.Equal(saved.Skip(1), RecentList())
            Assert.Equal(saved.Skip(1), form.menuRecent.DropDownItems.Cast(Of ToolStripItem).Select(Function(item) item.Text))
        End Using
    End Sub

    <Fact>
    Public Sub SaveAfterOpeningARecentFileWritesThatFile()
        Dim folder = NewFolder()
        Dim first = Path.Combine(folder, "first.zsm"), second = Path.Combine(folder, "second.zsm")
        Using form = Loaded()
            Answer(Sub() Press(form.cmdSave), form.SaveFileDialog, {first})
            ' Save As cancelled writes nothing.
            form.txtTitle.Text = "Cancelled"
            ' Nothing makes the dialog press Cancel. No message appears, and nothing is written.
            Assert.Empty(Answer(AddressOf form.menuSaveAs.PerformClick, form.SaveFileDialog, {Nothing}))
            Assert.DoesNotContain("Cancelled", File.ReadAllText(Path.ChangeExtension(first, ".wpl")))
            Answer(AddressOf form.menuSaveAs.PerformClick, form.SaveFileDialog, {second})
            Dim entry = form.menuRecent.DropDownItems.Cast(Of ToolStripItem).Single(Function(item) item.Text = first)
            ' Opening an entry from Recent makes that file the current one.
            Assert.Empty(Answer(AddressOf entry.PerformClick))
            form.txtTitle.Text = "Changed"
            Assert.Empty(Answer(AddressOf form.menuSave.PerformClick))
            ' Save writes back to the file opened from Recent, not to the one last chosen in Save
            ' As.
            Assert.Contains("<smtitle>Changed</smtitle>", File.ReadAllText(Path.ChangeExtension(first, ".wpl")))
            Assert.DoesNotContain("Changed", File.ReadAllText(Path.ChangeExtension(second, ".wpl")))
        End Using
    End Sub

    <Fact>
    Public Sub LicenceErrorsGetTheirMessages()
        Assert.Equal({"CopyMinder error 546. User pressed 'cancel' when asked for Product Key.",
                      "CopyMinder error 2739. The protected program has been installed too many times. This can be reset on the CopyMinder website",
                      "CopyMinder error 1088. For error description look up error on www.copyminder.com/kb",
                      "The file containing the program license information is not found."},
                     Answer(Sub()
                                ' 546 and 2739 each have their own message. 1088 falls back to the
                                ' generic look-up message.
                                MicrocosmAPI.DisplayCMError(546)
                                MicrocosmAPI.DisplayCMError(2739)
                                MicrocosmAPI.DisplayCMError(1088)
                                ' With no licence file present, an empty number is returned, and
                                ' the message about the missing file is the fourth one captured.
                                Assert.Equal("", MicrocosmAPI.ReadLicenceNum())
                            End Sub))
    End Sub

End Class
