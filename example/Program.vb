' The host's part and no more: it starts the application on a view, loads the add-in from its
' Plugins folder and hands it the application, then shows the button on a layout ("run"), or sites
' it in a layout designer beside an entity list ("design").
Imports System.ComponentModel.Design
Imports System.Drawing
Imports Act.UI
Imports Act.UI.Component
Imports Act.Shared.ComponentModel
Imports Fenmelix.AdvancedExcelTemplatesII.Button.Component

Public Module Program
    Public Function Main(args As String()) As Integer
        If args.Length = 5 AndAlso args(0) = "run" Then
            StartHost(args(1))
            Application.Run(LayoutForm(New AdvExcelTemplatesIIButton With {.ButtonText = args(2), .Template = args(3), .AutoNumber = args(4)}))
        ElseIf args.Length = 2 AndAlso args(0) = "design" Then
            Application.Run(DesignerForm(args(1)))
        Else
            Console.Error.WriteLine("usage: Example.exe run VIEW TEXT TEMPLATE AUTONUMBER | design ENTITY")
            Return 2
        End If
        Return 0
    End Function

    Public Function StartHost(view As String) As ActApplication
        Dim app As New ActApplication With {.CurrentViewName = view}
        Dim addIn = Reflection.Assembly.LoadFrom(My.Application.Info.DirectoryPath & "\Plugins\" & AdvExcelTemplatesIIButton.PLUGIN_DLL)
        addIn.CreateInstance(AdvExcelTemplatesIIButton.PLUGIN_INSTANCE).OnLoad(app)
        Return app
    End Function

    Public Function LayoutForm(button As AdvExcelTemplatesIIButton) As Form
        Dim form As New Form With {.Text = "Layout"}
        button.SetBounds(12, 12, 200, 40)
        form.Controls.Add(button)
        form.Controls.Add(New Label With {.Location = New Point(12, 64), .AutoSize = True, .Text = "Add-in version " & button.version})
        Return form
    End Function

    Public Function DesignerForm(entity As String) As Form
        Dim surface As New DesignSurface(GetType(Form))
        Dim button As New AdvExcelTemplatesIIButton()
        surface.ComponentContainer.Add(New MutableEntityListComponent With {.EntityName = entity})
        surface.ComponentContainer.Add(button)
        Dim form As New Form With {.Text = "Layout designer", .Size = New Size(420, 520)}
        form.Controls.Add(New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = button})
        form.Controls.Add(New Label With {.Dock = DockStyle.Top, .Text = "Toolbox: " & ToolboxLabel(GetType(AdvExcelTemplatesIIButton)) & "    LayoutType: " & button.LayoutType.ToString()})
        Return form
    End Function

    ' The layout toolbox lists a control that carries LayoutToolboxItemFriendlyNameAttribute under the
    ' name that its shared LayoutToolboxFriendlyName property gives.
    Public Function ToolboxLabel(type As Type) As String
        If Not type.IsDefined(GetType(LayoutToolboxItemFriendlyNameAttribute), True) Then Return type.Name
        Return type.GetProperty("LayoutToolboxFriendlyName").GetValue(Nothing, Nothing)
    End Function
End Module
