' Stand-in for the maker's INI settings library, which is not served: reads and writes one
' INI file, handing the format on to the ini-parser-netstandard package.
Imports IniParser
Imports IniParser.Model

Namespace norroRo.[Class]

    Public Class ini

        Private ReadOnly _path As String

        Public Sub New(ByVal path As String)
            _path = path
        End Sub

        ''' <summary>The value of key in section, or "" when the file, section or key is missing.</summary>
        Public Function ReadValue(ByVal section As String, ByVal key As String) As String
            Dim value As String = Nothing
            If File.Exists(_path) Then Call New FileIniDataParser().ReadFile(_path).TryGetKey(section & "." & key, value)
            Return If(value, "")
        End Function

        ''' <summary>Sets key in section, creating the file and its folder when missing.</summary>
        Public Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)
            Dim parser As New FileIniDataParser()
            Dim data As IniData = If(File.Exists(_path), parser.ReadFile(_path), New IniData())
            data.Sections.AddSection(section)
            data(section)(key) = value
            Directory.CreateDirectory(Path.GetDirectoryName(_path))
            parser.WriteFile(_path, data)
        End Sub

    End Class

End Namespace
