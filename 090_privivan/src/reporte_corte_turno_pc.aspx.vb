Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports msgbox
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Partial Class reporte_corte_turno_pc
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Parametros, Parametro and myDiscreteValue are used only by AgregarParametro. The PDF path
    ''' works through rptDocument and the two fields below instead.
    ''' </summary>
    Public Parametros As New ParameterFields
    Public Parametro As New ParameterField
    Public myDiscreteValue As New ParameterDiscreteValue
    Private rptDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument
    ''' <summary>
    ''' AgregarParametroPDF replaces both fields on every non-Multiple call. The whole
    ''' ValorParametros list is then assigned to the report parameter's CurrentValues.
    ''' </summary>
    Private ValorParametros As New ParameterValues
    Private ValorParametro As New ParameterDiscreteValue

    ''' <summary>
    ''' Typed access to the profile and the application object of the current request.
    ''' </summary>
    Protected ReadOnly Property Profile() As Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, Web.Profile.DefaultProfile)
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An expiry of 0 stops browsers from reusing a cached response, so each load runs a fresh
        ' export.
        Response.Expires = 0
        DirectoPDF()
    End Sub
    ''' <summary>
    ''' With Multiple False, this starts a new named field, adds Valor to it, and appends the field
    ''' to Parametros. With True, Valor is added to the field from the previous call, so the first
    ''' value for a name must be passed with False.
    ''' </summary>
    Public Sub AgregarParametro(ByVal Valor As Object, ByVal NombreParametro As String, ByVal Multiple As Boolean)
        If Not Multiple Then
            Parametro = New ParameterField()
            Parametro.ParameterFieldName = NombreParametro
        End If
        myDiscreteValue = New ParameterDiscreteValue()
        myDiscreteValue.Value = Valor
        Parametro.CurrentValues.Add(myDiscreteValue)
        If Not Multiple Then
            Parametros.Add(Parametro)
        End If

    End Sub
    ''' <summary>
    ''' rptDocument must already be loaded. With Multiple False, a fresh value list is started; with
    ''' True, Valor goes into the list from the previous call. Looking up a parameter name the
    ''' report does not define throws, and DirectoPDF's outer Try catches it.
    ''' </summary>
    Public Sub AgregarParametroPDF(ByVal Valor As Object, ByVal NombreParametro As String, ByVal Multiple As Boolean)
        If Not Multiple Then
            ValorParametros = New ParameterValues
            ValorParametro = New ParameterDiscreteValue()
        End If

        ValorParametro.Value = Valor
        ValorParametros.Add(ValorParametro)
        rptDocument.ParameterFields(NombreParametro).CurrentValues = ValorParametros
    End Sub

    '********************************** Codigo para agregar  de manera manual los parametros para el Reporte de Crystal
    Protected Sub DirectoPDF()
        Dim NumEs As Integer
        Dim numcorteturno As Integer
        Dim DetallesPosCarga As Integer
        Dim DetallesDesp As Integer
        Dim Detalles As Integer

        ' Request.Item searches the query string, form, cookies and server variables. A missing
        ' key gives Nothing, which converts to 0. Non-numeric text throws here, before either Try
        ' block is entered.
        NumEs = Request.Item("NumEs")
        numcorteturno = Request.Item("numcorteturno")
        DetallesPosCarga = Request.Item("DetallesPosCarga")
        DetallesDesp = Request.Item("DetallesDesp")
        Detalles = Request.Item("Detalles")

        ' The "N" format gives 32 hex digits without hyphens, so each request writes its own file,
        ' named like corte_turno_pc_ followed by 32 hex digits and .pdf.
        Dim NombrePDF As String = "corte_turno_pc_" & Guid.NewGuid().ToString("N") & ".pdf"
        Dim RutaPDF As String
        RutaPDF = Server.MapPath("/privivan/temporales/") & NombrePDF
        Dim RutaReporte As String
        ' Only the text "1" selects corte_turno_pc.rpt. Any other value, or no value, selects
        ' corte_turno_pc_ras.rpt.
        If (Request.Item("ImprimirCompleto") = "1") Then
            RutaReporte = Server.MapPath("/privivan/gasolinera/administracion/corteturno/") & "corte_turno_pc.rpt"
        Else
            RutaReporte = Server.MapPath("/privivan/gasolinera/administracion/corteturno/") & "corte_turno_pc_ras.rpt"
        End If
        Try

            rptDocument = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
            rptDocument.Load(RutaReporte)
            '____________________________________________________________________
            '____________________________________________________________________
            '********************************** Codigo para agregar  de manera manual los parametros para el Reporte de Crystal(PDF)

            AgregarParametroPDF(NumEs, "NumEs", False)
            ' The names passed here must match the report's parameter names. The query key
            ' numcorteturno maps to the parameter NumCorteTurno.
            AgregarParametroPDF(numcorteturno, "NumCorteTurno", False)
            AgregarParametroPDF(DetallesPosCarga, "DetallesPosCarga", False)
            AgregarParametroPDF(DetallesDesp, "DetallesDesp", False)
            AgregarParametroPDF(Detalles, "Detalles", False)

            '********************************** Codigo para agregar  de manera manual los parametros para el Reporte de Crystal(PDF)

            '____________________________________________________________________
            Try
                ' Writes the PDF into the temporales folder. The label then carries a script that
                ' sends the browser to that same file's URL.
                rptDocument.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, RutaPDF)
                rptDocument.Close()
                rptDocument = Nothing
                lblEjecutar.Text = "<script>location='/privivan/temporales/" & NombrePDF & "';</script>"

            Catch ex As Exception
                ' When the export fails, the message is followed by the names of all parameters
                ' the report defines, separated by commas, with no comma before the first name.
                lblEjecutar.Text = ex.Message & "<br />El reporte requiere los parametros:"
                For I As Integer = 0 To rptDocument.ParameterFields.Count - 1
                    If I > 0 Then
                        lblEjecutar.Text = lblEjecutar.Text & ", "
                    End If
                    lblEjecutar.Text = lblEjecutar.Text & rptDocument.ParameterFields.Item(I).Name.Trim()
                Next
                lblEjecutar.ForeColor = Color.Red
                lblEjecutar.Font.Bold = True
            End Try
        Catch ex As Exception
            ' Failures while loading the report or assigning parameters land here. They are shown
            ' as red bold text, without the parameter list.
            lblEjecutar.Text = ex.Message
            lblEjecutar.ForeColor = Color.Red
            lblEjecutar.Font.Bold = True
        End Try

    End Sub
End Class
