' Stand-in for the maker's host helpers (Fenmelix.ACTExpoTools.ACTFunctions): the table type of the
' host's current view, and saving the host's current record.
Imports Act.UI

Public Module ACTFunctions
    Public Enum TableType
        Unknown = 0
        Contact
        Company
        Group
        Opportunity
    End Enum

    Public Sub SaveCurrentRecord(application As ActApplication)
        application.SaveCurrentRecord()
    End Sub

    Public Function GetTableTypeFromView(application As ActApplication) As TableType
        Return TableTypeOf(application.CurrentViewName)
    End Function

    ' An entity or view name ("Company", "Companies", "Contact Detail") gives the table whose name it
    ' starts with, singular or plural.
    Friend Function TableTypeOf(name As String) As TableType
        For Each type As TableType In [Enum].GetValues(GetType(TableType))
            If type <> TableType.Unknown AndAlso name IsNot Nothing AndAlso name.StartsWith(type.ToString().TrimEnd("y"c), StringComparison.OrdinalIgnoreCase) Then Return type
        Next
        Return TableType.Unknown
    End Function
End Module
