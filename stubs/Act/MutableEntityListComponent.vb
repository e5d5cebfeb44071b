' Stand-in for the CRM host's entity list component (Act.UI.Component.MutableEntityListComponent):
' placed on a layout, it names the entity (Contact, Company, Group, Opportunity) that it lists.
Namespace Act.UI.Component
    Public Class MutableEntityListComponent
        Inherits System.ComponentModel.Component

        Public Property EntityName As String
    End Class
End Namespace
