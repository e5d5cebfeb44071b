' Stand-in for the maker's add-on descriptor (Fenmelix.ACTExpoTools.FenmelixAddon): the add-on's name,
' its data folder under the user's application data, and the version of the assembly that creates it.
Imports System.Runtime.CompilerServices

Public Class FenmelixAddon
    Public Enum ActVersion
        Version12 = 12
    End Enum

    Public ReadOnly Property DataFolder As String
    Public ReadOnly Property Version As String

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub New(name As String, id As Integer, minimumVersion As ActVersion, key As String, password As String)
        DataFolder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Fenmelix", name)
        Version = Reflection.Assembly.GetCallingAssembly().GetName().Version.ToString()
    End Sub
End Class
