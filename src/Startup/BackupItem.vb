Namespace Startup

    ''' <summary>A file on disk and the name of its entry in a backup archive.</summary>
    Friend Class BackupItem

        Friend Path As String
        Friend EntryName As String

        Friend Sub New(ByVal path As String, ByVal entryName As String)
            Me.Path = path
            Me.EntryName = entryName
        End Sub

    End Class

End Namespace
