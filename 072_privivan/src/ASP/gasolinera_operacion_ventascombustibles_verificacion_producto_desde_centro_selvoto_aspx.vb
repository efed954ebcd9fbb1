Imports privivan
Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_operacion_ventascombustibles_verificacion_producto_desde_centro_selvoto_aspx
        Inherits privivan.verificacion_producto_desde_centro_selvoto

        Private Shared __initialized As Boolean

        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Resolved once for the type: it holds the tracing helper's SetTraceData method if that
        ''' assembly can be found, and otherwise holds Nothing, which makes every
        ''' __PageInspector_SetTraceData call do nothing.
        ''' </summary>
        Private Shared __PageInspector_SetTraceDataMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/gasolinera/operacion/ventascombustibles/verificacion_producto_desde_centro_selvoto.aspx"
            ' The shared flag makes only the first instance build the dependency list (the markup
            ' file and its code-behind). Later instances reuse the wrapped result stored in
            ' __fileDependencies.
            If Not __initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/gasolinera/operacion/ventascombustibles/verificacion_producto_desde_centro_selvoto.aspx"
                dependencies(1) = "~/gasolinera/operacion/ventascombustibles/verificacion_producto_desde_centro_selvoto.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so this large value leaves the request with
            ' almost no time limit.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based wiring of page events, so the code-behind's
        ''' Page_Init and Page_Load run only because they are attached with Handles clauses.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.LiteralControl
            ' Static markup placed before the form: the doctype, the head with title and
            ' stylesheet link, and the opening body tag.
            Dim __ctrl As New System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">" & vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<title>verificacion_producto_desde_centro_selvoto</title>" & vbCrLf & vbTab & vbTab & "<LINK rel=""stylesheet"" href=""/privivan/css/Estilo3.css""></LINK>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 170, 230, True})
            Return __ctrl
        End Function

        Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As System.Reflection.MethodInfo
            ' Passing False for throwOnError makes a missing helper assembly return Nothing
            ' instead of raising an exception.
            Dim helperType As System.Type = System.Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
            If helperType IsNot Nothing Then
                Return helperType.GetMethod(helperName)
            Else
                Return Nothing
            End If
        End Function

        Private Sub __PageInspector_SetTraceData(ByVal parameters As Object())
            ' Invokes the helper as a shared method, passing the control and its tracing values
            ' unchanged; with no helper loaded the call is skipped.
            If __PageInspector_SetTraceDataMethod IsNot Nothing Then
                __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.LiteralControl
            Dim __ctrl As New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 446, 5, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLMensaje() As System.Web.UI.WebControls.Label
            Dim __ctrl As New System.Web.UI.WebControls.Label()
            ' Storing the label in the inherited LMensaje field is what lets Page_Load in the
            ' code-behind set its text, color and weight.
            Me.LMensaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LMensaje"
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 451, 52, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlForm1() As System.Web.UI.HtmlControls.HtmlForm
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlForm()
            Me.Form1 = __ctrl
            __ctrl.ID = "Form1"
            __ctrl.Method = "post"
            ' The whitespace literal is added before the label, so the form renders the literal
            ' first and the message second.
            Dim literal As System.Web.UI.LiteralControl = Me.__BuildControl__control3()
            Dim label As System.Web.UI.WebControls.Label
            Dim __parser As System.Web.UI.IParserAccessor = __ctrl
            __parser.AddParsedSubObject(literal)
            label = Me.__BuildControlLMensaje()
            __parser.AddParsedSubObject(label)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 400, 110, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As System.Web.UI.LiteralControl
            ' Static markup closing the body and html tags after the form.
            Dim __ctrl As New System.Web.UI.LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 510, 21, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_operacion_ventascombustibles_verificacion_producto_desde_centro_selvoto_aspx)
            Me.InitializeCulture()
            Dim header As System.Web.UI.LiteralControl = Me.__BuildControl__control2()
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim footer As System.Web.UI.LiteralControl
            Dim __parser As System.Web.UI.IParserAccessor = __ctrl
            __parser.AddParsedSubObject(header)
            form = Me.__BuildControlForm1()
            __parser.AddParsedSubObject(form)
            footer = Me.__BuildControl__control4()
            __parser.AddParsedSubObject(footer)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput turns on request validation, so later reads of request values such as
            ' Request("Codigo") are checked for potentially dangerous content.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1157164583
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
