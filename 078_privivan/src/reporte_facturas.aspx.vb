' Builds a Crystal Reports invoice report from request values: Page_Load chooses a .rpt file from
' the report type and options, then gathers named parameter values and hands both to the viewer.
' Parameters are collected in the page-level Parametros collection through AgregarParametro, which
' reuses the shared Parametro and myDiscreteValue fields. NumEs is therefore added first, using
' the instances created with the page, and every later call replaces those fields. The report file
' name is set and the viewer bound before the parameter collection is assigned to it.
Imports CrystalDecisions.Shared
Public Class reporte_facturas
    Inherits System.Web.UI.Page
    Protected WithEvents CrystalReportViewer1 As CrystalDecisions.Web.CrystalReportViewer
    Protected WithEvents CrystalReportSource1 As CrystalDecisions.Web.CrystalReportSource
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' Parametros accumulates every parameter sent to the viewer, while Parametro and
    ''' myDiscreteValue hold only the most recently built entry and are overwritten by each
    ''' AgregarParametro call.
    ''' </summary>
    Public Parametros As New ParameterFields
    Public Parametro As New ParameterField
    Public myDiscreteValue As New ParameterDiscreteValue

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada al método
        '
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An expiry of zero makes the response stale at once, so each request with different
        ' filters is rendered again rather than taken from the browser cache.
        Response.Expires = 0

        Dim Archivo As String = ""

        Dim FechaInicial As String = Request("FechaInicial")
        Dim FechaFinal As String = Request("FechaFinal")
        ' Numeric request values are converted implicitly on assignment, so a missing key becomes
        ' zero. The status flags and company bounds stay strings so they can be tested for empty
        ' below.
        Dim FacturaInicial As Double = Request("FacturaInicial")
        Dim FacturaFinal As Double = Request("FacturaFinal")
        Dim EmpresaInicial As String = Request("EmpresaInicial")
        Dim EmpresaFinal As String = Request("EmpresaFinal")
        Dim TTFactura As String = Request("TTFactura")
        Dim Pagadas As String = Request("Pagadas")
        Dim Adeudo As String = Request("Adeudo")
        Dim Canceladas As String = Request("Canceladas")
        Dim Detallado As String = Request("Detallado")
        Dim NumEmpresa As Integer = Request("NumEmpresa")
        Dim Consumio As Double = Request("Consumio")
        Dim Orden As Integer = Request("Orden")
        Dim TipoReporte As Integer = Request("TipoReporte")
        Dim TipoEmpresa As Integer = Request("TipoEmpresa")
        Dim NumSerie As Integer = Request("NumSerie")
        Dim NumEs As Integer = Request("NumEs")

        ' TipoReporte is an Integer compared with string cases through implicit conversion. A
        ' value outside 1 to 7 matches no case and leaves Archivo empty.
        Select Case TipoReporte
            Case "1"
                'Facturas diarias 
                If (Pagadas = "") Then Pagadas = "0"
                ' Empty flags default to "0" so the later CInt calls receive a number. Empty
                ' company bounds become "0" and "zzzzz", a string range that spans ordinary
                ' alphanumeric codes.
                If (Adeudo = "") Then Adeudo = "0"
                If (Canceladas = "") Then Canceladas = "0"
                If (Detallado = "") Then Detallado = "0"
                If (EmpresaFinal = "") Then EmpresaFinal = "zzzzz"
                If (EmpresaInicial = "") Then EmpresaInicial = "0"
                ' Orden picks the sort layout, and only Orden 1 looks at Detallado: "1" selects
                ' the _res layout. Any other Orden or Detallado value leaves Archivo empty.
                Select Case Orden
                    Case 1
                        Select Case Detallado
                            Case "0"
                                Archivo = "reportesfacturas/Facturas_Diarias.rpt"
                            Case "1"
                                Archivo = "reportesfacturas/Facturas_Diarias_res.rpt"
                        End Select
                    Case 2
                        Archivo = "reportesfacturas/Facturas_Diarias_OrdenFacturas.rpt"
                    Case 3
                        Archivo = "reportesfacturas/Facturas_Diarias_OrdenEmpresas.rpt"
                    Case 4
                        Archivo = "reportesfacturas/Facturas_Diarias_RFC.rpt"
                End Select
            Case "2"
                'Facturas no pagadas en funcion de los dias de mas
                If (NumEmpresa <> "-1") Then
                    ' A NumEmpresa of -1 selects the all-companies layout. The same test in the
                    ' second Select skips Emp_Seleccionadas for that layout.
                    Archivo = "reportesfacturas/Facturas_Vencidas.rpt"
                Else
                    Archivo = "reportesfacturas/Facturas_Vencidas_Todas.rpt"
                End If
            Case "3"
                'Clientes principales
                If (Detallado = "") Then Detallado = "0"
                ' Here Detallado "0" selects the long layout and "1" the shorter one.
                Select Case Detallado
                    Case "0"
                        Archivo = "reportesfacturas/Clientes_Principales_Largo.rpt"
                    Case "1"
                        Archivo = "reportesfacturas/Clientes_Principales.rpt"
                End Select
            Case "4"
                'Facturas por producto. 
                If (Pagadas = "") Then Pagadas = "0"
                If (Adeudo = "") Then Adeudo = "0"
                If (Canceladas = "") Then Canceladas = "0"
                If (Detallado = "") Then Detallado = "0"
                If (EmpresaFinal = "") Then EmpresaFinal = "zzzzz"
                If (EmpresaInicial = "") Then EmpresaInicial = "0"
                Archivo = "reportesfacturas/Facturas_por_Producto.rpt"
            Case "5"
                'Intervalo de facturas complemento de reporte de facturas
                If (Pagadas = "") Then Pagadas = "0"
                If (Adeudo = "") Then Adeudo = "0"
                If (Canceladas = "") Then Canceladas = "0"
                If (Detallado = "") Then Detallado = "0"
                If (EmpresaFinal = "") Then EmpresaFinal = "zzzzz"
                If (EmpresaInicial = "") Then EmpresaInicial = "0"
                Archivo = "reportesfacturas/Intervalo_de_Facturas.rpt"
            Case "6"
                Archivo = "reportesfacturas/Movimientos_Facturados.rpt"
            Case "7"
                Archivo = "reportesfacturas/Facturas_IEPS2.rpt"
        End Select

        ' NumEs is added for every report type, before AgregarParametro starts replacing the
        ' shared fields.
        Parametro.ParameterFieldName = "NumEs"
        myDiscreteValue.Value = NumEs
        Parametro.CurrentValues.Add(myDiscreteValue)
        Parametros.Add(Parametro)

        Dim Tipos As Array
        Dim cont As Integer
        Dim Dia1, Dia2, Dia3 As Integer

        ' Each case sends exactly the parameter names its chosen report file expects. Adding a
        ' report or changing a layout means keeping both Select blocks in step.
        Select Case TipoReporte
            Case "1"
                'Facturas diarias 
                Tipos = Split(TTFactura, ",")
                ' The loop stops one element short of the split result. For TTFactura "1,3,-1,",
                ' Split yields "1","3","-1","", and the loop sends Tipo0=1, Tipo1=3 and Tipo2=99
                ' while the trailing empty piece is never converted. Any -1 is rewritten to 99
                ' before CInt.
                For cont = 0 To UBound(Tipos) - 1
                    If Tipos(cont) = "-1" Then
                        Tipos(cont) = "99"

                    End If
                    AgregarParametro(CInt(Tipos(cont)), "Tipo" & cont.ToString)
                Next

                'Los demas parametros que no son multiples
                AgregarParametro(CInt(Pagadas), "Pagadas")
                AgregarParametro(CInt(Adeudo), "Adeudo")
                AgregarParametro(CInt(Canceladas), "Canceladas")
                AgregarParametro(CDate(FechaInicial), "FechaInicial")
                AgregarParametro(CDate(FechaFinal), "FechaFinal")
                AgregarParametro(EmpresaInicial, "EmpresaInicial")
                AgregarParametro(EmpresaFinal, "EmpresaFinal")
            Case "2"
                'Facturas no pagadas en funcion de los dias de mas
                AgregarParametro(Dia1, "Dia1")
                AgregarParametro(Dia2, "Dia2")
                AgregarParametro(Dia3, "Dia3")
                AgregarParametro(TipoEmpresa, "TipoEmpresa")
                If (NumEmpresa <> "-1") Then
                    AgregarParametro(NumEmpresa, "Emp_Seleccionadas")
                End If
            Case "3"
                'Clientes principales
                AgregarParametro(CDate(FechaInicial), "FechaInicial")
                AgregarParametro(CDate(FechaFinal), "FechaFinal")
                ' The Consumio request value is what this report receives under the name
                ' NumeroClientes.
                AgregarParametro(Consumio, "NumeroClientes")
            Case "4"
                'Facturas por producto. 
                Tipos = Split(TTFactura, ",")
                ' This uses the same splitting and -1 to 99 rewriting as the daily report, so the
                ' same Tipo0, Tipo1… names are produced.
                For cont = 0 To UBound(Tipos) - 1
                    If Tipos(cont) = "-1" Then
                        Tipos(cont) = "99"
                    End If
                    AgregarParametro(CInt(Tipos(cont)), "Tipo" & cont.ToString)
                Next
                'Los demas parametros que no son multiples
                AgregarParametro(CInt(Pagadas), "Pagadas")
                AgregarParametro(CInt(Adeudo), "Adeudo")
                AgregarParametro(CInt(Canceladas), "Canceladas")
                AgregarParametro(CDate(FechaInicial), "FechaInicial")
                AgregarParametro(CDate(FechaFinal), "FechaFinal")
                AgregarParametro(EmpresaInicial, "EmpresaInicial")
                AgregarParametro(EmpresaFinal, "EmpresaFinal")
            Case "5"
                'Intervalo de facturas complemento de reporte de facturas
                Tipos = Split(TTFactura, ",")
                For cont = 0 To UBound(Tipos) - 1
                    If Tipos(cont) = "-1" Then
                        Tipos(cont) = "99"
                    End If
                    AgregarParametro(CInt(Tipos(cont)), "Tipo" & cont.ToString)
                Next
                'Los demas parametros que no son multiples
                AgregarParametro(CInt(Pagadas), "Pagadas")
                AgregarParametro(CInt(Adeudo), "Adeudo")
                AgregarParametro(CInt(Canceladas), "Canceladas")
                ' This report filters by invoice number range and series instead of dates. The
                ' invoice bounds are passed as Double, and the series number is added last.
                AgregarParametro(FacturaInicial, "FacturaInicial")
                AgregarParametro(FacturaFinal, "FacturaFinal")
                AgregarParametro(EmpresaInicial, "EmpresaInicial")
                AgregarParametro(EmpresaFinal, "EmpresaFinal")

                AgregarParametro(NumSerie, "NumSerie")

            Case "6"
                AgregarParametro(CDate(FechaInicial), "FechaInicial")
                AgregarParametro(CDate(FechaFinal), "FechaFinal")
            Case "7"
                AgregarParametro(CDate(FechaInicial), "FechaInicial")
                AgregarParametro(CDate(FechaFinal), "FechaFinal")
        End Select

        ' An empty Archivo from an unmatched option is passed to the report source unchanged.
        CrystalReportSource1.Report.FileName = Archivo
        CrystalReportViewer1.DataBind()
        CrystalReportViewer1.ParameterFieldInfo = Parametros

    End Sub
    ''' <summary>
    ''' Without Multiple, a new named field is created, given one discrete value and appended to
    ''' Parametros. With Multiple set to True, the value is added to the current Parametro instead,
    ''' so repeated calls give one parameter several values. That use must follow a call that
    ''' created the field, and no caller here passes True.
    ''' </summary>
    Public Sub AgregarParametro(ByVal Valor As Object, ByVal NombreParametro As String, Optional ByVal Multiple As Boolean = False)
        If Not Multiple Then
            Parametro = New ParameterField
            Parametro.ParameterFieldName = NombreParametro
        End If
        ' A new discrete value object is created on each call, so entries already added never
        ' share the object whose Value is set here.
        myDiscreteValue = New ParameterDiscreteValue
        myDiscreteValue.Value = Valor
        Parametro.CurrentValues.Add(myDiscreteValue)
        If Not Multiple Then
            Parametros.Add(Parametro)
        End If
    End Sub
End Class
