' Builds the fixed control tree for the reporte_gasolinera page: an HTML head and body shell, a
' posting form that holds a Crystal Reports viewer and its report source, and the closing tags.
' FrameworkInitialize runs BuildControlTree once per page instance, which adds the header literal,
' the form and the footer in that order, so their markup renders in that sequence. The viewer,
' source and form builders each store their control in the inherited member of the same name, so
' the base page code can set up the report on them.
Imports privivan
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports CrystalDecisions.Web

Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Partial Public Class reportes_repgasolinera_reporte_gasolinera_aspx
    Inherits privivan.reporte_gasolinera

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/reportes/repgasolinera/reporte_gasolinera.aspx"
        ' ScriptTimeout is measured in seconds, so requests for this page may run for a very long
        ' time before ASP.NET stops them.
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            ' Returning False means handlers such as Page_Load are not wired up by method name, so
            ' the base class must attach its event handlers explicitly.
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function BuildPageHeader() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">" & vbCrLf &
            "<html>" & vbCrLf &
            vbTab & "<head>" & vbCrLf &
            vbTab & vbTab & "<script>" & vbCrLf &
            vbTab & vbTab & vbTab & "function subm()" & vbCrLf &
            vbTab & vbTab & vbTab & "{" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "/*document.forma.action = ""reporte_gasolinera.asp"";" & vbCrLf &
            vbTab & vbTab & vbTab & vbTab & "document.forma.submit();*/" & vbCrLf &
            vbTab & vbTab & vbTab & "}" & vbCrLf &
            vbTab & vbTab & "</script>" & vbCrLf &
            vbTab & "</head>" & vbCrLf &
            vbTab & "<body onload=""subm()"">" & vbCrLf &
            vbTab & vbTab)
        Return literal
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildFormStart() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & vbTab & vbTab & vbTab)
        Return literal
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildCrystalReportViewer1() As CrystalReportViewer
        Dim viewer As New CrystalReportViewer()
        CrystalReportViewer1 = viewer
        ' The skin is applied before the explicit property settings below, so those settings take
        ' precedence over any skin values.
        viewer.ApplyStyleSheetSkin(Me)
        viewer.ID = "CrystalReportViewer1"
        ' The viewer finds its source only by this ID string, so it must match the ID set in
        ' BuildCrystalReportSource1.
        viewer.ReportSourceID = "CrystalReportSource1"
        viewer.Height = New Unit(50.0R, UnitType.Pixel)
        viewer.HasCrystalLogo = False
        Return viewer
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildViewerSeparator() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & "    ")
        Return literal
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildCrystalReportSource1() As CrystalReportSource
        Dim source As New CrystalReportSource()
        CrystalReportSource1 = source
        source.ID = "CrystalReportSource1"
        ' Changes made to the source at run time are not saved in view state, so they have to be
        ' applied again on each request, including postbacks.
        source.EnableViewState = False
        Return source
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildFormEnd() As LiteralControl
        Dim literal As New LiteralControl("                " & vbCrLf & vbTab & vbTab)
        Return literal
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildForma() As HtmlForm
        Dim form As New HtmlForm()
        forma = form
        form.ID = "forma"
        form.Method = "post"
        ' Child controls render in the order they are added, so the viewer appears before the
        ' source, with the whitespace literals around them.
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(BuildFormStart())
        parser.AddParsedSubObject(BuildCrystalReportViewer1())
        parser.AddParsedSubObject(BuildViewerSeparator())
        parser.AddParsedSubObject(BuildCrystalReportSource1())
        parser.AddParsedSubObject(BuildFormEnd())
        Return form
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildPageFooter() As LiteralControl
        Dim literal As New LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        Return literal
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildControlTree(ByVal page As reportes_repgasolinera_reporte_gasolinera_aspx)
        page.EnableEventValidation = False
        ' Culture is set up before any child control is created, so controls built below use the
        ' page's culture.
        InitializeCulture()
        Dim parser As IParserAccessor = page
        parser.AddParsedSubObject(BuildPageHeader())
        parser.AddParsedSubObject(BuildForma())
        parser.AddParsedSubObject(BuildPageFooter())
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
        ' Called after the tree is built; request form, query string and cookie values are checked
        ' for markup-like input when they are first read.
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 826193982
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
