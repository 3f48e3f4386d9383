Imports System.IO
Imports SceneMax

Public Class JobTests

    <Fact>
    Public Sub LoadPlaylistFillsFilesTab()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim a = Avi(dir, "alpha", 75), b = Avi(dir, "beta", 12)
        Dim wpl = Path.Combine(dir, "two.wpl")
        Dim form = NewForm()
        Harness.Call(form, "SavePlaylist", wpl, "<media src=""" & a & """/>" & vbCrLf & "<media src=""" & b & """/>", "T", "D")
        Harness.Call(form, "LoadPlaylist", wpl, True)
        Harness.Call(form, "SetControls")
        Assert.Equal("alpha", form.TabPage8.Controls("lblFileinfo0A").Text)
        Assert.Equal("01:15", form.TabPage8.Controls("lblFileinfo0B").Text)
        Assert.Equal("00:12", form.TabPage8.Controls("lblFileinfo1B").Text)
    End Sub

End Class
