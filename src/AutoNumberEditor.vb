' Edits the AutoNumber scheme from the property grid: a modal editor that asks for the scheme,
' prefilled with the current value. An empty answer, which is also what Cancel gives, keeps the
' current value.
Imports System.ComponentModel

Public Class AutoNumberEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
        Dim answer As String = InputBox("Auto-numbering scheme:", "AutoNumber", value)
        If answer = "" Then Return value
        Return answer
    End Function
End Class
