Imports System.Security.Cryptography

''' <summary>
''' Checks that saving stores the fields on disk, and that a separate mono process started with /R
''' processes the library from them, prints a completion line and exits with code 0.
''' </summary>
Public Class AutoRunTests
    <Fact>
    Sub SaveSettingsStoresTheNineFieldsForTheNextStart()
        Using form = Open()
            form.txtiTunesFile.Text = "/lib.xml"
            form.txtTargetPath.Text = "/out"
            form.txtPathTransforms.Text = "/M:/ | /music/"
            form.txtPlaylistExcludes.Text = "Chill"
            form.txtPreM3UHeader.Text = "#EXTINF:-1"
            form.chkRemoveExistingM3Us.Checked = True
            form.chkReplaceHTML.Checked = False
            form.chkSwapSlashes.Checked = False
            form.chkExcludeSystemPlaylists.Checked = False
            ' Dismissing returns the caption of every modal dialog it saw, so an empty list means
            ' saving showed no message.
            Assert.Empty(Dismissing(AddressOf form.btnSaveSettings.PerformClick))
        End Using
        Dim saved = iTunesXMLtoM3U.My.MySettings.Default
        ' Reload drops the values held in memory and reads them back from the saved file, so the
        ' asserts check what was written rather than what the form set.
        saved.Reload()
        Assert.Equal({"/lib.xml", "/out", "/M:/ | /music/", "Chill", "#EXTINF:-1"}, {saved.iTunesXML, saved.OutPath, saved.PathTransforms, saved.ExcludeList, saved.PreM3UHeader})
        Assert.Equal({True, False, False, False}, {saved.chkRemoveExistingM3U, saved.chkReplaceHTML, saved.chkSwapSlashes, saved.chkExcludeSystemPlaylists})
    End Sub

    <Fact>
    Sub SlashRProcessesWithTheSavedSettingsAndExits()
        Dim folder = NewFolder()
        Dim output = Directory.CreateDirectory(Path.Combine(folder, "out")).FullName
        Using form = Open()
            form.txtiTunesFile.Text = WriteLibrary(folder)
            form.txtTargetPath.Text = output
            form.txtPathTransforms.Text = "/M:/ | /music/"
            Assert.Empty(Dismissing(AddressOf form.btnSaveSettings.PerformClick))
        End Using
        ' Mono keeps a program's settings in HOME/.local/share/<company>/<exe>_Url_<SHA-1 of its code base>.
        Dim exe = GetType(Form1).Assembly.CodeBase
        ' Each hash byte becomes two lowercase hex digits, so byte 10 gives 0a and the 20-byte
        ' SHA-1 gives a 40-character name part.
        Dim hash = String.Concat(SHA1.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(exe)).Select(Function(b) b.ToString("x2")))
        Dim home = NewFolder()
        Dim settings = Directory.CreateDirectory(Path.Combine(home, ".local", "share", "iTunesXMLtoM3U", "iTunesXMLtoM3U.exe_Url_" & hash)).FullName
        ' The child process gets the user.config this run saved under XDG_DATA_HOME, copied to
        ' where it looks under its own HOME.
        File.Copy(SavedSettingsFile(), Path.Combine(settings, "user.config"))

        Dim start As New ProcessStartInfo("mono", $"""{New Uri(exe).LocalPath}"" /R") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        start.EnvironmentVariables("HOME") = home
        ' The child would inherit the XDG_DATA_HOME that Open set, so it is removed and the child
        ' falls back to HOME/.local/share.
        start.EnvironmentVariables.Remove("XDG_DATA_HOME")
        ' Asks Mono to map Windows-style paths, such as backslashes, onto this file system.
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Using program = Process.Start(start)
            ' All output is read before waiting, so a full pipe cannot hold the child back; it
            ' then has 60 seconds to exit.
            Dim printed = program.StandardOutput.ReadToEnd()
            Assert.True(program.WaitForExit(60000))
            Assert.Contains("iTunesXMLtoM3U completed auto-run.", printed)
            Assert.Equal(0, program.ExitCode)
        End Using
        ' With the exclusion box left at its default, the Master playlist Library gets no file,
        ' while M:/ becomes /music/ and the slashes are swapped.
        Assert.Equal(M3U("#EXTM3U", "\music\Pop\Café & Bar.mp3", "\music\Rock\One Song.mp3"), File.ReadAllBytes(Path.Combine(output, "Road Trip.m3u")))
        Assert.Equal(M3U("#EXTM3U", "\music\Rock\One Song.mp3"), File.ReadAllBytes(Path.Combine(output, "Chill.m3u")))
        Assert.False(File.Exists(Path.Combine(output, "Library.m3u")))
    End Sub
End Class
