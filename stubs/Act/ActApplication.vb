' Stand-in for the CRM host's application object (Act.UI.ActApplication): it knows the name of its
' current view and counts the saves of the current record, so a caller can see that one happened.
Namespace Act.UI
    Public Class ActApplication
        Public Property CurrentViewName As String
        Public Property SavedRecordCount As Integer

        Public Sub SaveCurrentRecord()
            SavedRecordCount += 1
        End Sub
    End Class
End Namespace
