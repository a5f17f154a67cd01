' Stand-in for the outside FolderBrowserDialogEx library, which no package registry serves here.
' It holds only the members that Form1 calls, and hands the work on to
' System.Windows.Forms.FolderBrowserDialog.
Namespace FolderBrowserDialogEx

    Public Class OpenFolderDialog
        Implements IDisposable

        Private ReadOnly dialog As New FolderBrowserDialog

        ' The folder the dialog starts in.
        Public Property InitialFolder As String

        ' The folder chosen with OK.
        Public ReadOnly Property Folder As String
            Get
                Return dialog.SelectedPath
            End Get
        End Property

        Public Function ShowDialog(owner As IWin32Window) As DialogResult
            dialog.SelectedPath = InitialFolder
            Return dialog.ShowDialog(owner)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            dialog.Dispose()
        End Sub
    End Class
End Namespace
