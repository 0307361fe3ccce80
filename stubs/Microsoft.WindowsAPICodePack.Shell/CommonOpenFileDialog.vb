' Stand-in for Microsoft.WindowsAPICodePack.Dialogs.CommonOpenFileDialog of the Windows API Code Pack (not
' served by any registry): shows the framework's folder browser, or its open-file dialog when no folder
' is asked for.
Imports System.Windows.Forms

Namespace Microsoft.WindowsAPICodePack.Dialogs
    Public Enum CommonFileDialogResult
        Ok
        Cancel
    End Enum

    Public Class CommonOpenFileDialog
        Public Property Title As String
        Public Property IsFolderPicker As Boolean
        ''' <summary>Kept as set; the framework's dialogs show file-system items only.</summary>
        Public Property AllowNonFileSystemItems As Boolean
        Public Property Multiselect As Boolean
        ''' <summary>Kept as set; the framework's dialogs always show the places list.</summary>
        Public Property ShowPlacesList As Boolean
        Public Property EnsureFileExists As Boolean
        Public Property EnsurePathExists As Boolean
        Public Property DefaultDirectory As String
        Public Property InitialDirectory As String
        ''' <summary>The chosen folder, or the chosen file.</summary>
        Public Property FileName As String

        Public Function ShowDialog() As CommonFileDialogResult
            Dim startDirectory As String = If(String.IsNullOrEmpty(InitialDirectory), DefaultDirectory, InitialDirectory)
            If IsFolderPicker Then
                Using dialog As New FolderBrowserDialog() With {.Description = Title, .SelectedPath = startDirectory}
                    If dialog.ShowDialog() <> DialogResult.OK Then Return CommonFileDialogResult.Cancel
                    FileName = dialog.SelectedPath
                End Using
            Else
                Using dialog As New OpenFileDialog() With {.Title = Title, .InitialDirectory = startDirectory, .Multiselect = Multiselect,
                                                           .CheckFileExists = EnsureFileExists, .CheckPathExists = EnsurePathExists}
                    If dialog.ShowDialog() <> DialogResult.OK Then Return CommonFileDialogResult.Cancel
                    FileName = dialog.FileName
                End Using
            End If
            Return CommonFileDialogResult.Ok
        End Function
    End Class
End Namespace
