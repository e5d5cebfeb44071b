' Stand-in for the CRM host's layout designer attributes (Act.Shared.ComponentModel): whether a class
' is a custom control, whether it takes part in tab order, and that the layout toolbox lists it under
' the name that its shared LayoutToolboxFriendlyName property gives.
Namespace Act.Shared.ComponentModel
    <AttributeUsage(AttributeTargets.Class)>
    Public Class CustomControlAttribute
        Inherits Attribute

        Public ReadOnly Property IsCustomControl As Boolean

        Public Sub New(isCustomControl As Boolean)
            Me.IsCustomControl = isCustomControl
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class TabableAttribute
        Inherits Attribute

        Public ReadOnly Property Tabable As Boolean

        Public Sub New(tabable As Boolean)
            Me.Tabable = tabable
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class LayoutToolboxItemFriendlyNameAttribute
        Inherits Attribute
    End Class
End Namespace
