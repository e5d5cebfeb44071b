' Wraps one Windows Forms button in a user control so a layout can host it, forwarding appearance
' properties straight to that button and keeping it sized to the control. It also stores two
' strings, the template path and the auto-numbering scheme, which a derived component reads when
' the button is clicked. Appearance values live only in the inner button, while the two behaviour
' strings live in private fields.
Imports System.ComponentModel
Imports Act.UI.Component
Imports Act.Framework.ComponentModel

Public Class ADEButtonCtl

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' This control works best when resizing its only child Button1 manually.
    ''' </summary>
    Private Sub ADEButtonCtl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The inner button sits at the origin, so copying the control's size makes it fill the
        ' control; without this, resizing on a layout would leave the button at its designer size
        ' of 104 by 32.
        Button1.Size = Me.Size
    End Sub
    ''' <summary>
    ''' Each appearance property is a pass-through: getting reads the inner button and setting
    ''' writes it, so there is no separate copy to keep in sync.
    ''' </summary>
    <DescriptionAttribute("Determines the display of the control when users move the mouse over the control and click."), _
    CategoryAttribute("Appearance")> Public Property FlatStyle() AS System.Windows.Forms.FlatStyle
        get
            return Button1.FlatStyle
        end get
        set(Byval FS AS System.Windows.Forms.FlatStyle)
            Button1.FlatStyle = FS
        end set
    end property

    <CategoryAttribute("Appearance"), _
    DescriptionAttribute("The text that will be displayed on the face of the button.")> Public Property ButtonText() AS String
        Get
            return Button1.Text
        end get
        Set(Byval value AS String)
            Button1.Text = value
        end set
    End Property
    <CategoryAttribute("Appearance"), _
    DescriptionAttribute("The image that will be displayed on the face of the button.")> Public Property Image() AS System.Drawing.Image
        Get
            return Button1.Image
        end get
        Set(Byval value AS System.Drawing.Image)
            Button1.Image = value
        end set
    End Property

    <CategoryAttribute("Appearance"), _
    DescriptionAttribute("The alignement of the image that will be displayed in the face of the button.")> Public Property ImageAlign() AS System.Drawing.ContentAlignment
        Get
            return Button1.ImageAlign
        end get
        Set(Byval value AS System.Drawing.ContentAlignment)
            Button1.ImageAlign = value
        end set
    End Property
    <CategoryAttribute("Appearance"), _
    DescriptionAttribute("The alignement of the text that will be displayed in the face of the botton.")> Public Property TextAlign() AS System.Drawing.ContentAlignment
        Get
            return Button1.TextAlign
        end get
        Set(Byval value AS System.Drawing.ContentAlignment)
            Button1.TextAlign = value
        end set
    End Property
    Private _Template As String
    ''' <summary>
    ''' The file name editor lets the template be picked as a file path in the property grid.
    ''' </summary>
    <Editor(GetType(System.Windows.Forms.Design.FileNameEditor), _
    GetType(System.Drawing.Design.UITypeEditor)), _
    CategoryAttribute("Behavior"), _
    DescriptionAttribute("The template to run when clicking the button.")> Public Property Template() As String
        Get
            Return _Template
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing is ignored and keeps the previous value, while an empty string is
            ' stored as given.
            If Not value Is Nothing Then
                _Template = value
            End If
        End Set
    End Property

    Private _AutoNumber As String

    <Editor(GetType(AutoNumberEditor), _
    GetType(System.Drawing.Design.UITypeEditor)), _
    CategoryAttribute("Behavior"), _
    DescriptionAttribute("The autonumberign scheme to use when running the template.")> Public Property AutoNumber() As String
        Get
            Return _AutoNumber
        End Get
        Set(ByVal value As String)
            ' Same rule as the template: Nothing leaves the stored scheme unchanged.
            If Not value Is Nothing Then
                _AutoNumber = value
            End If
        End Set
    End Property
End Class
