' Stand-in for the real add-in (which fills an Excel workbook from the template): the host hands
' Plugin its application object when it loads the add-in, and clsButton prints what a click gave it.
Imports Act.UI
Imports Fenmelix.ACTExpoTools

Public Class Plugin
    Private Shared _Application As ActApplication
    Private Shared ReadOnly _Addon As New FenmelixAddon("Advanced Excel Templates II", 925, FenmelixAddon.ActVersion.Version12, "", "")

    Public Sub OnLoad(application As ActApplication)
        _Application = application
    End Sub

    Public Function ACTAPPL() As ActApplication
        Return _Application
    End Function

    Public Function ThisAddon() As FenmelixAddon
        Return _Addon
    End Function
End Class

Public Class clsButton
    Public Sub Clicked(template As String, autoNumber As String, layoutType As ACTFunctions.TableType)
        Console.WriteLine("Clicked: template={0} autonumber={1} layouttype={2}", template, autoNumber, layoutType)
    End Sub
End Class
