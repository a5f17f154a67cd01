<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Opens the program's main window as a user meets it, answers the dialogs that it shows, and
' writes the small iTunes libraries that the tests read.
Friend Module Program
    Private dataHome As String

    ' A new empty folder.
    Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ' Shows a new Form1 with the settings of a new user, as changed by saved. Its Load sees the
    ' runner's arguments and shows the /R hint, which is closed. The settings of this run are
    ' kept in a folder of their own, set before the program first reads them.
    Function Open(Optional saved As Action(Of iTunesXMLtoM3U.My.MySettings) = Nothing) As Form1
        If dataHome Is Nothing Then
            dataHome = NewFolder()
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", dataHome)
        End If
        iTunesXMLtoM3U.My.MySettings.Default.Reset()
        saved?.Invoke(iTunesXMLtoM3U.My.MySettings.Default)
        Dim form As New Form1
        Assert.Equal({"iTunesXMLtoM3U"}, Dismissing(AddressOf form.Show))
        Return form
    End Function

    ' The user.config file that the program's settings were saved to in this run.
    Function SavedSettingsFile() As String
        Return Directory.GetFiles(dataHome, "user.config", SearchOption.AllDirectories).Single()
    End Function

    ' Runs action; the first modal dialog that opens meanwhile is handed to answer, and the others,
    ' or all where there is no answer, are closed, as is one still open two seconds after its
    ' answer. Returns the dialogs' captions.
    Function Dismissing(action As Action, Optional answer As Action(Of Form) = Nothing) As List(Of String)
        Dim captions As New List(Of String)
        Dim ticksOpen As New Dictionary(Of Form, Integer)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                        If ticksOpen.ContainsKey(dialog) Then
                            ticksOpen(dialog) += 1
                            If ticksOpen(dialog) = 20 Then dialog.Close()
                        Else
                            ticksOpen(dialog) = 0
                            captions.Add(dialog.Text)
                            If answer Is Nothing OrElse captions.Count > 1 Then
                                dialog.Close()
                            Else
                                ' Answered from the dialog's own loop, so that a dialog it opens is seen too.
                                dialog.BeginInvoke(Sub()
                                                       Try
                                                           answer(dialog)
                                                       Catch
                                                       End Try
                                                   End Sub)
                            End If
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return captions
    End Function

    ' Writes an iTunes library, one key a line as iTunes lays it out, into folder. Its playlists:
    ' Library (Master) with track 101, Road Trip with 102 and 101, Chill with 101, Plus with 103.
    Function WriteLibrary(folder As String) As String
        Dim lines As New List(Of String) From {"<?xml version=""1.0"" encoding=""UTF-8""?>", "<plist version=""1.0"">", "<dict>", "<key>Tracks</key>", "<dict>"}
        For Each track In {(101, "M:/Rock/One%20Song.mp3"), (102, "M:/Pop/Caf%C3%A9%20&#38;%20Bar.mp3"), (103, "M:/Rock/A+B%20C.mp3")}
            lines.AddRange({$"<key>{track.Item1}</key>", "<dict>", $"<key>Track ID</key><integer>{track.Item1}</integer>",
                            $"<key>Location</key><string>file://localhost/{track.Item2}</string>", "</dict>"})
        Next
        lines.AddRange({"</dict>", "<key>Playlists</key>", "<array>"})
        For Each playlist In {(1, "Library", {101}), (2, "Road Trip", {102, 101}), (3, "Chill", {101}), (4, "Plus", {103})}
            lines.Add("<dict>")
            If playlist.Item1 = 1 Then lines.Add("<key>Master</key><true/>")
            lines.AddRange({$"<key>Playlist ID</key><integer>{playlist.Item1}</integer>", $"<key>Name</key><string>{playlist.Item2}</string>", "<key>Playlist Items</key>", "<array>"})
            lines.AddRange(playlist.Item3.Select(Function(id) $"<dict><key>Track ID</key><integer>{id}</integer></dict>"))
            lines.AddRange({"</array>", "</dict>"})
        Next
        lines.AddRange({"</array>", "</dict>", "</plist>"})
        Dim file = Path.Combine(folder, "iTunes Music Library.xml")
        IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    ' The bytes of a playlist file with these lines, each character one byte.
    Function M3U(ParamArray lines As String()) As Byte()
        Return Text.Encoding.GetEncoding("iso-8859-1").GetBytes(String.Concat(lines.Select(Function(line) line & vbCrLf)))
    End Function
End Module
