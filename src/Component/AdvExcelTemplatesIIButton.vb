' Implements the layout toolbox button that, when clicked, loads a plugin assembly from the
' application's Plugins folder, creates a handler object from it by type name and passes it the
' template, auto-number scheme and layout type. The assembly, application object, addon object and
' layout type are each resolved lazily on first read and cached, with failures swallowed so a
' missing plugin leaves the value Nothing instead of throwing. Calls into plugin objects are late
' bound, so their members are matched by name at run time.
Imports System.ComponentModel
Imports Act.UI
Imports Act.UI.Component
Imports ACTF = Fenmelix.ACTExpoTools.ACTFunctions
Imports EXPOL = Fenmelix.ACTExpoTools.Layouts
Imports Act.Shared.ComponentModel
Imports Act.Framework.ComponentModel


Namespace Component
<CustomControlAttribute(True), _
TabableAttribute(True), _
LayoutToolboxItemFriendlyNameAttribute, _
ToolboxItemFilterAttribute("Standard"), _
Designer(GetType(System.Windows.Forms.Design.ControlDesigner))> _
Public Class AdvExcelTemplatesIIButton
    Inherits ADEButtonCtl

    'Constants
    Public Shared CLSBUTTON_INSTANCE As String = "Fenmelix.AdvancedExcelTemplatesII.clsButton"
    Public Shared PLUGIN_INSTANCE As String = "Fenmelix.AdvancedExcelTemplatesII.Plugin"

    Public Shared PLUGIN_DLL As String = "Fenmelix.AdvancedExcelTemplatesII.DLL"

    ' Private member variable
    Private _ACTAPPL As ActApplication
    Private _Addon As Object
    Dim dataSource As MutableEntityListComponent
    Dim ListManager As CurrencyManager
    Dim _Field As DBFieldDescriptor
    Private _LayoutType As ACTF.TableType
    Private _Plugin As System.Reflection.Assembly = Nothing

    Public Sub New()
        MyBase.New()
        'Have to do this because no designer available
        If Not Me.DesignMode Then

            ' The click handler is attached here in code. The control is not sited yet, so
            ' DesignMode is always False here; the click itself checks it, so clicking the button
            ' on a layout being edited does nothing.
            AddHandler Button1.Click, AddressOf Button_Click
        End If

    End Sub

    Public Sub Button_Click(sender As Object, e As EventArgs)

        If Not Me.DesignMode AndAlso Not Plugin Is Nothing Then
            Dim aclsButton As Object = Nothing
            Try
                aclsButton = Plugin.CreateInstance(CLSBUTTON_INSTANCE)
            Catch ex As Exception
            End Try
            ' Assembly.CreateInstance returns Nothing when the type is not found, and exceptions
            ' are swallowed above, so either failure falls through to the retry path.
            If Not aclsButton Is Nothing Then
                aclsButton.Clicked(Template, AutoNumber, LayoutType)
            Else

                ' Before retrying, the current record is saved through the application object,
                ' then creation is attempted once more; only if that second attempt also yields
                ' Nothing is the user shown a message.
                Try
                    ACTF.SaveCurrentRecord(ACTAPPL)
                Catch ex As Exception
                End Try

                Try
                    aclsButton = Plugin.CreateInstance(CLSBUTTON_INSTANCE)
                Catch ex As Exception
                End Try
                If Not aclsButton Is Nothing Then
                    aclsButton.Clicked(Template, AutoNumber, LayoutType)
                Else
                    MsgBox("Unable to create an instance of the button!")
                End If
            End If
        End If
    End Sub


    'Ensures that the control has a minimum size to draw, so that it can be 'worked with'
    Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As System.Windows.Forms.BoundsSpecified)
        ' Clamps each dimension to at least 4 pixels, so for example a requested 0 by 2 becomes 4
        ' by 4, while position and the specified flags pass through unchanged.
        If width < 4 Then width = 4
        If height < 4 Then height = 4
        MyBase.SetBoundsCore(x, y, width, height, specified)
    End Sub

    'Friendly name in Layouts designer toolbox
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Adv Excel Templates II Button"
        End Get
    End Property

    Public ReadOnly Property version As String
        Get
            Return ThisAddon.Version
        End Get
    End Property
    ReadOnly Property ACTAPPL As ActApplication
        Get
            ' Cached once a non-Nothing value is obtained; while the plugin is absent or the call
            ' fails, each read tries again.
            If _ACTAPPL Is Nothing Then
                Try
                    If Not Plugin Is Nothing Then
                        Dim aclsPlugin As Object = Plugin.CreateInstance(PLUGIN_INSTANCE)
                        _ACTAPPL = aclsPlugin.ACTAPPL()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _ACTAPPL
        End Get
    End Property
    ReadOnly Property ThisAddon() As Object
        Get
            If _Addon Is Nothing Then
                Try
                    If Not Plugin Is Nothing Then
                        Dim aclsPlugin As Object = Plugin.CreateInstance(PLUGIN_INSTANCE)
                        _Addon = aclsPlugin.ThisAddon()
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _Addon

        End Get
    End Property

    ReadOnly Property Plugin As System.Reflection.Assembly
        Get
            If _Plugin Is Nothing Then
                Try
                    ' Looks for the assembly under a Plugins subfolder of the host application's
                    ' directory; if the file is not there, Nothing is returned and the check
                    ' repeats on the next read.
                    Dim fiPlugin As New IO.FileInfo(My.Application.Info.DirectoryPath & "\Plugins\" & PLUGIN_DLL)
                    If fiPlugin.Exists Then
                        _Plugin = System.Reflection.Assembly.LoadFrom(fiPlugin.FullName)
                    End If
                Catch ex As Exception
                End Try
            End If
            Return _Plugin
        End Get

    End Property
    ReadOnly Property LayoutType() As ACTF.TableType
        Get
            ' Comparing with Nothing tests against the enum's zero value, so a detected type equal
            ' to zero is not treated as cached and is detected again on each read.
            If _LayoutType = Nothing Then
                Try
                    ' In the designer the type is inferred by scanning the components of the
                    ' site's container; at run time it comes from the current view through the
                    ' application object.
                    If Me.DesignMode Then
                        _LayoutType = ACTExpoTools.Layouts.IdentifyTypeOfLayoutThroughScanning(Me.Site.Container.Components)
                        'that may not work, depending on the object hierarchy.  If I have a "nested container" of some kind, with objects on it, then I am assuming
                        'the scanning of 'Site.Container.Components' Is only scanning the top level... therefore it probably won't recognize recurse through the nested container
                        'and find the components on it.
                    Else
                        _LayoutType = ACTF.GetTableTypeFromView(ACTAPPL)
                    End If
                Catch ex As Exception

                End Try
            End If
            Return _LayoutType
        End Get
    End Property

End Class
End Namespace
