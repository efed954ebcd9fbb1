Imports privivan
Namespace Global.ASP
Public Class reportes_facturas_reporte_facturas_aspx
    Inherits privivan.reporte_facturas
    Implements System.Web.SessionState.IRequiresSessionState

    Public Sub New()
        Me.AppRelativeVirtualPath = "~/reportes/facturas/reporte_facturas.aspx"
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    Private Function BuildHeaderLiteral() As System.Web.UI.LiteralControl
        Return New System.Web.UI.LiteralControl(vbCrLf &
            "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">" & vbCrLf &
            "<html>" & vbCrLf &
            vbTab & "<head>" & vbCrLf &
            vbTab & vbTab & "<title>reporte_facturas</title>" & vbCrLf &
            vbTab & vbTab & "<script>" & vbCrLf &
            vbTab & vbTab & vbTab & "function subm()" & vbCrLf &
            vbTab & vbTab & vbTab & "{" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "/*document.forma.action = ""reporte_facturas.asp"";" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "document.forma.submit();*/" & vbCrLf &
            vbTab & vbTab & vbTab & "}" & vbCrLf &
            vbTab & vbTab & "</script>" & vbCrLf &
            vbTab & "</head>" & vbCrLf &
            vbTab & "<body onload=""subm()"">" & vbCrLf &
            vbTab & vbTab)
    End Function

    Private Function BuildFormStartLiteral() As System.Web.UI.LiteralControl
        Return New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab)
    End Function

    Private Function BuildCrystalReportViewer1() As CrystalDecisions.Web.CrystalReportViewer
        Dim viewer As New CrystalDecisions.Web.CrystalReportViewer()
        CrystalReportViewer1 = viewer
        viewer.ApplyStyleSheetSkin(Me)
        viewer.ID = "CrystalReportViewer1"
        viewer.ReportSourceID = "CrystalReportSource1"
        viewer.Height = New System.Web.UI.WebControls.Unit(50.0, System.Web.UI.WebControls.UnitType.Pixel)
        viewer.HasCrystalLogo = False
        Return viewer
    End Function

    Private Function BuildSeparatorLiteral() As System.Web.UI.LiteralControl
        Return New System.Web.UI.LiteralControl(vbCrLf & "    ")
    End Function

    Private Function BuildCrystalReportSource1() As CrystalDecisions.Web.CrystalReportSource
        Dim source As New CrystalDecisions.Web.CrystalReportSource()
        CrystalReportSource1 = source
        source.ID = "CrystalReportSource1"
        source.EnableViewState = False
        Return source
    End Function

    Private Function BuildFormEndLiteral() As System.Web.UI.LiteralControl
        Return New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab)
    End Function

    Private Function BuildForma() As System.Web.UI.HtmlControls.HtmlForm
        Dim form As New System.Web.UI.HtmlControls.HtmlForm()
        forma = form
        form.ID = "forma"
        form.Name = "forma"
        form.Method = "post"
        Dim parser As System.Web.UI.IParserAccessor = form
        parser.AddParsedSubObject(BuildFormStartLiteral())
        parser.AddParsedSubObject(BuildCrystalReportViewer1())
        parser.AddParsedSubObject(BuildSeparatorLiteral())
        parser.AddParsedSubObject(BuildCrystalReportSource1())
        parser.AddParsedSubObject(BuildFormEndLiteral())
        Return form
    End Function

    Private Function BuildFooterLiteral() As System.Web.UI.LiteralControl
        Return New System.Web.UI.LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Function

    Private Sub BuildControlTree(ByVal ctrl As reportes_facturas_reporte_facturas_aspx)
        InitializeCulture()
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        parser.AddParsedSubObject(BuildHeaderLiteral())
        parser.AddParsedSubObject(BuildForma())
        parser.AddParsedSubObject(BuildFooterLiteral())
    End Sub

    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
        Request.ValidateInput()
    End Sub

    Public Overrides Function GetTypeHashCode() As Integer
        Return 826193982
    End Function
End Class
End Namespace
