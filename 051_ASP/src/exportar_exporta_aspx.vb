' Serves the exporta page by building a fixed control tree on top of the inherited
' privivan.exporta behaviour. The first instance records the page's markup and code files as
' shared dependencies. When the framework initializes a page, it assembles a header literal, a
' post form holding one positioned label, and a footer literal, then validates request input. Each
' builder also hands its control to an optional trace helper, which is resolved once by reflection
' and skipped when absent.
Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class exportar_exporta_aspx
        Inherits privivan.exporta
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared by every instance, so only the first page constructed in the process builds the
        ''' dependency list.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared fileDependencies As Object
        ''' <summary>
        ''' Resolved once when the class is initialized; it stays Nothing when the helper type
        ''' cannot be loaded, which makes every SetInspectorTraceData call do nothing.
        ''' </summary>
        Private Shared setTraceDataMethod As System.Reflection.MethodInfo = LoadInspectorHelper("SetTraceData")

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/exportar/exporta.aspx"
            If Not initialized Then
                Dim dependencies(3) As String
                dependencies(0) = "~/exportar/exporta.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/exportar/exporta.aspx.vb"
                ' The wrapped list is kept in a shared field and attached to each page later, in
                ' FrameworkInitialize.
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' Set on every instance to a very large number of seconds, so the normal execution
            ' timeout does not stop this request.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' False means handlers such as Page_Load are not wired up by name; any handler must be
        ''' attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildPageHeader() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">" & vbCrLf _
                & "<html>" & vbCrLf _
                & vbTab & "<head>" & vbCrLf _
                & vbTab & vbTab & "<title>exporta</title>" & vbCrLf _
                & vbTab & vbTab & "<meta name=""GENERATOR"" content=""Microsoft Visual Studio.NET 7.0"">" & vbCrLf _
                & vbTab & vbTab & "<meta name=""CODE_LANGUAGE"" content=""Visual Basic 7.0"">" & vbCrLf _
                & vbTab & vbTab & "<meta name=""vs_defaultClientScript"" content=""JavaScript"">" & vbCrLf _
                & vbTab & vbTab & "<meta name=""vs_targetSchema"" content=""http://schemas.microsoft.com/intellisense/ie5"">" & vbCrLf _
                & vbTab & "</head>" & vbCrLf _
                & vbTab & "<body>" & vbCrLf _
                & vbTab & vbTab)
            ' Passes the literal and fixed values to the trace helper when one exists; rendering
            ' does not depend on this call.
            Me.SetInspectorTraceData(New Object() {literal, Nothing, 148, 407, True})
            Return literal
        End Function

        Private Shared Function LoadInspectorHelper(helperName As String) As System.Reflection.MethodInfo
            ' The two False arguments make GetType return Nothing instead of throwing when the
            ' assembly is missing, so a missing helper is not an error.
            Dim helperType As System.Type = System.Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
            If helperType IsNot Nothing Then
                ' GetMethod returns Nothing if the type has no public method of that name, which
                ' also disables tracing.
                Return helperType.GetMethod(helperName)
            Else
                Return Nothing
            End If
        End Function

        Private Sub SetInspectorTraceData(parameters As Object())
            If setTraceDataMethod IsNot Nothing Then
                ' Invoked with a Nothing target, so the helper is treated as a shared method; the
                ' array must match its parameter list.
                setTraceDataMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildFormOpening() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab)
            Me.SetInspectorTraceData(New Object() {literal, Nothing, 601, 5, True})
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLabelText() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("Label")
            Me.SetInspectorTraceData(New Object() {literal, Nothing, 709, 5, True})
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLabel1() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            ' Storing the control in Label1 gives the rest of the class direct access to it.
            Label1 = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "Label1"
            ' The positioning is written as a raw style attribute, so it is rendered exactly as
            ' given.
            DirectCast(label, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 101; LEFT: 195px; POSITION: absolute; TOP: 82px")
            Dim text As System.Web.UI.LiteralControl = BuildLabelText()
            Dim parser As System.Web.UI.IParserAccessor = label
            ' Adding the literal as a parsed child is what makes the label render the text
            ' "Label".
            parser.AddParsedSubObject(text)
            Me.SetInspectorTraceData(New Object() {label, Nothing, 606, 120, False})
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildFormClosing() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab)
            Me.SetInspectorTraceData(New Object() {literal, Nothing, 726, 4, True})
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildForm1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            ' As with Label1, storing the form in Form1 exposes it to the rest of the class.
            Form1 = form
            form.ID = "Form1"
            form.Method = "post"
            Dim opening As System.Web.UI.LiteralControl = BuildFormOpening()
            Dim label As System.Web.UI.WebControls.Label
            Dim closing As System.Web.UI.LiteralControl
            Dim parser As System.Web.UI.IParserAccessor = form
            ' The order of these AddParsedSubObject calls is the render order: whitespace, then
            ' the label, then whitespace.
            parser.AddParsedSubObject(opening)
            label = BuildLabel1()
            parser.AddParsedSubObject(label)
            closing = BuildFormClosing()
            parser.AddParsedSubObject(closing)
            Me.SetInspectorTraceData(New Object() {form, Nothing, 555, 182, False})
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildPageFooter() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Me.SetInspectorTraceData(New Object() {literal, Nothing, 737, 21, True})
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(page As exportar_exporta_aspx)
            ' Runs before any control is created, so culture settings are in place for the whole
            ' tree.
            InitializeCulture()
            Dim header As System.Web.UI.LiteralControl = BuildPageHeader()
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim footer As System.Web.UI.LiteralControl
            Dim parser As System.Web.UI.IParserAccessor = page
            ' Adding the header, form and footer in this order produces one complete HTML document
            ' around the form.
            parser.AddParsedSubObject(header)
            form = BuildForm1()
            parser.AddParsedSubObject(form)
            footer = BuildPageFooter()
            parser.AddParsedSubObject(footer)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base setup must run first. The tree is built before the dependencies are
            ' attached, and after ValidateInput, later reads of form, query string or cookie
            ' values throw if they contain dangerous markup.
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 320928737
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
