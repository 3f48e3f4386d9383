''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
Public Class RuleTests

    Private Const Overlap = "The new Scene overlaps an existing scene. It is reset according to its position in the sequence."

    <Fact>
    Public Sub AddKeepsScenesApartAndWithinTheVideo()
        Using form = Loaded()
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
            Assert.Equal({"0.0", "8.0", "12.0", "20.0", "0.0"}, Rows(form, "A"))
            Assert.Equal({"3.0", "10.0", "16.0", "30.0", "30.0"}, Rows(form, "B"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateRejectsTextAndClampsEachPoint()
        Using form = Loaded(4)
            Box(form, 0, "A").Text = "x"
            Assert.Equal({"Some of the scene points are not numbers. Please try again."}, Answer(AddressOf form.cmdUpdate.PerformClick))
            Box(form, 0, "A").Text = "6"
            Box(form, 0, "C").Text = "9"
            Box(form, 0, "D").Text = "9"
            Assert.Equal({"The slow motion end point for Scene #1 is beyond the duration of video a" & vbCrLf & "It is reset to the end of the video."},
                         Answer(AddressOf form.cmdUpdate.PerformClick))
            ' A start goes 5 before the video's end, floored at 0; an end goes to the video's end.
            Assert.Equal({"0.0", "0.0"}, Rows(form, "A"))
            Assert.Equal({"0.0", "0.0"}, Rows(form, "C"))
            Assert.Equal({"4.0", "0.0"}, Rows(form, "D"))
        End Using
    End Sub

    <Fact>
    Public Sub LeavingASpeedBoxSwitchesItsOwnSceneFromTheEleventhOn()
        Dim folder = NewFolder()
        Using form = NewForm()
            Import(form, Enumerable.Range(0, 11).Select(Function(k) Avi(folder, "v" & k, 3)).ToArray())
            Box(form, 10, "E").Text = "50"
            Leave(Box(form, 10, "E"))
            Assert.True(Box(form, 10, "C").Enabled)
            Assert.True(Box(form, 10, "D").Enabled)
            Assert.False(Box(form, 1, "C").Enabled)
            Box(form, 10, "E").Text = "100"
            Leave(Box(form, 10, "E"))
            Assert.False(Box(form, 10, "C").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TimerEndsScenesJumpsSlowsDownAndLoops()
        Using form = ThreeScenes()
            Box(form, 1, "C").Text = "14"
            Box(form, 1, "D").Text = "16"
            Box(form, 1, "E").Text = "25"
            form.cmdUpdate.PerformClick()
            Dim controls = form.Player.Ctlcontrols
            Dim tick = Sub(at As Double)
                           controls.currentPosition = at
                           Run(form, "Timer_Tick", form.Timer, EventArgs.Empty)
                       End Sub
            SetField(form, "i", 0)
            ' A scene that does not go on to the next item jumps to the next scene's start.
            tick(10.5)
            Assert.Equal(12.0, controls.currentPosition)
            ' Between the slow points the rate is the scene's speed, after them 1 again.
            tick(15)
            Assert.Equal(0.25, form.Player.settings.rate)
            tick(17)
            Assert.Equal(1.0, form.Player.settings.rate)
            ' A flagged scene moves on to the next item, at its scene's start.
            tick(20.5)
            Assert.Equal("b", controls.currentItem.name)
            Assert.Equal(0.0, controls.currentPosition)
            ' After the last scene, Loop starts again at the first.
            form.ckbLoop.Checked = True
            tick(30.5)
            Assert.Equal("a", controls.currentItem.name)
            Assert.Equal(WMPLib.WMPPlayState.wmppsPlaying, form.Player.playState)
            Assert.True(form.Timer.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub OpenSkipsAMalformedLineAndReportsAMissingPlaylist()
        Dim zsm = Path.Combine(NewFolder(), "odd.zsm")
        File.WriteAllLines(zsm, {"1,2,False,False,0,0,100,one", "3,""4""x,True,False,0,0,100,two", "5,6,True,False,0,0,100,three"})
        Using form = NewForm()
            Dim shown = Answer(Sub() Press(form.cmdLoad), form.OpenFileDialog, {zsm})
            Assert.Equal(2, shown.Count)
            Assert.StartsWith("The Playlist corresponding to SceneMax file " & zsm & " is not present.", shown(0))
            Assert.EndsWith("is not valid and will be skipped.", shown(1))
            Assert.Equal({"1.0", "5.0"}, Rows(form, "A"))
            Assert.Equal({"one", "three"}, Rows(form, "F"))
        End Using
    End Sub

    <Fact>
    Public Sub ScenesFilesNeedTheirExtensionAndRecentKeepsFive()
        Dim folder = NewFolder()
        Dim other = Path.Combine(folder, "x.txt")
        Using form = Loaded()
            Assert.Equal({"The filename you entered does not have .zsm extention. Please try again."},
                         Answer(Sub() Press(form.cmdSave), form.SaveFileDialog, {other}))
            File.WriteAllText(other, "")
            Assert.Equal({"The filename you selected does not have .zsm extension. Please try again"},
                         Answer(Sub() Press(form.cmdLoad), form.OpenFileDialog, {other}))
            Dim saved = Enumerable.Range(1, 6).Select(Function(k) Path.Combine(folder, k & ".zsm")).ToArray()
            For Each zsm In saved
                Answer(AddressOf form.menuSaveAs.PerformClick, form.SaveFileDialog, {zsm})
            Next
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
            Answer(AddressOf form.menuSaveAs.PerformClick, form.SaveFileDialog, {second})
            Dim entry = form.menuRecent.DropDownItems.Cast(Of ToolStripItem).Single(Function(item) item.Text = first)
            Assert.Empty(Answer(AddressOf entry.PerformClick))
            form.txtTitle.Text = "Changed"
            Assert.Empty(Answer(AddressOf form.menuSave.PerformClick))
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
                                MicrocosmAPI.DisplayCMError(546)
                                MicrocosmAPI.DisplayCMError(2739)
                                MicrocosmAPI.DisplayCMError(1088)
                                Assert.Equal("", MicrocosmAPI.ReadLicenceNum())
                            End Sub))
    End Sub

End Class
