Public Class ProcessTests
    ' A form that will process a new library in folder into folder\out.
    Private Function OpenOn(folder As String, transforms As String) As Form1
        Dim form = Open()
        form.txtiTunesFile.Text = WriteLibrary(folder)
        form.txtTargetPath.Text = Directory.CreateDirectory(Path.Combine(folder, "out")).FullName
        form.txtPathTransforms.Text = transforms
        Return form
    End Function

    Private Sub ProcessWithNoMessage(form As Form1)
        Assert.Empty(Dismissing(AddressOf form.btnProcess.PerformClick))
    End Sub

    Private Function Written(folder As String) As String()
        Return Directory.GetFiles(Path.Combine(folder, "out")).Select(AddressOf Path.GetFileName).OrderBy(Function(name) name).ToArray()
    End Function

    <Fact>
    Sub ProcessWritesOnePlaylistFilePerPlaylist()
        Dim folder = NewFolder()
        Using form = OpenOn(folder, "/M:/ | /music/")
            ProcessWithNoMessage(form)
        End Using
        Assert.Equal({"Chill.m3u", "Plus.m3u", "Road Trip.m3u"}, Written(folder))
        Assert.Equal(M3U("#EXTM3U", "\music\Pop\Café & Bar.mp3", "\music\Rock\One Song.mp3"), File.ReadAllBytes(Path.Combine(folder, "out", "Road Trip.m3u")))
        Assert.Equal(M3U("#EXTM3U", "\music\Rock\One Song.mp3"), File.ReadAllBytes(Path.Combine(folder, "out", "Chill.m3u")))
    End Sub

    <Fact>
    Sub SystemPlaylistsBoxAndExcludeBoxChooseThePlaylists()
        Dim folder = NewFolder()
        Using form = OpenOn(folder, "")
            form.chkExcludeSystemPlaylists.Checked = False
            form.txtPlaylistExcludes.Text = "Chill | Plus"
            ProcessWithNoMessage(form)
        End Using
        Assert.Equal({"Library.m3u", "Road Trip.m3u"}, Written(folder))
    End Sub

    <Fact>
    Sub RemoveExistingDeletesOnlyTheFoldersM3UFiles()
        Dim folder = NewFolder()
        Using form = OpenOn(folder, "")
            File.WriteAllText(Path.Combine(folder, "out", "Old.m3u"), "")
            File.WriteAllText(Path.Combine(folder, "out", "Notes.txt"), "")
            form.chkRemoveExistingM3Us.Checked = True
            ProcessWithNoMessage(form)
        End Using
        Assert.Equal({"Chill.m3u", "Notes.txt", "Plus.m3u", "Road Trip.m3u"}, Written(folder))
    End Sub

    <Fact>
    Sub ItemLinesTakeThePreHeaderAndKeepAPlusInTheLocation()
        Dim folder = NewFolder()
        Using form = OpenOn(folder, "")
            form.txtPreM3UHeader.Text = "#EXTINF:-1"
            form.chkSwapSlashes.Checked = False
            ProcessWithNoMessage(form)
        End Using
        Assert.Equal(M3U("#EXTM3U", "#EXTINF:-1", "/M:/Rock/A+B C.mp3"), File.ReadAllBytes(Path.Combine(folder, "out", "Plus.m3u")))
    End Sub

    <Fact>
    Sub OddTransformsAndAnUnreadableLibraryWriteNothing()
        Dim folder = NewFolder()
        Using form = OpenOn(folder, "/M:/ | /music/ | /x/")
            Assert.Equal({"Path Transform list error"}, Dismissing(AddressOf form.btnProcess.PerformClick))
            form.txtPathTransforms.Text = ""
            form.txtiTunesFile.Text = Path.Combine(folder, "missing.xml")
            Assert.Equal({"Could not open iTunes file!"}, Dismissing(AddressOf form.btnProcess.PerformClick))
        End Using
        Assert.Empty(Written(folder))
    End Sub
End Class
