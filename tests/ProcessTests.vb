''' <summary>
''' Runs Form1's Process button on a fresh library and output folder, then compares what lands in
''' the out folder byte for byte. OpenOn supplies the library, target and transforms; each test then
''' changes fields or the library XML before clicking. Processing that should run quietly is checked
''' for no dialog, and failures are checked by the message captions Dismissing collects. Expected
''' files are built with M3U, one byte per character with CRLF line ends, so the assertions fix both
''' the encoding and the line order.
''' </summary>
Public Class ProcessTests
    ' A form that will process a new library in folder into folder\out.
    Private Function OpenOn(folder As String, transforms As String) As Form1
        ' Open resets the settings, so every field not set here keeps its default.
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
        ' Names are sorted so the assertions do not depend on the order in which the file system
        ' lists them.
        Return Directory.GetFiles(Path.Combine(folder, "out")).Select(AddressOf Path.GetFileName).OrderBy(Function(name) name).ToArray()
    End Function

    <Fact>
    Sub ProcessWritesOnePlaylistFilePerPlaylist()
        Dim folder = NewFolder()
        Using form = OpenOn(folder, "/M:/ | /music/")
            ProcessWithNoMessage(form)
        End Using
        ' Library, the Master playlist, is left out by default; each other playlist gets a file of
        ' its own.
        Assert.Equal({"Chill.m3u", "Plus.m3u", "Road Trip.m3u"}, Written(folder))
        ' Road Trip keeps its item order, 102 then 101; M:/ becomes /music/, %20 and %C3%A9 decode
        ' to a space and é, &#38; becomes &, and the slashes are swapped.
        Assert.Equal(M3U("#EXTM3U", "\music\Pop\Café & Bar.mp3", "\music\Rock\One Song.mp3"), File.ReadAllBytes(Path.Combine(folder, "out", "Road Trip.m3u")))
        Assert.Equal(M3U("#EXTM3U", "\music\Rock\One Song.mp3"), File.ReadAllBytes(Path.Combine(folder, "out", "Chill.m3u")))
    End Sub

    <Fact>
    Sub SystemPlaylistsBoxAndExcludeBoxChooseThePlaylists()
        Dim folder = NewFolder()
        Using form = OpenOn(folder, "")
            form.chkExcludeSystemPlaylists.Checked = False
            ' Clearing the box keeps Library, while the names exclude Chill and Plus, leaving two
            ' files.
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
            ' Only .m3u files in the target folder are deleted: Old.m3u goes and Notes.txt stays.
            form.chkRemoveExistingM3Us.Checked = True
            ProcessWithNoMessage(form)
        End Using
        Assert.Equal({"Chill.m3u", "Notes.txt", "Plus.m3u", "Road Trip.m3u"}, Written(folder))
    End Sub

    ' Replaces text in the library that form reads.
    Private Sub EditLibrary(form As Form1, text As String, replacement As String)
        ' The raw XML text is edited, so escapes can be placed in a location exactly as the
        ' library would carry them.
        File.WriteAllText(form.txtiTunesFile.Text, File.ReadAllText(form.txtiTunesFile.Text).Replace(text, replacement))
    End Sub

    <Fact>
    Sub ItemLinesTakeThePreHeaderAndKeepAPlusAPercentAndALongEntityInTheLocation()
        Dim folder = NewFolder()
        Using form = OpenOn(folder, "")
            ' After one decoding pass %2541 becomes %41 and stays so, %25 becomes %, + stays a
            ' plus, and &#8217; is kept as written; the pre-header line comes right before the
            ' item line.
            EditLibrary(form, "A+B%20C", "A+B%20%2541%20C%25&#8217;")
            form.txtPreM3UHeader.Text = "#EXTINF:-1"
            ' With swapping off, the location keeps its forward slashes and its M: prefix.
            form.chkSwapSlashes.Checked = False
            ProcessWithNoMessage(form)
        End Using
        Assert.Equal(M3U("#EXTM3U", "#EXTINF:-1", "/M:/Rock/A+B %41 C%&#8217;.mp3"), File.ReadAllBytes(Path.Combine(folder, "out", "Plus.m3u")))
    End Sub

    <Fact>
    Sub ItemLinesAreInTheSystemCodePageWithItsTwoByteCharacters()
        Dim folder = NewFolder()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Japanese culture, whose ANSI code page is 932; it is restored in Finally so later tests
        ' keep the runner's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ja-JP")
        Try
            Using form = OpenOn(folder, "")
                EditLibrary(form, "A+B%20C", "%E6%97%A5%E6%9C%AC")
                form.txtPreM3UHeader.Text = "#日本"
                ProcessWithNoMessage(form)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' 日本 in code page 932 (Shift JIS) is 93 FA 96 7B.
        Dim japan = ChrW(&H93) & ChrW(&HFA) & ChrW(&H96) & ChrW(&H7B)
        Assert.Equal(M3U("#EXTM3U", "#" & japan, "\M:\Rock\" & japan & ".mp3"), File.ReadAllBytes(Path.Combine(folder, "out", "Plus.m3u")))
    End Sub

    <Fact>
    Sub ATrackWithNoLocationGetsAnEmptyLineAndTheNextTrackItsOwnPath()
        Dim folder = NewFolder()
        Using form = OpenOn(folder, "")
            ' Removing track 101's location leaves Road Trip with the Café line for 102 and an
            ' empty line for 101.
            EditLibrary(form, "<key>Location</key><string>file://localhost/M:/Rock/One%20Song.mp3</string>", "")
            ProcessWithNoMessage(form)
        End Using
        Assert.Equal(M3U("#EXTM3U", "\M:\Pop\Café & Bar.mp3", ""), File.ReadAllBytes(Path.Combine(folder, "out", "Road Trip.m3u")))
    End Sub

    <Fact>
    Sub APlaylistThatCannotBeWrittenShowsAMessageAndAddsNothingToTheNext()
        Dim folder = NewFolder()
        Using form = OpenOn(folder, "")
            ' A slash makes Road Trip's file name unwritable; after the message, Chill and Plus
            ' are still written.
            EditLibrary(form, "Road Trip", "Road/Trip")
            Assert.Equal({"Could not write playlist!"}, Dismissing(AddressOf form.btnProcess.PerformClick))
        End Using
        Assert.Equal({"Chill.m3u", "Plus.m3u"}, Written(folder))
        ' Chill holds only its own track, so nothing from the failed playlist was carried over.
        Assert.Equal(M3U("#EXTM3U", "\M:\Rock\One Song.mp3"), File.ReadAllBytes(Path.Combine(folder, "out", "Chill.m3u")))
    End Sub

    <Fact>
    Sub OddTransformsAndAnUnreadableLibraryWriteNothing()
        Dim folder = NewFolder()
        ' Three entries cannot form find-and-replace pairs, so Process stops with an error and
        ' writes nothing.
        Using form = OpenOn(folder, "/M:/ | /music/ | /x/")
            Assert.Equal({"Path Transform list error"}, Dismissing(AddressOf form.btnProcess.PerformClick))
            form.txtPathTransforms.Text = ""
            form.txtiTunesFile.Text = Path.Combine(folder, "missing.xml")
            ' A missing library stops processing with its own message.
            Assert.Equal({"Could not open iTunes file!"}, Dismissing(AddressOf form.btnProcess.PerformClick))
        End Using
        Assert.Empty(Written(folder))
    End Sub
End Class
