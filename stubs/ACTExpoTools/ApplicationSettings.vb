' Stand-in for the maker's settings helpers (Fenmelix.ACTExpoTools.ApplicationSettings): a named
' string setting with its default value.
Namespace ApplicationSettings
    Public Class StringSetting
        Private ReadOnly _Name As String
        Private ReadOnly _Default As String

        Public Sub New(name As String, defaultValue As String)
            _Name = name
            _Default = defaultValue
        End Sub
    End Class
End Namespace
