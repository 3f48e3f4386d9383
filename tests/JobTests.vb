Imports System.IO
Imports SceneMax
Imports WMPLib

''' <summary>One short test a job of JOBS.md, through Form1 as the program joins it.</summary>
Public Class JobTests

    <Fact>
    Public Sub StartIsRefusedByTheLicenceCheck()
        Dim code = MicrocosmAPI.CM_CheckProtection(0)
        Assert.Equal(88, code)
        Assert.Equal({"CopyMinder error 88. This program has not been protected by CopyMinder.exe."},
                     Answer(Sub() MicrocosmAPI.DisplayCMError(code)))
    End Sub

    <Fact>
    Public Sub LoadVideosListsThemAndAppendsMore()
        Dim folder = NewFolder()
        Using form = NewForm()
            Import(form, Avi(folder, "alpha", 75), Avi(folder, "beta", 12))
            Assert.Equal("alpha", form.TabPage8.Controls("lblFileinfo0A").Text)
            Assert.Equal("01:15", form.TabPage8.Controls("lblFileinfo0B").Text)
            Assert.Equal("00:12", form.TabPage8.Controls("lblFileinfo1B").Text)
            Assert.Equal("12.0", Box(form, 1, "B").Text)
            Assert.Equal("beta", Box(form, 1, "F").Text)

            ' A photo has no duration: loaded after the videos it still plays for 10 seconds.
            Dim photo = Path.Combine(folder, "photo.jpg")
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
        Dim wpl = Path.Combine(folder, "list.wpl")
        File.WriteAllText(wpl, "<?wpl version=""1.0""?><smil><head><title>Mine</title></head><body><seq>" &
                          String.Concat(Enumerable.Range(1, 7).Select(Function(k) "<media src=""" & Avi(folder, "v" & k, k) & """/>")) &
                          "</seq></body></smil>")
        Using form = NewForm()
            Run(form, "LoadPlaylist", wpl, True)
            Run(form, "SetControls")
            Assert.Equal("7.0", Box(form, 6, "B").Text)
            Assert.Equal("v7", form.TabPage8.Controls("lblFileinfo6A").Text)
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
            AddHandler form.Player.CurrentItemChange, Sub() starts.Add(controls.currentItem.name & "@" & controls.currentPosition)
            Dim clock = Stopwatch.StartNew()
            form.cmdPlay.PerformClick()
            Assert.Equal("a", controls.currentItem.name)
            Assert.True(Pump(Function() Not form.Timer.Enabled, 5))
            Assert.Equal({"b@0.4"}, starts)
            Assert.InRange(clock.Elapsed.TotalSeconds, 1.2, 2.5)
            Assert.Equal(WMPPlayState.wmppsStopped, form.Player.playState)
            Assert.True(form.Player.fullScreen)
        End Using
    End Sub

End Class
