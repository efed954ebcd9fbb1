Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports CrystalDecisions.Web

Namespace ASP
    ''' <summary>
    ''' Page class built on reportes_listados_listado, so the CrystalReportViewer1,
    ''' CrystalReportSource1 and form1 members it assigns are the same ones Page_Load uses;
    ''' IRequiresSessionState gives each request read-write session access.
    ''' </summary>
    Public Class reportes_listados_listado_aspx
        Inherits Global.reportes_listados_listado
        Implements System.Web.SessionState.IRequiresSessionState

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/reportes/listados/listado.aspx"
            ' ScriptTimeout is measured in seconds and is set again for each request when the page
            ' instance is constructed.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off name-based event wiring, so the Load handler runs only through
        ''' its Handles Me.Load clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function BuildHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As New HtmlTitle()
            Dim titleParser As IParserAccessor = title
            titleParser.AddParsedSubObject(New LiteralControl("Listados"))
            Dim headParser As IParserAccessor = head
            headParser.AddParsedSubObject(title)
            Return head
        End Function

        ''' <summary>
        ''' The viewer is stored in CrystalReportViewer1 before it is configured. ReportSourceID
        ''' links it by ID string to the control from BuildCrystalReportSource1, so the two IDs must
        ''' match.
        ''' </summary>
        Private Function BuildCrystalReportViewer1() As CrystalReportViewer
            Dim viewer As New CrystalReportViewer()
            CrystalReportViewer1 = viewer
            viewer.ApplyStyleSheetSkin(Me)
            viewer.ID = "CrystalReportViewer1"
            viewer.ReportSourceID = "CrystalReportSource1"
            viewer.Height = New Unit(50.0R, UnitType.Pixel)
            viewer.HasCrystalLogo = False
            viewer.PrintMode = PrintMode.ActiveX
            Return viewer
        End Function

        ''' <summary>
        ''' View state is off, so the source keeps nothing between postbacks and Page_Load must set
        ''' the report file name on every request.
        ''' </summary>
        Private Function BuildCrystalReportSource1() As CrystalReportSource
            Dim source As New CrystalReportSource()
            CrystalReportSource1 = source
            source.ID = "CrystalReportSource1"
            source.EnableViewState = False
            Return source
        End Function

        ''' <summary>
        ''' The viewer is added before the source. The literal controls only reproduce the markup's
        ''' whitespace.
        ''' </summary>
        Private Function BuildForm1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(BuildCrystalReportViewer1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(BuildCrystalReportSource1())
            parser.AddParsedSubObject(New LiteralControl("   " & vbCrLf & "    "))
            Return form
        End Function

        ''' <summary>
        ''' The order of the AddParsedSubObject calls is the render order: doctype and html text,
        ''' then head, body text, the form, and the closing tags.
        ''' </summary>
        Private Sub BuildControlTree(ByVal ctrl As reportes_listados_listado_aspx)
            InitializeCulture()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            parser.AddParsedSubObject(BuildHead())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body >" & vbCrLf & "    "))
            parser.AddParsedSubObject(BuildForm1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The control tree is built straight after base initialization, so CrystalReportViewer1
        ''' and CrystalReportSource1 exist before Page_Load runs.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            ' ValidateInput makes the request collections validate their contents when they are
            ' later read, which includes the Request(...) reads in Page_Load.
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 779046720
        End Function
    End Class
End Namespace
