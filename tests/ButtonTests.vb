' Checks the button control without the add-in: its 4 by 4 size floor, Template and AutoNumber
' ignoring Nothing, the layout type read from an entity list on the same design surface, and the
' AutoNumber editor keeping the value on an empty answer.
Imports System.ComponentModel.Design
Imports System.Drawing
Imports NUnit.Framework
Imports Act.UI.Component
Imports Fenmelix.ACTExpoTools.ACTFunctions
Imports Fenmelix.AdvancedExcelTemplatesII.Button.Component

<TestFixture>
Public Class ButtonTests
    <Test>
    Public Sub NeverSmallerThanFourByFourAndInnerButtonFillsIt()
        Dim button As New AdvExcelTemplatesIIButton()
        ' Both sides of (0, 2) lie below the floor, so each is expected to come out as 4.
        button.Size = New Size(0, 2)
        Assert.AreEqual(New Size(4, 4), button.Size)
        button.Size = New Size(150, 50)
        ' Controls(0) is the inner button, and it is expected to take the outer size exactly.
        Assert.AreEqual(New Size(150, 50), button.Controls(0).Size)
    End Sub

    <Test>
    Public Sub TemplateAndAutoNumberKeepTheirValueWhenSetToNothing()
        Dim button As New AdvExcelTemplatesIIButton With {.Template = "Quote.xlsx", .AutoNumber = "Q-0001"}
        button.Template = Nothing
        button.AutoNumber = Nothing
        Assert.AreEqual("Quote.xlsx", button.Template)
        Assert.AreEqual("Q-0001", button.AutoNumber)
    End Sub

    <Test>
    Public Sub InDesignModeLayoutTypeIsTheEntityListedBesideIt()
        Assert.AreEqual(TableType.Company, DesignedButton(New MutableEntityListComponent With {.EntityName = "Company"}).LayoutType)
        Assert.AreEqual(TableType.Unknown, DesignedButton().LayoutType)
    End Sub

    <Test>
    Public Sub AutoNumberEditorKeepsTheSchemeWhenTheAnswerIsEmpty()
        ' InputBox blocks on a modal dialog, so the timer closes the first open form after about
        ' 100 ms; with no answer given, the value passed in should come back.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub() If Application.OpenForms.Count > 0 Then Application.OpenForms(0).Close()
        timer.Start()
        Try
            Assert.AreEqual("Q-0001", New Fenmelix.AdvancedExcelTemplatesII.Button.AutoNumberEditor().EditValue(Nothing, Nothing, "Q-0001"))
        Finally
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The button is added last, so any entity list is already in the container when the button
    ''' joins it.
    ''' </summary>
    Private Function DesignedButton(ParamArray components As ComponentModel.IComponent()) As AdvExcelTemplatesIIButton
        Dim surface As New DesignSurface(GetType(Form))
        Dim button As New AdvExcelTemplatesIIButton()
        For Each component In components
            surface.ComponentContainer.Add(component)
        Next
        surface.ComponentContainer.Add(button)
        Return button
    End Function
End Class
