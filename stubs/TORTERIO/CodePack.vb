' Stand-in for the Windows API Code Pack's folder dialog (Microsoft.WindowsAPICodePack.Dialogs), which NuGet does
' not serve here: a CommonOpenFileDialog over WinForms' FolderBrowserDialog, for folder picking only.
Namespace Microsoft.WindowsAPICodePack.Dialogs

    Public Enum CommonFileDialogResult
        None = 0
        Ok = 1
        Cancel = 2
    End Enum

    Public Class CommonOpenFileDialog
        Public Property IsFolderPicker As Boolean
        Public Property FileName As String

        Public Function ShowDialog() As CommonFileDialogResult
            Using dlg As New FolderBrowserDialog
                If dlg.ShowDialog() <> DialogResult.OK Then Return CommonFileDialogResult.Cancel
                FileName = dlg.SelectedPath
                Return CommonFileDialogResult.Ok
            End Using
        End Function
    End Class

End Namespace
