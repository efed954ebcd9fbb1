' Builds a Crystal Reports view from request values. Page_Load reads the filters, fills in
' defaults, picks a report file by TipoReporte and then calls AgregarParametro once for each
' parameter that report takes. AgregarParametro appends to the page-level Parametros collection,
' which is handed to the viewer after DataBind. A TipoReporte of 0, or any value outside 1 to 5,
' leaves the file name empty and adds no parameters.
Imports WindowsApplication1.msgBox
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Partial Class reportes_repvales_reporte_vales

    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Gathers every field added during the request and becomes the viewer's ParameterFieldInfo.
    ''' </summary>
    Public Parametros As New ParameterFields
    ''' <summary>
    ''' Holds the field built by the latest AgregarParametro call, so a call with Multiple True adds
    ''' its value to that same field.
    ''' </summary>
    Public Parametro As New ParameterField
    Public myDiscreteValue As New ParameterDiscreteValue


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.Expires = 0
        Dim TipoReporte As Integer
        Dim Detallado As Integer
        Dim ReportName As String
        ReportName = ""
        Dim strFechaInicial, strFechaFinal, strFechaHasta As String
        ' A missing key returns Nothing, which converts to 0 for Integer variables, while
        ' non-numeric text throws.
        TipoReporte = Request("TipoReporte")
        Detallado = Request("Detallado")
        strFechaInicial = Request("FechaInicial")
        strFechaFinal = Request("FechaFinal")
        strFechaHasta = Request("FechaHasta")
        Dim intTipoVale As Integer
        Dim strValeInicial, strValeFinal, strEmpresaFinal, strEmpresaInicial As String
        strValeInicial = Request("ValeInicial")
        strValeFinal = Request("ValeFinal")
        strEmpresaInicial = Request("EmpresaInicial")
        strEmpresaFinal = Request("EmpresaFinal")
        intTipoVale = Request("TipoVale")
        ' Assigning Now to a String stores the current date-time as text, which CDate parses back
        ' in case 1.
        If strFechaHasta = "" Then strFechaHasta = Now()
        ' Must run before the defaults below fill both bounds, otherwise this test could never be
        ' true and TipoVale would always come from the request.
        If strValeInicial = "" And strValeFinal = "" Then intTipoVale = 0
        If strValeInicial = "" Then strValeInicial = 1
        ' With both bounds empty the range becomes 1 to 9999999, which CDbl later converts to
        ' numbers.
        If strValeFinal = "" Then strValeFinal = 9999999


        Select Case TipoReporte
            Case 0
            Case 1
                ReportName = "reportevales/inventario_vales.rpt"
            Case 2
                ReportName = "reportevales/vales_creados.rpt"
            Case 3
                ReportName = "reportevales/vales_transito.rpt"
            Case 4
                ReportName = "reportevales/vales_recibidos.rpt"
            Case 5
                ReportName = "reportevales/vales_cancelados.rpt"
        End Select

        ' Each report gets its own set and order of parameters. Case 1 uses FechaHasta in place of
        ' a date range, and only cases 3 and 4 send the empresa bounds, as raw strings. In cases 2
        ' to 5 an empty FechaInicial or FechaFinal makes CDate throw.
        Select Case TipoReporte
            Case 0
            Case 1
                AgregarParametro(Detallado, "Detallado")
                AgregarParametro(CDbl(strValeInicial), "ValeInicial")
                AgregarParametro(CDbl(strValeFinal), "ValeFinal")
                AgregarParametro(intTipoVale, "TipoVale")
                AgregarParametro(CDate(strFechaHasta), "FechaHasta")
            Case 2
                AgregarParametro(CDate(strFechaInicial), "FechaInicial")
                AgregarParametro(CDate(strFechaFinal), "FechaFinal")
                AgregarParametro(Detallado, "Detallado")
                AgregarParametro(CDbl(strValeInicial), "ValeInicial")
                AgregarParametro(CDbl(strValeFinal), "ValeFinal")
                AgregarParametro(intTipoVale, "TipoVale")
            Case 3
                AgregarParametro(CDate(strFechaInicial), "FechaInicial")
                AgregarParametro(CDate(strFechaFinal), "FechaFinal")
                AgregarParametro(Detallado, "Detallado")
                AgregarParametro(CDbl(strValeInicial), "ValeInicial")
                AgregarParametro(CDbl(strValeFinal), "ValeFinal")
                AgregarParametro(strEmpresaInicial, "EmpresaInicial")
                AgregarParametro(strEmpresaFinal, "EmpresaFinal")
                AgregarParametro(intTipoVale, "TipoVale")
            Case 4
                AgregarParametro(CDate(strFechaInicial), "FechaInicial")
                AgregarParametro(CDate(strFechaFinal), "FechaFinal")
                AgregarParametro(Detallado, "Detallado")
                AgregarParametro(CDbl(strValeInicial), "ValeInicial")
                AgregarParametro(CDbl(strValeFinal), "ValeFinal")
                AgregarParametro(strEmpresaInicial, "EmpresaInicial")
                AgregarParametro(strEmpresaFinal, "EmpresaFinal")
                AgregarParametro(intTipoVale, "TipoVale")
            Case 5
                AgregarParametro(CDate(strFechaInicial), "FechaInicial")
                AgregarParametro(CDate(strFechaFinal), "FechaFinal")
                AgregarParametro(Detallado, "Detallado")
                AgregarParametro(CDbl(strValeInicial), "ValeInicial")
                AgregarParametro(CDbl(strValeFinal), "ValeFinal")
                AgregarParametro(intTipoVale, "TipoVale")
        End Select
        ' The file name is set first, then the viewer binds, and only then does it receive the
        ' collected parameters.
        CrystalReportSource1.Report.FileName = ReportName
        CrystalReportViewer1.DataBind()
        CrystalReportViewer1.ParameterFieldInfo = Parametros
    End Sub
    ''' <summary>
    ''' With Multiple False, creates a field named NombreParametro, adds Valor as its single
    ''' discrete value and appends it to Parametros. With Multiple True, only adds Valor to the
    ''' current Parametro, ignoring NombreParametro.
    ''' </summary>
    Sub AgregarParametro(ByVal Valor As Object, ByVal NombreParametro As String, Optional ByVal Multiple As Boolean = False)
        If Multiple = False Then
            Parametro = New ParameterField
            Parametro.ParameterFieldName = NombreParametro
        End If
        myDiscreteValue = New ParameterDiscreteValue
        myDiscreteValue.Value = Valor
        Parametro.CurrentValues.Add(myDiscreteValue)
        If Multiple = False Then
            Parametros.Add(Parametro)
        End If
    End Sub
End Class
