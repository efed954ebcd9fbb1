' Builds the page served at ~/prbAJAX.aspx as a tree of controls, on top of the prbAJAX page
' class. The tree holds the header markup, a head with a title, and a form containing a
' ScriptManager and an UpdatePanel, whose template holds a label, a text box and a button.
' FrameworkInitialize starts the build through BuildControlTree. Each Build method creates one
' control, stores it in the matching inherited field where there is one, reports it to an optional
' trace helper, and returns it. The parent then appends it with AddParsedSubObject, so the call
' order is the rendered order. Shared fields carry one-time setup across all instances, guarded by
' __initialized.
Imports privivan
Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class prbajax_aspx
        Inherits Global.privivan.prbAJAX

        ''' <summary>
        ''' Set after the first constructor fills __fileDependencies and __stringResource, so later
        ''' instances reuse them.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object
        ''' <summary>
        ''' Resolved once per type when shared fields initialize; it stays Nothing when the helper
        ''' type cannot be loaded, which turns every trace call into a no-op.
        ''' </summary>
        Private Shared __PageInspector_SetTraceDataMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The shared dependency list is built only on the first construction, while the
            ' virtual path and timeout are set on every instance.
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/prbAJAX.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies(1) As String
                dependencies(0) = "~/prbAJAX.aspx"
                dependencies(1) = "~/prbAJAX.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 is about 347 days (30000000 / 86400 ≈
            ' 347.2).
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' With False, handlers are not bound by method name, so events reach code only through
        ''' Handles clauses such as btnFecha_Click.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Looks the helper type up by assembly-qualified name with throwOnError False, so a
        ''' missing assembly yields Nothing instead of an exception. GetMethod likewise returns
        ''' Nothing when no public method has that name.
        ''' </summary>
        Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As System.Reflection.MethodInfo
            Dim helperType As System.Type = System.Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
            If helperType IsNot Nothing Then
                Return helperType.GetMethod(helperName)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Invokes the helper as a static method (target Nothing), forwarding the control and its
        ''' values unchanged. If the helper was not found, this does nothing.
        ''' </summary>
        Private Sub __PageInspector_SetTraceData(ByVal parameters As Object())
            If __PageInspector_SetTraceDataMethod IsNot Nothing Then
                __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildHeaderLiteral() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 95, 174, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildTitle() As System.Web.UI.HtmlControls.HtmlTitle
            Dim title As New System.Web.UI.HtmlControls.HtmlTitle()
            Me.__PageInspector_SetTraceData(New Object() {title, Nothing, 296, 15, False})
            Return title
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildHead() As System.Web.UI.HtmlControls.HtmlHead
            ' The head is created with the tag name "head" and gets the title as its only child,
            ' before it is itself added to the page.
            Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = BuildTitle()
            Dim parser As System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(title)
            Me.__PageInspector_SetTraceData(New Object() {head, Nothing, 269, 51, False})
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildBodyOpenLiteral() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 320, 14, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildDivOpenLiteral() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "    <div>" & vbCrLf & "        ")
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 366, 21, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildScriptManager1() As System.Web.UI.ScriptManager
            Dim manager As New System.Web.UI.ScriptManager()
            ' Storing the manager in the inherited ScriptManager1 field lets page code reach it by
            ' name. The ScriptManager must sit in the form ahead of the UpdatePanel, because
            ' BuildForm1 adds it first.
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Me.__PageInspector_SetTraceData(New Object() {manager, Nothing, 387, 56, False})
            Return manager
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildAfterScriptManagerLiteral() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "        ")
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 443, 10, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildPanelStartLiteral() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "        ")
            ' Controls made for the update panel's template point TemplateControl at this page,
            ' because their parent is the panel's container rather than the page.
            literal.TemplateControl = Me
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 512, 10, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildLblNow() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            ' lblNow is assigned here, inside the template build, so it is set only once the panel
            ' instantiates its content template, not during BuildForm1.
            lblNow = label
            label.TemplateControl = Me
            ' Applies the page's style sheet skin before the ID is assigned and before the control
            ' joins the tree.
            label.ApplyStyleSheetSkin(Me)
            label.ID = "lblNow"
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 522, 50, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildAfterLabelLiteral() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "        ")
            literal.TemplateControl = Me
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 572, 10, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildTxt() As System.Web.UI.WebControls.TextBox
            Dim textBox As New System.Web.UI.WebControls.TextBox()
            txt = textBox
            textBox.TemplateControl = Me
            textBox.ApplyStyleSheetSkin(Me)
            textBox.ID = "txt"
            Me.__PageInspector_SetTraceData(New Object() {textBox, Nothing, 582, 51, False})
            Return textBox
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildAfterTextBoxLiteral() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "            ")
            literal.TemplateControl = Me
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 633, 14, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildBtnFecha() As System.Web.UI.WebControls.Button
            Dim button As New System.Web.UI.WebControls.Button()
            ' Assigning the WithEvents field btnFecha attaches the Handles btnFecha.Click handler
            ' to this button. A button created without this assignment would not reach
            ' btnFecha_Click.
            btnFecha = button
            button.TemplateControl = Me
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btnFecha"
            Me.__PageInspector_SetTraceData(New Object() {button, Nothing, 647, 43, False})
            Return button
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildPanelEndLiteral() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "        ")
            literal.TemplateControl = Me
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 690, 10, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub BuildUpdatePanelContent(ByVal container As System.Web.UI.Control)
            Dim startLiteral As System.Web.UI.LiteralControl = BuildPanelStartLiteral()
            Dim label As System.Web.UI.WebControls.Label
            Dim afterLabel As System.Web.UI.LiteralControl
            Dim textBox As System.Web.UI.WebControls.TextBox
            Dim afterTextBox As System.Web.UI.LiteralControl
            Dim button As System.Web.UI.WebControls.Button
            Dim endLiteral As System.Web.UI.LiteralControl
            Dim parser As System.Web.UI.IParserAccessor = container
            parser.AddParsedSubObject(startLiteral)
            label = BuildLblNow()
            parser.AddParsedSubObject(label)
            afterLabel = BuildAfterLabelLiteral()
            parser.AddParsedSubObject(afterLabel)
            textBox = BuildTxt()
            parser.AddParsedSubObject(textBox)
            afterTextBox = BuildAfterTextBoxLiteral()
            parser.AddParsedSubObject(afterTextBox)
            button = BuildBtnFecha()
            parser.AddParsedSubObject(button)
            endLiteral = BuildPanelEndLiteral()
            parser.AddParsedSubObject(endLiteral)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildUpdatePanel() As System.Web.UI.UpdatePanel
            Dim panel As New System.Web.UI.UpdatePanel()
            ' The content is not built here. The panel holds a delegate to BuildUpdatePanelContent
            ' and calls it when it instantiates its template.
            panel.ContentTemplate = New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf BuildUpdatePanelContent))
            Me.__PageInspector_SetTraceData(New Object() {panel, Nothing, 453, 293, False})
            Return panel
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildDivCloseLiteral() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "        " & vbCrLf & "    </div>" & vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 746, 28, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildForm1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            ' The form is published through the inherited form1 field and gets its ID before any
            ' children are built.
            form1 = form
            form.ID = "form1"
            Dim divOpen As System.Web.UI.LiteralControl = BuildDivOpenLiteral()
            Dim manager As System.Web.UI.ScriptManager
            Dim afterManager As System.Web.UI.LiteralControl
            Dim panel As System.Web.UI.UpdatePanel
            Dim divClose As System.Web.UI.LiteralControl
            Dim parser As System.Web.UI.IParserAccessor = form
            ' The children go in as div-open literal, ScriptManager, literal, UpdatePanel,
            ' div-close literal, matching the markup order.
            parser.AddParsedSubObject(divOpen)
            manager = BuildScriptManager1()
            parser.AddParsedSubObject(manager)
            afterManager = BuildAfterScriptManagerLiteral()
            parser.AddParsedSubObject(afterManager)
            panel = BuildUpdatePanel()
            parser.AddParsedSubObject(panel)
            divClose = BuildDivCloseLiteral()
            parser.AddParsedSubObject(divClose)
            ' The form is reported to the trace helper only after all its children are attached,
            ' unlike the leaf controls, which report as soon as they are created.
            Me.__PageInspector_SetTraceData(New Object() {form, Nothing, 334, 447, False})
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildFooterLiteral() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 781, 20, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal page As prbajax_aspx)
            ' Culture is initialized before any control is created, so culture-dependent setup
            ' during the build sees the request's culture.
            Me.InitializeCulture()
            Dim header As System.Web.UI.LiteralControl = BuildHeaderLiteral()
            Dim head As System.Web.UI.HtmlControls.HtmlHead
            Dim bodyOpen As System.Web.UI.LiteralControl
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim footer As System.Web.UI.LiteralControl
            ' The page itself is the root parent. Its children are the header literal, head,
            ' body-open literal, form and footer literal, added in that sequence.
            Dim parser As System.Web.UI.IParserAccessor = page
            parser.AddParsedSubObject(header)
            head = BuildHead()
            parser.AddParsedSubObject(head)
            bodyOpen = BuildBodyOpenLiteral()
            parser.AddParsedSubObject(bodyOpen)
            form = BuildForm1()
            parser.AddParsedSubObject(form)
            footer = BuildFooterLiteral()
            parser.AddParsedSubObject(footer)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Order matters here: base initialization runs first, then the string resource pointer
            ' is set, then the tree is built, and only after that are the dependencies registered
            ' and input validation turned on.
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.BuildControlTree(Me)
            ' Registers the two files collected by the first constructor call as dependencies of
            ' this page.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so form, query string and cookie values are checked
            ' when the page code reads them.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed constant instead of computing a hash for each instance.
            Return -2034655401
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Adds no behavior of its own; the request is processed entirely by the base page.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
