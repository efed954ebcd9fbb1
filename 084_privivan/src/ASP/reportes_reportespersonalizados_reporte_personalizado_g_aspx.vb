Imports privivan
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    ''' <summary>
    ''' Page class that builds its control tree in code and renders one embedded PDF viewer;
    ''' implementing IRequiresSessionState gives each request read and write access to session
    ''' state.
    ''' </summary>
    Public Class reportes_reportespersonalizados_reporte_personalizado_g_aspx
        Inherits Global.privivan.reportes_reportespersonalizados_reporte_personalizado_g
        Implements System.Web.SessionState.IRequiresSessionState

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/reportes/reportespersonalizados/reporte_personalizado_g.aspx"
            ' ScriptTimeout is in seconds. 30,000,000 s is about 347 days, so a slow procedure is
            ' not cut off by it.
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' Handlers are not wired by name, so Page_Load runs only because of its Handles
                ' Me.Load clause.
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Builds the head element with one empty HtmlTitle child, so the rendered title stays
        ''' empty unless the page's Title is set later.
        ''' </summary>
        Private Function BuildHead() As HtmlHead
            Dim cabecera As New HtmlHead("head")
            Dim parser As IParserAccessor = cabecera
            parser.AddParsedSubObject(New HtmlTitle())
            Return cabecera
        End Function

        ''' <summary>
        ''' Stores the new label in the lblTitulo field before configuring it, so the inherited page
        ''' code reaches this same instance; the skin is applied before the ID is assigned.
        ''' </summary>
        Private Function BuildLblTitulo() As Label
            Dim etiqueta As New Label()
            lblTitulo = etiqueta
            etiqueta.ApplyStyleSheetSkin(Me)
            etiqueta.ID = "lblTitulo"
            ' Hidden, so the Descripcion text set in LlenarReporte is never rendered.
            etiqueta.Visible = False
            Return etiqueta
        End Function

        ''' <summary>
        ''' NombrePDF is read once, here, while the tree is built, and copied into the literal
        ''' markup; for a value of r1.pdf the object's data becomes /privivan/temporales/r1.pdf, and
        ''' a later change to NombrePDF does not alter it.
        ''' </summary>
        Private Function BuildForm1() As HtmlForm
            Dim formulario As New HtmlForm()
            form1 = formulario
            formulario.ID = "form1"
            Dim parser As IParserAccessor = formulario
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(BuildLblTitulo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & _
                "        <div id=""divPDF"" style=""height:800px;width:800px"">" & vbCrLf & _
                "            <object " & vbCrLf & _
                "                height='800px'                " & vbCrLf & _
                "                width='800px' " & vbCrLf & _
                "                id='objPDF' " & vbCrLf & _
                "                type='application/pdf' " & vbCrLf & _
                "                data='/privivan/temporales/" & NombrePDF & "'>" & vbCrLf & _
                "            </object>" & vbCrLf & _
                "        </div> " & vbCrLf & _
                "    "))
            Return formulario
        End Function

        ''' <summary>
        ''' Children are added in render order: doctype and html opening, head, body opening, form,
        ''' then closing tags; InitializeCulture runs first so the culture is set before any control
        ''' is created.
        ''' </summary>
        Private Sub BuildControlTree(ByVal ctrl As reportes_reportespersonalizados_reporte_personalizado_g_aspx)
            InitializeCulture()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & _
                "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & _
                vbCrLf & _
                "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            parser.AddParsedSubObject(BuildHead())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            parser.AddParsedSubObject(BuildForm1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            ' The base setup runs before the tree is built, and the tree is built here so every
            ' control exists before the page's Init and Load events.
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            ' Request values are validated as they are read. A flagged value read inside
            ' LlenarReporte's Try blocks therefore throws and leads to the error page.
            Request.ValidateInput()
        End Sub
    End Class
End Namespace
