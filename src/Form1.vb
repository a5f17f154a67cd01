Imports System.Environment
Imports System.IO

Public Class Form1
    Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim args As String() = System.Environment.GetCommandLineArgs() ' get command line args as a string array object
        Dim autoRun As Boolean ' do we auto-run with /R
        Dim n As Integer ' temp var
        Dim nEnd As Integer ' temp var
        Dim temp As String ' temp var

        ' Only an exact, case-sensitive "/R" as the first argument counts.
        If args.Count > 1 AndAlso args(1) = "/R" Then ' we want to autorun, this was mentioned in msgbox2 later, but we need to check settings..
            If My.Settings.iTunesXML = "" Or My.Settings.OutPath = "" Then
                MsgBox("Cannot auto-run, there's no saved settings.")
                autoRun = False ' disable autoRun
            Else
                autoRun = True
            End If
        End If

        lblVerInfo1.Text = "iTunesXMLtoM3U"

        ' Load settings
        txtiTunesFile.Text = My.Settings.iTunesXML
        txtTargetPath.Text = My.Settings.OutPath
        txtPathTransforms.Text = My.Settings.PathTransforms
        txtPlaylistExcludes.Text = My.Settings.ExcludeList
        chkRemoveExistingM3Us.Checked = My.Settings.chkRemoveExistingM3U
        chkReplaceHTML.Checked = My.Settings.chkReplaceHTML
        chkSwapSlashes.Checked = My.Settings.chkSwapSlashes
        chkExcludeSystemPlaylists.Checked = My.Settings.chkExcludeSystemPlaylists
        txtPreM3UHeader.Text = My.Settings.PreM3UHeader

        ' While debugging, the saved path is always replaced by the default.
        If Debugger.IsAttached Then txtiTunesFile.Text = "%userprofile%\Music\iTunes\iTunes Music Library.xml"

        If txtiTunesFile.Text = "" Then
            txtiTunesFile.Text = "%userprofile%\Music\iTunes\iTunes Music Library.xml"
        End If

        ' The token is found case-insensitively, then the same span is replaced. Example:
        ' "%userprofile%\Music" gives n=1 and nEnd=13, so the 13-character token is replaced.
        n = InStr(UCase(txtiTunesFile.Text), "%USERPROFILE%")
        If n > 0 Then
            nEnd = InStr(n + 1, txtiTunesFile.Text, "%")
            temp = Mid(txtiTunesFile.Text, n, nEnd - n + 1)
            txtiTunesFile.Text = txtiTunesFile.Text.Replace(temp, Environment.GetFolderPath(SpecialFolder.UserProfile))
        End If


        Dim toolTip1 As New ToolTip()

        toolTip1.AutomaticDelay = 200
        toolTip1.AutoPopDelay = 5000

        ' Set up the ToolTip text for the Button and Checkbox.
        toolTip1.SetToolTip(btnPlaylistExcludes, "Show the playlists with checkboxes")
        toolTip1.SetToolTip(txtTargetPath, "Output FOLDER to save the playlists in")
        toolTip1.SetToolTip(txtPathTransforms, "Manual from to list PAIRS separated by the | (pipe) character, eg /M:/ | //MyNAS/Music/")
        toolTip1.SetToolTip(txtPlaylistExcludes, "You can select from a list, or manually type keys separating with | (pipe) character")
        toolTip1.SetToolTip(txtPreM3UHeader, "Text to be inserted before each playlist item saved to file")

        GroupBox1.BringToFront()

        ' Any other first argument only shows a hint, and the form opens normally.
        If args.Count > 1 AndAlso args(1) <> "/R" Then
            MsgBox("/R will auto-run the application with current settings.")
        End If

        ' This runs inside Load, before the form is shown, then the application exits.
        If autoRun Then
            ProcessTheFile(txtiTunesFile.Text, txtTargetPath.Text)
            Console.WriteLine("iTunesXMLtoM3U completed auto-run.")
            Application.Exit()
        End If


    End Sub


    Private Sub ButtonProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        ProcessTheFile(txtiTunesFile.Text, txtTargetPath.Text)
    End Sub

    Private Sub ProcessTheFile(ByVal sFileIn As String, ByVal sOutPath As String)
        Dim oReader As StreamReader
        Dim s As String = ""
        Dim n As Integer
        Dim nEnd As Integer
        Dim temp As String = ""
        Dim fileloc As String = ""
        Dim sPlaylistName As String = ""
        Dim sM3UFileName As String = ""
        Dim bDistinguished As Boolean
        Dim bSmart As Boolean
        Dim bMaster As Boolean
        Dim bExclude As Boolean

        Dim transformList As New List(Of String) ' make the path transform list
        Dim sXform As String()
        sXform = txtPathTransforms.Text.Split("|")
        For Each temp In sXform
            transformList.Add(Trim(temp))
        Next
        ' An empty box splits into one empty entry; it means no transforms.
        If transformList.Count = 1 AndAlso transformList(0) = "" Then transformList.Clear()
        If transformList.Count Mod 2 = 1 Then
            MessageBox.Show("You have " & transformList.Count & " path transforms, they must be in pairs - eg 2,4,6,8.", "Path Transform list error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        Dim excludeList As New List(Of String) ' Make the exclude list
        Dim sExcludes As String()
        sExcludes = txtPlaylistExcludes.Text.Split("|")
        For Each temp In sExcludes
            excludeList.Add(Trim(temp))
        Next

        ' A trailing backslash is needed for the Kill pattern to name files inside the folder.
        If Microsoft.VisualBasic.Right(sOutPath, 1) <> "\" Then sOutPath = sOutPath + "\"

        ' Any error from Kill is ignored so processing continues.
        Try
            ' Delete existing .M3U to start clean
            If chkRemoveExistingM3Us.Checked Then Kill(sOutPath & "*.m3u")
        Catch ex As Exception

        End Try

        Try
            oReader = New StreamReader(sFileIn)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Could not open iTunes file!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        s = oReader.ReadLine
        Dim trackLocations As SortedList = New SortedList() ' create new sorted list
        btnProcess.Text = "Processing..."
        btnProcess.Enabled = False ' Application.DoEvents below must not start a second run

        Dim iState As Integer = 0
        Dim M3UFileContents As MemoryStream = New MemoryStream(1024 * 64 * 4) ' 256K memory stream
        Dim headerBytes As Byte()
        Dim charBytes As Byte()
        Dim ansi As System.Text.Encoding = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage)
        headerBytes = System.Text.Encoding.ASCII.GetBytes("#EXTM3U" & ControlChars.CrLf)

        ' Single pass over the file with iState as its state: 0 waits for a track's Track ID, 1
        ' for its Location, 6 reads a playlist header, 7 writes that playlist's items, and 5
        ' ignores lines until the next playlist. Tracks must come before playlists, because items
        ' look up paths already stored in trackLocations.
        Do While Not IsNothing(s)
            Application.DoEvents()
            ' Checked outside the Select, so the flag may be set before the header; it is cleared
            ' only when a header ends.
            If InStr(s, "<key>Master</key>") > 0 Then bMaster = True

            ' Get playlist ID and store in variable
            If InStr(s, "<key>Playlist ID</key>") > 0 Then iState = 6
            ' A track with no Location, such as one kept only online, gets no path.
            If InStr(s, "<key>Track ID</key>") > 0 And iState = 1 Then iState = 0

            Select Case iState
                Case 0 'Look for first key (Track ID)
                    If InStr(s, "<key>Track ID</key>") > 0 Then
                        n = InStr(s, "<integer>")
                        nEnd = InStr(n, s, "</int")
                        ' Example: "<key>Track ID</key><integer>42</integer>" gives n=20 and
                        ' nEnd=31, so Mid(s, 29, 2) = "42". The 9 skips "<integer>".
                        temp = Mid(s, n + 9, nEnd - n - 9)
                        iState = iState + 1
                    End If
                Case 1 'Look for second key (Location)
                    If InStr(s, "<key>Location</key>") > 0 Then
                        n = InStr(s, "<string>")
                        nEnd = InStr(n, s, "</string>")
                        fileloc = Mid(s, n + 8, nEnd - n - 8)
                        fileloc = fileloc.Replace("file://localhost", "")

                        'Convert HTML in fileloc

                        If chkReplaceHTML.Checked Then fileloc = HTMLtoASCII(fileloc)

                        n = 0
                        ' Pairs are applied in order, each to the previous result, so an earlier
                        ' pair can change what a later one matches.
                        Do While n < transformList.Count - 1
                            fileloc = fileloc.Replace(transformList(n), transformList(n + 1))
                            n = n + 2
                        Loop

                        If chkSwapSlashes.Checked Then fileloc = fileloc.Replace("/", "\") ' swap / for backslash \

                        ' Keys are Track ID strings; SortedList.Add throws if the same ID appears
                        ' twice.
                        trackLocations.Add(temp, fileloc)
                        iState = 0
                    End If

                Case 6
                    If InStr(s, "<key>Distinguished Kind</key>") > 0 Then bDistinguished = True
                    If InStr(s, "<key>Smart Info</key>") > 0 Then bSmart = True
                    If InStr(s, "<key>Name</key>") > 0 Then
                        n = InStr(s, "<string>")
                        nEnd = InStr(n, s, "</string>")
                        sPlaylistName = Mid(s, n + 8, nEnd - n - 8)
                    End If

                    If InStr(s, "<data>") > 0 Or InStr(s, "<array>") > 0 Then ' Signifies end of the 'header' info
                        If bSmart Or bDistinguished Or bMaster Then bExclude = True ' Got smart or one of the ugly ones
                        ' Names are compared exactly and case-sensitively as they appear in the
                        ' XML, without HTML decoding, so exclude entries must match that raw form.
                        If excludeList.IndexOf(sPlaylistName) = -1 And Not (bExclude And chkExcludeSystemPlaylists.Checked) Then
                            ' Does not need to be excluded, so start saving this playlist
                            ' Write the memory buffer to the M3U file
                            Try
                                ' Buffered bytes belong to the previous included playlist and are
                                ' flushed only here or after the loop. Excluded playlists in
                                ' between add nothing to the buffer.
                                If M3UFileContents.Length > 0 Then
                                    Debug.Print("Saving playlist '" & sM3UFileName & "', " & M3UFileContents.Length & " bytes")
                                    Dim outFile As String = PlaylistFilePath(sOutPath, sM3UFileName)
                                    If outFile IsNot Nothing Then My.Computer.FileSystem.WriteAllBytes(outFile, M3UFileContents.ToArray, False)
                                    M3UFileContents.SetLength(0)
                                End If
                            Catch ex As Exception
                                M3UFileContents.SetLength(0)
                                MessageBox.Show(ex.Message, "Could not write playlist!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            ' The name is set after the flush so the flushed bytes go to the
                            ' previous playlist's file.
                            sM3UFileName = sPlaylistName + ".m3u"
                            Debug.Print("Accumulating tracks for playlist: " & sM3UFileName)
                            ' The header is written first, so an included playlist with no tracks
                            ' still gets a file holding only #EXTM3U.
                            M3UFileContents.Write(headerBytes, 0, headerBytes.Length) ' Write the M3U header line


                            iState = iState + 1
                        Else
                            sPlaylistName = ""
                            ' No Case matches 5, so lines are skipped until the next "Playlist ID"
                            ' sets 6 again.
                            iState = 5 ' Found an exclude so waste bytes until the next playlist
                        End If
                        bDistinguished = False
                        bSmart = False
                        bMaster = False
                        bExclude = False
                    End If

                Case 7
                    If InStr(s, "<key>Track ID</key>") > 0 Then ' Play items sought here, appended to existing per-playlist file
                        n = InStr(s, "<integer>")
                        nEnd = InStr(n, s, "</integer>")
                        temp = Mid(s, n + 9, nEnd - n - 9)

                        ' The prefix is written as its own CRLF-terminated line before each entry.
                        If Len(txtPreM3UHeader.Text) > 0 Then
                            Dim headerLength As Integer = Len(txtPreM3UHeader.Text)
                            n = 1
                            Do While n <= headerLength
                                ' Each character is written in the system ANSI code page, not UTF-8:
                                ' one byte, or two where the page has two-byte characters.
                                charBytes = ansi.GetBytes(Mid(txtPreM3UHeader.Text, n, 1))
                                M3UFileContents.Write(charBytes, 0, charBytes.Length)
                                n = n + 1
                            Loop
                            M3UFileContents.WriteByte(13)
                            M3UFileContents.WriteByte(10)
                        End If

                        ' A Track ID missing from trackLocations gives Nothing, and Len(Nothing) is 0,
                        ' so the entry becomes an empty line.
                        Dim locationLength = Len(trackLocations(temp))
                        n = 1
                        Do While n <= locationLength
                            charBytes = ansi.GetBytes(Mid(trackLocations(temp), n, 1))
                            M3UFileContents.Write(charBytes, 0, charBytes.Length)
                            n = n + 1
                        Loop
                        M3UFileContents.WriteByte(13)
                        M3UFileContents.WriteByte(10)
                    End If

            End Select

            s = oReader.ReadLine
        Loop
        oReader.Close()

        ' Write out the last playlist
        Try
            If M3UFileContents.Length > 0 Then
                Debug.Print("Saving playlist '" & sM3UFileName & "', " & M3UFileContents.Length & " bytes")
                Dim outFile As String = PlaylistFilePath(sOutPath, sM3UFileName)
                If outFile IsNot Nothing Then My.Computer.FileSystem.WriteAllBytes(outFile, M3UFileContents.ToArray, False)
                M3UFileContents.SetLength(0) ' Clean out stream so it can be used again for same file, or next file
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Could not write playlist!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        btnProcess.Text = "Process iTunes XML to Playlists"
        btnProcess.Enabled = True
        Application.DoEvents()

    End Sub


    Private Function PlaylistFilePath(ByVal sOutPath As String, ByVal sFileName As String) As String
        Dim baseDir As String = System.IO.Path.GetFullPath(sOutPath)
        If Not baseDir.EndsWith(System.IO.Path.DirectorySeparatorChar) Then baseDir &= System.IO.Path.DirectorySeparatorChar
        Dim fullName As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(baseDir, sFileName))
        ' A name that resolves outside the output folder, such as "..\x.m3u", gives Nothing, and
        ' the callers then write no file for that playlist.
        If Not fullName.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Return fullName
    End Function

    Private Sub BtniTunesFile_Click(sender As Object, e As EventArgs) Handles BtniTunesFile.Click

        Dim n As Integer
        Dim nEnd As Integer
        Dim path As String

        Do
            n = InStr(n + 1, txtiTunesFile.Text.Replace("/", "\"), "\")
            If n > 0 Then nEnd = n
        Loop While n > 0

        path = Mid(txtiTunesFile.Text, 1, nEnd)

        ' The dialog starts in the folder of the current path. With no \ or /, nEnd stays 0 and
        ' the start folder is empty.
        Using file As New OpenFileDialog
            file.Title = "Choose iTunes XML file"
            file.InitialDirectory = path
            file.Filter = "iTunes XML (*.xml)|*.xml|All files (*.*)|*.*"
            file.FilterIndex = 1
            file.RestoreDirectory = True
            If file.ShowDialog() = DialogResult.OK Then txtiTunesFile.Text = file.FileName
        End Using

    End Sub

    Private Sub BtnTargetPath_Click(sender As Object, e As EventArgs) Handles btnTargetPath.Click
        Using dlg As New FolderBrowserDialogEx.OpenFolderDialog
            dlg.InitialFolder = txtTargetPath.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                txtTargetPath.Text = dlg.Folder
            Else
                Debug.Print(DialogResult)
            End If
        End Using

    End Sub

    Private Function HTMLtoASCII(ByVal s2 As String) As String
        Dim n As Integer
        Dim str1 As String
        Dim nEnd As Integer
        Dim temp As String
        Dim temp2 As String


        'Convert HTML in s2
        If InStr(s2, "%") > 0 Then
            ' UrlDecode turns "+" into a space. When a literal "+" is present, only the %XX runs
            ' are decoded.
            If InStr(s2, "+") = 0 Then
                s2 = System.Net.WebUtility.UrlDecode(s2)
            Else
                ' The search goes on after the decoded text, so a "%" that it holds is kept.
                Do While InStr(n + 1, s2, "%") > 0
                    n = InStr(n + 1, s2, "%")
                    nEnd = n + 3
                    ' Consecutive %XX groups decode together, so multi-byte sequences like
                    ' "%C3%A9" become one character ("é").
                    Do While Mid(s2, nEnd, 1) = "%"
                        nEnd = nEnd + 3
                    Loop
                    temp = Mid(s2, n, nEnd - n)
                    temp2 = System.Net.WebUtility.UrlDecode(temp)
                    s2 = Mid(s2, 1, n - 1) + temp2 + Mid(s2, nEnd, 999)
                    n = n + Len(temp2) - 1

                Loop
            End If
        End If

        ' Handles numeric entities with up to three digits. Example: "&#38;" has nEnd-n = 4, so
        ' Chr(38) = "&" replaces every occurrence. Any other "&#" is kept, and the search goes on
        ' after it.
        n = InStr(s2, "&#")
        Do While n > 0
            nEnd = InStr(n, s2, ";")
            If (nEnd > n And (nEnd - n) < 6) Then
                temp = Mid(s2, n, nEnd - n + 1)
                str1 = Chr(Val(Mid(temp, 3, nEnd - n - 2)))
                s2 = s2.Replace(temp, str1)
            End If
            n = InStr(n + 1, s2, "&#")
        Loop
        Return s2

    End Function

    Private Sub GroupBoxClose_Click(sender As Object, e As EventArgs) Handles GroupBoxClose.Click
        Dim sb As New System.Text.StringBuilder
        For Each itm In CheckedListBox1.CheckedItems
            sb.Append(itm)
            sb.Append(" | ")
        Next
        ' Removes the trailing " | ". With nothing checked, the text becomes empty.
        If sb.Length >= 3 Then sb.Remove(Len(sb.ToString) - 3, 3)
        ' Rebuilt only from checked items, so typed excludes not shown in the list are dropped.
        txtPlaylistExcludes.Text = sb.ToString
        GroupBox1.Visible = False
        Panel1.Enabled = True
    End Sub

    Private Sub BtnPlaylistExcludes_Click(sender As Object, e As EventArgs) Handles btnPlaylistExcludes.Click
        Dim n As Integer
        Dim nEnd As Integer
        Dim temp As String


        GroupBox1.Visible = True
        Panel1.Enabled = False
        CheckedListBox1.Items.Clear()
        CheckedListBox1.Visible = True

        Dim excludeList As New List(Of String) ' Make the exclude list
        Dim sExcludes As String()
        sExcludes = txtPlaylistExcludes.Text.Split("|")
        For Each temp In sExcludes
            Debug.Print("'" & Trim(temp) & "'")
            excludeList.Add(Trim(temp))
        Next


        Dim oReader As StreamReader
        Dim s As String
        Dim sPlaylistName As String = ""
        Dim iState As Integer
        Dim bDistinguished As Boolean
        Dim bSmart As Boolean
        Dim bMaster As Boolean
        Dim bExclude As Boolean

        Try
            oReader = New StreamReader(txtiTunesFile.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Could not open iTunes file!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        s = oReader.ReadLine
        Do While Not IsNothing(s)
            Application.DoEvents()

            If InStr(s, "<key>Playlist ID</key>") > 0 Then iState = 6

            If InStr(s, "<key>Master</key>") > 0 Then bMaster = True

            If iState = 6 Then
                If InStr(s, "<key>Distinguished Kind</key>") > 0 Then bDistinguished = True
                If InStr(s, "<key>Smart Info</key>") > 0 Then bSmart = True
                If InStr(s, "<key>Name</key>") > 0 Then
                    n = InStr(s, "<string>")
                    nEnd = InStr(n, s, "</string>")
                    sPlaylistName = Mid(s, n + 8, nEnd - n - 8)
                End If

                If InStr(s, "<data>") > 0 Or InStr(s, "<array>") > 0 Then ' Signifies end of the 'header' info

                    If bSmart Or bDistinguished Or bMaster Then
                        bExclude = True ' Got smart or one of the ugly ones
                    End If


                    Dim bEx As Boolean = excludeList.IndexOf(sPlaylistName) <> -1
                    ' With the system filter on, system playlists are not offered at all, so they
                    ' cannot be checked.
                    If Not (bExclude And chkExcludeSystemPlaylists.Checked) Then CheckedListBox1.Items.Add(sPlaylistName, bEx)

                    sPlaylistName = ""
                    bDistinguished = False
                    bSmart = False
                    bMaster = False
                    bExclude = False
                    ' 5 stops header parsing until the next "Playlist ID", matching
                    ' ProcessTheFile.
                    iState = 5 ' Waste bytes until the next playlist
                End If

            End If
            s = oReader.ReadLine
        Loop
        oReader.Close()
        Debug.Print("done reading playlists")
        excludeList.Clear()
    End Sub

    Private Sub ButtonSaveSettings_Click(sender As Object, e As EventArgs) Handles btnSaveSettings.Click
        SaveSettings()
    End Sub

    ''' <summary>
    ''' The keys must match those read in Form1_Load for a later /R run to see them.
    ''' </summary>
    Private Sub SaveSettings()
        ' Save settings to config file.
        My.Settings.iTunesXML = txtiTunesFile.Text
        My.Settings.OutPath = txtTargetPath.Text
        My.Settings.PathTransforms = txtPathTransforms.Text
        My.Settings.ExcludeList = txtPlaylistExcludes.Text
        My.Settings.chkRemoveExistingM3U = chkRemoveExistingM3Us.Checked
        My.Settings.chkReplaceHTML = chkReplaceHTML.Checked
        My.Settings.chkSwapSlashes = chkSwapSlashes.Checked
        My.Settings.chkExcludeSystemPlaylists = chkExcludeSystemPlaylists.Checked
        My.Settings.PreM3UHeader = txtPreM3UHeader.Text
        My.Settings.Save()

    End Sub


End Class
