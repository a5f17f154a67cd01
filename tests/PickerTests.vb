''' <summary>
''' Drives Form1's file, folder and playlist pickers through Dismissing, answering each dialog by
''' finding its controls and clicking them. Each picker test chooses once, then clicks again with no
''' answer, so the dialog is closed and the field must keep the chosen value. The playlist test
''' opens the chooser panel, reads its list and closes it to write the checked names back into the
''' exclude field.
''' </summary>
Public Class PickerTests
    ' The controls of a dialog of type T.
    Private Function DialogControls(Of T As Control)(dialog As Form) As List(Of T)
        ' Only direct children are searched, so these dialog controls must sit straight on the
        ' form.
        Return dialog.Controls.OfType(Of T).ToList()
    End Function

    <Fact>
    Sub FileButtonStartsInTheFilesFolderAndTakesTheChosenFile()
        Dim folder = NewFolder()
        File.WriteAllText(Path.Combine(folder, "new.xml"), "")
        Using form = Open()
            ' old.xml does not exist; only its folder sets where the dialog starts.
            form.txtiTunesFile.Text = Path.Combine(folder, "old.xml")
            ' A name alone is taken from the folder that the dialog starts in.
            Assert.Equal({"Choose iTunes XML file"}, Dismissing(AddressOf form.BtniTunesFile.PerformClick,
                Sub(dialog)
                    ' The editable name box is the only ComboBox of exactly that type with
                    ' DropDown style, which leaves out derived combo boxes.
                    DialogControls(Of ComboBox)(dialog).Single(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown AndAlso box.GetType() Is GetType(ComboBox)).Text = "new.xml"
                    DialogControls(Of Button)(dialog).Single(Function(button) button.Text = "Open").PerformClick()
                End Sub))
            ' The full path shows that new.xml was resolved in old.xml's folder.
            Assert.Equal(Path.Combine(folder, "new.xml"), form.txtiTunesFile.Text)
            ' With no answer the dialog is closed, and the text stays as it was.
            Dismissing(AddressOf form.BtniTunesFile.PerformClick)
            Assert.Equal(Path.Combine(folder, "new.xml"), form.txtiTunesFile.Text)
        End Using
    End Sub

    <Fact>
    Sub FolderButtonStartsAtTheTargetAndTakesTheChosenFolder()
        ' Mono's folder dialog finds a start folder only inside the home folder.
        Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(folder, "Playlists"))
        Try
            Using form = Open()
                form.txtTargetPath.Text = folder
                Dismissing(AddressOf form.btnTargetPath.PerformClick,
                    Sub(dialog)
                        ' The tree opens on the target folder; expanding its node loads the
                        ' Playlists child so that it can be selected.
                        Dim tree = DialogControls(Of TreeView)(dialog).Single()
                        tree.SelectedNode.Expand()
                        tree.SelectedNode = tree.SelectedNode.Nodes.Cast(Of TreeNode).Single(Function(node) node.Text = "Playlists")
                        DialogControls(Of Button)(dialog).Single(Function(button) button.Text = "OK").PerformClick()
                    End Sub)
                Assert.Equal(Path.Combine(folder, "Playlists"), form.txtTargetPath.Text)
                Dismissing(AddressOf form.btnTargetPath.PerformClick)
                Assert.Equal(Path.Combine(folder, "Playlists"), form.txtTargetPath.Text)
            End Using
        Finally
            ' The folder lies in the home folder, not in temp, so it is removed here even when an
            ' assert fails.
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Sub ListButtonOffersThePlaylistsAndXWritesTheCheckedOnes()
        Using form = Open()
            form.txtiTunesFile.Text = Path.Combine(NewFolder(), "missing.xml")
            Assert.Equal({"Could not open iTunes file!"}, Dismissing(AddressOf form.btnPlaylistExcludes.PerformClick))
            form.GroupBoxClose.PerformClick()
            form.txtiTunesFile.Text = WriteLibrary(NewFolder())
            ' Names in the exclude text are split on the bar and come up checked.
            form.txtPlaylistExcludes.Text = "Chill | Plus"
            Assert.Empty(Dismissing(AddressOf form.btnPlaylistExcludes.PerformClick))
            Dim list = form.CheckedListBox1
            ' Items follow the library's playlist order, without Library while system playlists
            ' are excluded.
            Assert.Equal({"Road Trip", "Chill", "Plus"}, list.Items.Cast(Of String))
            Assert.Equal({"Chill", "Plus"}, list.CheckedItems.Cast(Of String))
            ' The main panel stays disabled while the chooser is open.
            Assert.False(form.Panel1.Enabled)
            ' Unchecking Chill at index 1 and closing writes back only the checked name, Plus.
            list.SetItemChecked(1, False)
            form.GroupBoxClose.PerformClick()
            Assert.Equal("Plus", form.txtPlaylistExcludes.Text)
            Assert.False(form.GroupBox1.Visible)
            Assert.True(form.Panel1.Enabled)
            form.chkExcludeSystemPlaylists.Checked = False
            Assert.Empty(Dismissing(AddressOf form.btnPlaylistExcludes.PerformClick))
            ' With the box cleared, Library heads the list and Plus is still checked from the
            ' exclude text.
            Assert.Equal({"Library", "Road Trip", "Chill", "Plus"}, list.Items.Cast(Of String))
            Assert.Equal({"Plus"}, list.CheckedItems.Cast(Of String))
        End Using
    End Sub
End Class
