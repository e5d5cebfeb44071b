' Drives clicks end to end: StartHost loads the add-in and hands it an application whose view name
' sets the layout type, then Click presses the inner button on a shown layout. Tests change the
' shared CLSBUTTON_INSTANCE and the Plugins folder, and each restores them in a Finally.
Imports NUnit.Framework
Imports Example
Imports Fenmelix.AdvancedExcelTemplatesII.Button.Component

' Clicks go through the real control on a shown layout, to the add-in stand-in that the build puts
' in Plugins beside this program, the way the example host joins them.
<TestFixture>
Public Class ClickTests
    <Test>
    Public Sub ClickHandsTheAddInTemplateAutoNumberAndTheViewsLayoutType()
        ' The expected Company follows from TableTypeOf: "Company" trimmed of its final y is
        ' "Compan", which is a prefix of "Companies".
        StartHost("Companies")
        Dim button As New AdvExcelTemplatesIIButton With {.Template = "Quote.xlsx", .AutoNumber = "Q-0001"}
        StringAssert.Contains("template=Quote.xlsx autonumber=Q-0001 layouttype=Company", Click(button, LayoutForm(button)))
    End Sub

    <Test>
    Public Sub InTheLayoutDesignerAClickDoesNothing()
        StartHost("Companies")
        Dim button As New AdvExcelTemplatesIIButton With {.Template = "Quote.xlsx"}
        Call New ComponentModel.Design.DesignSurface(GetType(Form)).ComponentContainer.Add(button)
        Assert.AreEqual("", Click(button, LayoutForm(button)))
    End Sub

    <Test>
    Public Sub VersionIsTheAddInsVersion()
        StartHost("Contacts")
        ' FenmelixAddon takes its version from the assembly that constructs it, so the expected
        ' value is read from the add-in DLL in Plugins.
        Assert.AreEqual(Reflection.AssemblyName.GetAssemblyName(PluginsFolder() & "/Fenmelix.AdvancedExcelTemplatesII.DLL").Version.ToString(), New AdvExcelTemplatesIIButton().version)
    End Sub

    <Test>
    Public Sub WithoutClsButtonTheRecordIsSavedAndTheUserIsTold()
        Dim app = StartHost("Contacts")
        Dim button As New AdvExcelTemplatesIIButton()
        ' A type name that does not exist makes creating the click handler fail; the Finally
        ' restores the shared name for the other tests.
        AdvExcelTemplatesIIButton.CLSBUTTON_INSTANCE = "Fenmelix.AdvancedExcelTemplatesII.NoSuchButton"
        Try
            Assert.AreEqual("", Click(button, LayoutForm(button)))
        Finally
            AdvExcelTemplatesIIButton.CLSBUTTON_INSTANCE = "Fenmelix.AdvancedExcelTemplatesII.clsButton"
        End Try
        Assert.AreEqual(1, app.SavedRecordCount)
        Assert.AreEqual("Unable to create an instance of the button!", message)
    End Sub

    <Test>
    Public Sub WithoutTheAddInAClickDoesNothing()
        Dim button As New AdvExcelTemplatesIIButton With {.Template = "Quote.xlsx"}
        Dim form As New Form()
        form.Controls.Add(button)
        ' With Plugins moved away, the add-in cannot load, so a click should print nothing and
        ' show no message box.
        IO.Directory.Move(PluginsFolder(), PluginsFolder() & ".away")
        Try
            Assert.AreEqual("", Click(button, form))
            Assert.IsNull(message)
        Finally
            IO.Directory.Move(PluginsFolder() & ".away", PluginsFolder())
        End Try
    End Sub

    <Test>
    Public Sub ToolboxListsTheButtonUnderItsFriendlyName()
        Assert.AreEqual("Adv Excel Templates II Button", ToolboxLabel(GetType(AdvExcelTemplatesIIButton)))
    End Sub

    Private Function PluginsFolder() As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins")
    End Function

    ' Shows the layout, clicks the control's inner button and returns what the add-in printed; a
    ' message box that the click shows is closed, and its text kept in message.
    Private message As String

    Private Function Click(button As AdvExcelTemplatesIIButton, layout As Form) As String
        Dim output As New IO.StringWriter()
        Dim standardOutput = Console.Out
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms
                                       ' A form whose type has a non-public instance field named
                                       ' msgbox_text is taken to be the message box.
                                       Dim text = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       If text IsNot Nothing Then message = text.GetValue(form) : form.Close() : Exit For
                                   Next
                               End Sub
        message = Nothing
        ' PerformClick only raises Click when the button can be selected, and that needs the
        ' layout shown.
        layout.Show()
        timer.Start()
        Try
            Console.SetOut(output)
            ' A message box from the click runs its own modal loop, which still pumps the timer's
            ' ticks, so the handler above can close it.
            CType(button.Controls(0), Windows.Forms.Button).PerformClick()
        Finally
            Console.SetOut(standardOutput)
            timer.Dispose()
            layout.Dispose()
        End Try
        Return output.ToString()
    End Function
End Class
