' Builds the fixed control tree for a user control at "~/controles/control_pos_carga2.ascx", on
' top of the privivan base class that declares its fields. When the framework initializes the
' control, a single UpdatePanel is added to it. The panel's content template fills it with a label
' and a button, separated by line-break literals. Each built control is stored in its matching
' inherited field so the base class can work with it after construction.
Imports privivan
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class controles_control_pos_carga2_ascx
        Inherits Global.privivan.controles_control_pos_carga2

        ''' <summary>
        ''' Shared across all instances and set true on the first construction; nothing in this
        ''' class reads it otherwise.
        ''' </summary>
        Private Shared __initialized As Boolean

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' The control's virtual path, which the framework uses as the base for resolving
            ' relative URLs.
            Me.AppRelativeVirtualPath = "~/controles/control_pos_carga2.ascx"
            If Not controles_control_pos_carga2_ascx.__initialized Then
                controles_control_pos_carga2_ascx.__initialized = True
            End If
        End Sub

        ''' <summary>
        ''' False stops ASP.NET from automatically wiring handlers such as Page_Load by their method
        ''' names.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & vbCrLf)
            literal.TemplateControl = Me
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllblNow() As Label
            Dim label As New Label()
            ' Stored in the inherited field before it is configured, so base-class code sees the
            ' same instance.
            Me.lblNow = label
            label.TemplateControl = Me
            ' Applies the page's stylesheet-theme skin before the ID is assigned.
            label.ApplyStyleSheetSkin(Me.Page)
            label.ID = "lblNow"
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf)
            literal.TemplateControl = Me
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnFecha() As Button
            Dim button As New Button()
            Me.btnFecha = button
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me.Page)
            button.ID = "btnFecha"
            Return button
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf)
            literal.TemplateControl = Me
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim leadingLiteral As LiteralControl = Me.__BuildControl__control3()
            Dim label As Label
            Dim middleLiteral As LiteralControl
            Dim button As Button
            Dim trailingLiteral As LiteralControl
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(leadingLiteral)
            label = Me.__BuildControllblNow()
            parser.AddParsedSubObject(label)
            middleLiteral = Me.__BuildControl__control4()
            parser.AddParsedSubObject(middleLiteral)
            button = Me.__BuildControlbtnFecha()
            parser.AddParsedSubObject(button)
            trailingLiteral = Me.__BuildControl__control5()
            parser.AddParsedSubObject(trailingLiteral)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim panel As New UpdatePanel()
            Me.UpdatePanel1 = panel
            ' The template is built through a delegate, so this content is created only when the
            ' panel instantiates its template, with the panel's container passed in as the parent.
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control2))
            panel.ID = "UpdatePanel1"
            ' Inline renders the panel as a span rather than a div.
            panel.RenderMode = UpdatePanelRenderMode.Inline
            ' Always refreshes this panel's content on every asynchronous postback, not only on
            ' postbacks from its own triggers.
            panel.UpdateMode = UpdatePanelUpdateMode.Always
            Return panel
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As controles_control_pos_carga2_ascx)
            Dim panel As UpdatePanel = Me.__BuildControlUpdatePanel1()
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            parser.AddParsedSubObject(panel)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs first, and then the child tree is built onto this control.
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
