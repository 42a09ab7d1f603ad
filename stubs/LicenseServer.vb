' Stand-in for the maker's licence server, which can't be had here: it refuses every key.
Namespace norroRo.[Class]

    Public Module LicenseServer

        Public Function IsValidKey(ByVal key As String) As Boolean
            Return False
        End Function

    End Module

End Namespace
