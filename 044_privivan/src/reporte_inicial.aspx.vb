' Shows the "corte_antes.rpt" Crystal report with parameters built from the query string: a
' station number, a comma-separated list of dispatchers and a date range. Page_Load fills the
' shared Parametros collection, and AgregarParametro adds each value. The Parametro and
' myDiscreteValue fields carry state between the two methods, so the NumDesp field must exist
' before its values are added and must be added to the collection afterwards.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Web.UI

Public Class gasolinera_administracion_corteturno_reporte_inicial
    Inherits System.Web.UI.Page
    Protected WithEvents CrystalReportViewer1 As CrystalDecisions.Web.CrystalReportViewer
    Protected WithEvents CrystalReportSource1 As CrystalDecisions.Web.CrystalReportSource
    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Public Parametros As New CrystalDecisions.Shared.ParameterFields
    Public Parametro As New CrystalDecisions.Shared.ParameterField
    Public myDiscreteValue As New CrystalDecisions.Shared.ParameterDiscreteValue
    ''' <summary>
    ''' Writes the innermost exception's message, HTML-encoded, and clears the error so the request
    ''' still completes.
    ''' </summary>
    Protected Sub Page_Error(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Error
        Dim ex As Exception = Server.GetLastError().GetBaseException()
        Response.Write(Server.HtmlEncode(ex.Message))
        Server.ClearError()

    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Expires = 0
        Dim ReportPath As String = "corte_antes.rpt"
        Dim NumEstacion As Integer = CInt(Request("NumEs"))
        Dim Despachadores As String = Request("Despachadores")
        Dim FechaInicial As String = Request("FechaInicial")
        Dim FechaFinal As String
        ' An empty or missing FechaFinal defaults to the server's current time, which CDate
        ' converts back below.
        If Request("FechaFinal") = "" Then
            FechaFinal = CStr(Now)
        Else
            FechaFinal = Request("FechaFinal")
        End If
        Parametro.ParameterFieldName = "NumEs"
        myDiscreteValue.Value = NumEstacion
        Parametro.CurrentValues.Add(myDiscreteValue)
        Parametros.Add(Parametro)
        ' A new field is needed here, otherwise the NumDesp values would go into the NumEs field
        ' already in Parametros.
        Parametro = New CrystalDecisions.Shared.ParameterField()
        Parametro.ParameterFieldName = "NumDesp"
        ' For example, "3,7" gives NumDesp the values 3 and 7. A non-numeric entry makes CInt
        ' throw, which Page_Error reports.
        Dim arreglo As Array = Split(Despachadores, ",")
        For i As Integer = 0 To UBound(arreglo, 1)
            AgregarParametro(CInt(arreglo(i)), "NumDesp", True)
        Next

        Parametros.Add(Parametro)
        AgregarParametro(CDate(FechaInicial), "FechaInicial", False)
        AgregarParametro(CDate(FechaFinal), "FechaFinal", False)

        CrystalReportSource1.Report.FileName = ReportPath
        CrystalReportViewer1.DataBind()
        CrystalReportViewer1.ParameterFieldInfo = Parametros

    End Sub
    ''' <summary>
    ''' With Multiple True, the value is appended to the current Parametro, and the caller must add
    ''' that field to Parametros itself.
    ''' </summary>
    Sub AgregarParametro(ByVal Valor As Object, ByVal NombreParametro As String, ByVal Multiple As Boolean)
        If Not Multiple Then
            Parametro = New CrystalDecisions.Shared.ParameterField()
            Parametro.ParameterFieldName = NombreParametro
        End If

        myDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue()
        myDiscreteValue.Value = Valor
        Parametro.CurrentValues.Add(myDiscreteValue)

        If Not Multiple Then
            Parametros.Add(Parametro)
        End If

    End Sub
End Class
