' Stand-in for the CRM host's database field descriptor (Act.Framework.ComponentModel.DBFieldDescriptor);
' the button only declares a field of this type.
Namespace Act.Framework.ComponentModel
    Public Class DBFieldDescriptor
    End Class
End Namespace
