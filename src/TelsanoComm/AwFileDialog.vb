Namespace Global.Telsano.IO

    ''' <summary>
    ''' The open and save file dialogs; each returns the chosen path, or "" when cancelled.
    ''' </summary>
    Public Class AwFileDialog

        Public Shared Function GetOpenFileName(ByVal title As String, ByVal initialDirectory As String, ByVal filter As String) As String
            ' The open dialog gets an empty file name, so no name is filled in when it opens.
            Return showDialog(New OpenFileDialog(), title, initialDirectory, "", filter)
        End Function

        Public Shared Function GetSaveFileName(ByVal title As String, ByVal initialDirectory As String, ByVal fileName As String, ByVal filter As String) As String
            Return showDialog(New SaveFileDialog(), title, initialDirectory, fileName, filter)
        End Function

        ''' <summary>
        ''' Takes ownership of the new dialog from either caller. The filter must be
        ''' "description|pattern" pairs, or setting Filter throws.
        ''' </summary>
        Private Shared Function showDialog(ByVal dialog As FileDialog, ByVal title As String, ByVal initialDirectory As String, ByVal fileName As String, ByVal filter As String) As String
            ' The dialog is disposed on every exit, including the Return inside.
            Using dialog
                dialog.Title = title
                dialog.InitialDirectory = initialDirectory
                dialog.FileName = fileName
                dialog.Filter = filter
                ' Only OK returns the chosen path. Cancel or closing the dialog falls through to
                ' the empty result.
                If dialog.ShowDialog() = DialogResult.OK Then
                    Return dialog.FileName
                End If
            End Using
            Return ""
        End Function

    End Class

End Namespace
