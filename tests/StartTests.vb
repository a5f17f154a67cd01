''' <summary>
''' Checks that Load fills each text field and check box from the saved settings, expanding
''' %UserProfile% in the XML path, and that a new user starts with the iTunes library path under the
''' home folder.
''' </summary>
Public Class StartTests
    <Fact>
    Sub LoadPutsSavedSettingsIntoTheFields()
        Using form = Open(Sub(saved)
                              saved.iTunesXML = "%UserProfile%\Music\lib.xml"
                              saved.OutPath = "/out"
                              saved.PathTransforms = "/M:/ | /music/"
                              saved.ExcludeList = "Chill"
                              saved.chkRemoveExistingM3U = True
                              saved.chkReplaceHTML = False
                              saved.chkSwapSlashes = False
                              saved.chkExcludeSystemPlaylists = False
                              saved.PreM3UHeader = "#EXTINF:-1"
                          End Sub)
            Dim home = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
            ' %UserProfile% is replaced by the home folder, and the rest of the path, backslashes
            ' included, is kept.
            Assert.Equal(home & "\Music\lib.xml", form.txtiTunesFile.Text)
            Assert.Equal({"/out", "/M:/ | /music/", "Chill", "#EXTINF:-1"},
                         {form.txtTargetPath.Text, form.txtPathTransforms.Text, form.txtPlaylistExcludes.Text, form.txtPreM3UHeader.Text})
            Assert.Equal({True, False, False, False},
                         {form.chkRemoveExistingM3Us.Checked, form.chkReplaceHTML.Checked, form.chkSwapSlashes.Checked, form.chkExcludeSystemPlaylists.Checked})
        End Using
        ' A new user's XML path is the one in the home folder.
        Using form = Open()
            Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\Music\iTunes\iTunes Music Library.xml", form.txtiTunesFile.Text)
        End Using
    End Sub
End Class
