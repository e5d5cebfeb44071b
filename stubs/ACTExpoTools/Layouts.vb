' Stand-in for the maker's layout helpers (Fenmelix.ACTExpoTools.Layouts): a layout's table type is
' the entity that the first entity list component on it lists.
Imports System.ComponentModel
Imports Act.UI.Component

Public Module Layouts
    Public Function IdentifyTypeOfLayoutThroughScanning(components As ComponentCollection) As ACTFunctions.TableType
        For Each component As IComponent In components
            If TypeOf component Is MutableEntityListComponent Then Return TableTypeOf(CType(component, MutableEntityListComponent).EntityName)
        Next
        Return ACTFunctions.TableType.Unknown
    End Function
End Module
