' Serves the page at the given app-relative path by extending corte_empresas_por_facturar and
' building its markup as a fixed control tree. FrameworkInitialize drives construction:
' BuildControlTree sets the culture, then adds a header literal, a posting HtmlForm and a footer
' literal to the page, in that order. Request input validation is switched on only after the tree
' exists. Base-class event handlers attach through Handles clauses, because automatic name-based
' wiring is turned off here.
Imports privivan
Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class facturacion_marcar_desmarcar_corte_empresas_por_facturar_aspx
        Inherits privivan.corte_empresas_por_facturar
        Implements System.Web.SessionState.IRequiresSessionState

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/facturacion/marcar_desmarcar/corte_empresas_por_facturar.aspx"
            ' ScriptTimeout is measured in seconds, so this lets a request run far longer than the
            ' default before the server stops it.
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                ' Returning False stops ASP.NET from binding Page_Load-style methods by name, and
                ' the base class connects them with Handles instead. Turning this on would make
                ' those handlers run twice.
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildHeaderLiteral() As System.Web.UI.LiteralControl
            ' The header ends inside the open body tag, so the form added next renders inside
            ' body, and the footer then closes body and html.
            Return New System.Web.UI.LiteralControl(vbCrLf &
                "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">" & vbCrLf &
                "<html>" & vbCrLf &
                "  <head>" & vbCrLf &
                "    <title>corte_empresas_por_facturar</title>" & vbCrLf &
                "    <meta name=""GENERATOR"" content=""Microsoft Visual Studio.NET 7.0"">" & vbCrLf &
                "    <meta name=""CODE_LANGUAGE"" content=""Visual Basic 7.0"">" & vbCrLf &
                "    <meta name=vs_defaultClientScript content=""JavaScript"">" & vbCrLf &
                "    <meta name=vs_targetSchema content=""http://schemas.microsoft.com/intellisense/ie5"">" & vbCrLf &
                "  </head>" & vbCrLf &
                "  <body>" & vbCrLf &
                vbCrLf &
                "    ")
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildFormLiteral() As System.Web.UI.LiteralControl
            Return New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "    ")
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildForm1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            ' Form1 is assigned before children are added, so code using that member reaches the
            ' same form instance that is rendered.
            Form1 = form
            form.ID = "Form1"
            form.Method = "post"
            ' The form's only child is whitespace, appended as parsed content through
            ' IParserAccessor.
            Dim literal As System.Web.UI.LiteralControl = BuildFormLiteral()
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(literal)
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function BuildFooterLiteral() As System.Web.UI.LiteralControl
            Return New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "  </body>" & vbCrLf & "</html>" & vbCrLf)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As facturacion_marcar_desmarcar_corte_empresas_por_facturar_aspx)
            ' Culture is initialized first, so any culture-sensitive work during tree building
            ' uses the request's culture.
            InitializeCulture()
            Dim header As System.Web.UI.LiteralControl = BuildHeaderLiteral()
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim footer As System.Web.UI.LiteralControl
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' The header, form and footer are added in this order, which fixes the order they
            ' render in. Reordering them would produce broken HTML.
            parser.AddParsedSubObject(header)
            form = BuildForm1()
            parser.AddParsedSubObject(form)
            footer = BuildFooterLiteral()
            parser.AddParsedSubObject(footer)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization runs before the tree is built. Validation is enabled last so
            ' that it covers every later read of request data.
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -511707810
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
