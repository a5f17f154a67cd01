Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btnProcess = New System.Windows.Forms.Button()
        Me.lblVerInfo2 = New System.Windows.Forms.Label()
        Me.lblVerInfo3 = New System.Windows.Forms.Label()
        Me.lblVerInfo1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBoxClose = New System.Windows.Forms.Button()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.btnSaveSettings = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtPreM3UHeader = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPlaylistExcludes = New System.Windows.Forms.TextBox()
        Me.btnTargetPath = New System.Windows.Forms.Button()
        Me.BtniTunesFile = New System.Windows.Forms.Button()
        Me.btnPlaylistExcludes = New System.Windows.Forms.Button()
        Me.chkExcludeSystemPlaylists = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkSwapSlashes = New System.Windows.Forms.CheckBox()
        Me.chkReplaceHTML = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPathTransforms = New System.Windows.Forms.TextBox()
        Me.chkRemoveExistingM3Us = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTargetPath = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtiTunesFile = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnProcess
        '
        Me.btnProcess.Location = New System.Drawing.Point(233, 272)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(370, 48)
        Me.btnProcess.TabIndex = 3
        Me.btnProcess.Text = "Process iTunes XML to Playlists"
        Me.btnProcess.UseVisualStyleBackColor = True
        '
        'lblVerInfo2
        '
        Me.lblVerInfo2.AutoSize = True
        Me.lblVerInfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVerInfo2.Location = New System.Drawing.Point(371, 24)
        Me.lblVerInfo2.Name = "lblVerInfo2"
        Me.lblVerInfo2.Size = New System.Drawing.Size(134, 13)
        Me.lblVerInfo2.TabIndex = 7
        Me.lblVerInfo2.Text = "Sam Example, 20210802"
        '
        'lblVerInfo3
        '
        Me.lblVerInfo3.AutoSize = True
        Me.lblVerInfo3.Location = New System.Drawing.Point(54, 46)
        Me.lblVerInfo3.Name = "lblVerInfo3"
        Me.lblVerInfo3.Size = New System.Drawing.Size(57, 13)
        Me.lblVerInfo3.TabIndex = 10
        Me.lblVerInfo3.Text = "lblVerInfo3"
        Me.lblVerInfo3.Visible = False
        '
        'lblVerInfo1
        '
        Me.lblVerInfo1.AutoSize = True
        Me.lblVerInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVerInfo1.Location = New System.Drawing.Point(371, 9)
        Me.lblVerInfo1.Name = "lblVerInfo1"
        Me.lblVerInfo1.Size = New System.Drawing.Size(107, 13)
        Me.lblVerInfo1.TabIndex = 12
        Me.lblVerInfo1.Text = "iTunesXMLtoM3U"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.InitialDirectory = "textbox2.text"
        Me.OpenFileDialog1.Title = "Output path for .m3u playlists"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.GroupBoxClose)
        Me.GroupBox1.Controls.Add(Me.CheckedListBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(502, 37)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(284, 342)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Location = New System.Drawing.Point(3, 6)
        Me.Button3.Margin = New System.Windows.Forms.Padding(0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(250, 23)
        Me.Button3.TabIndex = 25
        Me.Button3.Text = "Check Playlists to EXCLUDE"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'GroupBoxClose
        '
        Me.GroupBoxClose.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.GroupBoxClose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBoxClose.FlatAppearance.BorderSize = 2
        Me.GroupBoxClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBoxClose.Location = New System.Drawing.Point(254, 5)
        Me.GroupBoxClose.Name = "GroupBoxClose"
        Me.GroupBoxClose.Size = New System.Drawing.Size(27, 26)
        Me.GroupBoxClose.TabIndex = 24
        Me.GroupBoxClose.Text = "X"
        Me.GroupBoxClose.UseVisualStyleBackColor = False
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(3, 30)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(279, 304)
        Me.CheckedListBox1.TabIndex = 23
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.Location = New System.Drawing.Point(351, 226)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Size = New System.Drawing.Size(142, 27)
        Me.btnSaveSettings.TabIndex = 30
        Me.btnSaveSettings.Text = "Save Settings"
        Me.btnSaveSettings.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtPreM3UHeader)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtPlaylistExcludes)
        Me.Panel1.Controls.Add(Me.btnSaveSettings)
        Me.Panel1.Controls.Add(Me.btnTargetPath)
        Me.Panel1.Controls.Add(Me.BtniTunesFile)
        Me.Panel1.Controls.Add(Me.btnPlaylistExcludes)
        Me.Panel1.Controls.Add(Me.chkExcludeSystemPlaylists)
        Me.Panel1.Controls.Add(Me.btnProcess)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.chkSwapSlashes)
        Me.Panel1.Controls.Add(Me.chkReplaceHTML)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtPathTransforms)
        Me.Panel1.Controls.Add(Me.chkRemoveExistingM3Us)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtTargetPath)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtiTunesFile)
        Me.Panel1.Location = New System.Drawing.Point(6, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(844, 345)
        Me.Panel1.TabIndex = 32
        '
        'txtPreM3UHeader
        '
        Me.txtPreM3UHeader.Location = New System.Drawing.Point(611, 223)
        Me.txtPreM3UHeader.Name = "txtPreM3UHeader"
        Me.txtPreM3UHeader.Size = New System.Drawing.Size(230, 20)
        Me.txtPreM3UHeader.TabIndex = 46
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(355, 321)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 13)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "Auto-run using /R argument"
        '
        'txtPlaylistExcludes
        '
        Me.txtPlaylistExcludes.Location = New System.Drawing.Point(48, 177)
        Me.txtPlaylistExcludes.Name = "txtPlaylistExcludes"
        Me.txtPlaylistExcludes.Size = New System.Drawing.Size(793, 20)
        Me.txtPlaylistExcludes.TabIndex = 39
        '
        'btnTargetPath
        '
        Me.btnTargetPath.Image = Global.iTunesXMLtoM3U.My.Resources.Resources.Folder1616
        Me.btnTargetPath.Location = New System.Drawing.Point(12, 75)
        Me.btnTargetPath.Name = "btnTargetPath"
        Me.btnTargetPath.Size = New System.Drawing.Size(31, 22)
        Me.btnTargetPath.TabIndex = 44
        Me.btnTargetPath.UseVisualStyleBackColor = True
        '
        'BtniTunesFile
        '
        Me.BtniTunesFile.Image = Global.iTunesXMLtoM3U.My.Resources.Resources.File1414
        Me.BtniTunesFile.Location = New System.Drawing.Point(12, 25)
        Me.BtniTunesFile.Name = "BtniTunesFile"
        Me.BtniTunesFile.Size = New System.Drawing.Size(31, 22)
        Me.BtniTunesFile.TabIndex = 43
        Me.BtniTunesFile.UseVisualStyleBackColor = True
        '
        'btnPlaylistExcludes
        '
        Me.btnPlaylistExcludes.Image = Global.iTunesXMLtoM3U.My.Resources.Resources.List1414
        Me.btnPlaylistExcludes.Location = New System.Drawing.Point(11, 175)
        Me.btnPlaylistExcludes.Name = "btnPlaylistExcludes"
        Me.btnPlaylistExcludes.Size = New System.Drawing.Size(31, 22)
        Me.btnPlaylistExcludes.TabIndex = 42
        Me.btnPlaylistExcludes.UseVisualStyleBackColor = True
        '
        'chkExcludeSystemPlaylists
        '
        Me.chkExcludeSystemPlaylists.AutoSize = True
        Me.chkExcludeSystemPlaylists.Checked = True
        Me.chkExcludeSystemPlaylists.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExcludeSystemPlaylists.Location = New System.Drawing.Point(29, 203)
        Me.chkExcludeSystemPlaylists.Name = "chkExcludeSystemPlaylists"
        Me.chkExcludeSystemPlaylists.Size = New System.Drawing.Size(258, 17)
        Me.chkExcludeSystemPlaylists.TabIndex = 41
        Me.chkExcludeSystemPlaylists.Text = "Exclude system playlists (Library, Downloads, etc)"
        Me.chkExcludeSystemPlaylists.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(48, 161)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 13)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Exclude Playlists"
        '
        'chkSwapSlashes
        '
        Me.chkSwapSlashes.AutoSize = True
        Me.chkSwapSlashes.Checked = True
        Me.chkSwapSlashes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSwapSlashes.Location = New System.Drawing.Point(29, 272)
        Me.chkSwapSlashes.Name = "chkSwapSlashes"
        Me.chkSwapSlashes.Size = New System.Drawing.Size(137, 17)
        Me.chkSwapSlashes.TabIndex = 38
        Me.chkSwapSlashes.Text = "Swap  / for \ in output?"
        Me.chkSwapSlashes.UseVisualStyleBackColor = True
        '
        'chkReplaceHTML
        '
        Me.chkReplaceHTML.AutoSize = True
        Me.chkReplaceHTML.Checked = True
        Me.chkReplaceHTML.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReplaceHTML.Location = New System.Drawing.Point(29, 249)
        Me.chkReplaceHTML.Name = "chkReplaceHTML"
        Me.chkReplaceHTML.Size = New System.Drawing.Size(226, 17)
        Me.chkReplaceHTML.TabIndex = 37
        Me.chkReplaceHTML.Text = "Replace HTML coding with regular chars?"
        Me.chkReplaceHTML.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(48, 111)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 13)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Output path transform PAIRS"
        '
        'txtPathTransforms
        '
        Me.txtPathTransforms.Location = New System.Drawing.Point(48, 127)
        Me.txtPathTransforms.Name = "txtPathTransforms"
        Me.txtPathTransforms.Size = New System.Drawing.Size(793, 20)
        Me.txtPathTransforms.TabIndex = 35
        '
        'chkRemoveExistingM3Us
        '
        Me.chkRemoveExistingM3Us.AutoSize = True
        Me.chkRemoveExistingM3Us.Location = New System.Drawing.Point(29, 226)
        Me.chkRemoveExistingM3Us.Name = "chkRemoveExistingM3Us"
        Me.chkRemoveExistingM3Us.Size = New System.Drawing.Size(238, 17)
        Me.chkRemoveExistingM3Us.TabIndex = 34
        Me.chkRemoveExistingM3Us.Text = "Remove all existing .m3u in target folder first?"
        Me.chkRemoveExistingM3Us.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(48, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(151, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "Target path to create .m3u's in"
        '
        'txtTargetPath
        '
        Me.txtTargetPath.Location = New System.Drawing.Point(48, 77)
        Me.txtTargetPath.Name = "txtTargetPath"
        Me.txtTargetPath.Size = New System.Drawing.Size(793, 20)
        Me.txtTargetPath.TabIndex = 32
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(48, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "iTunes XML file to parse"
        '
        'txtiTunesFile
        '
        Me.txtiTunesFile.Location = New System.Drawing.Point(48, 27)
        Me.txtiTunesFile.Name = "txtiTunesFile"
        Me.txtiTunesFile.Size = New System.Drawing.Size(793, 20)
        Me.txtiTunesFile.TabIndex = 30
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(611, 205)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "PreM3UHeader"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(856, 390)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblVerInfo1)
        Me.Controls.Add(Me.lblVerInfo3)
        Me.Controls.Add(Me.lblVerInfo2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "iTunesXMLtoM3U"
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnProcess As Button
    Friend WithEvents lblVerInfo2 As Label
    Friend WithEvents lblVerInfo3 As Label
    Friend WithEvents lblVerInfo1 As Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents OpenFileDialog2 As OpenFileDialog
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents CheckedListBox1 As CheckedListBox
    Friend WithEvents Button3 As Button
    Friend WithEvents GroupBoxClose As Button
    Friend WithEvents btnSaveSettings As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtPlaylistExcludes As TextBox
    Friend WithEvents btnTargetPath As Button
    Friend WithEvents BtniTunesFile As Button
    Friend WithEvents btnPlaylistExcludes As Button
    Friend WithEvents chkExcludeSystemPlaylists As CheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents chkSwapSlashes As CheckBox
    Friend WithEvents chkReplaceHTML As CheckBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtPathTransforms As TextBox
    Friend WithEvents chkRemoveExistingM3Us As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtTargetPath As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtiTunesFile As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtPreM3UHeader As TextBox
    Friend WithEvents Label3 As Label
End Class
