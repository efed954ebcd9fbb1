Imports System.Data.SqlClient
Imports System.Web.Security
Imports System.Web.Mail
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class movimiento_centro
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shows one movement record of a center. On every load it reads the folio and center number
    ''' from the request and queries TMovs for the matching row, resolving names from related tables
    ''' through subqueries, then copies selected columns into labels. A connection failure sends the
    ''' user to the application's error page. Any later failure, including no matching row, hides
    ''' Panel and shows PanelNo instead. The connection string, error page and server details come
    ''' from application state, and the timeout comes from TimeOutCommand.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        '
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This runs on postbacks too, since there is no IsPostBack check. The request value is
        ' converted to Integer at this call, so a non-numeric NumFolioCentro fails here, before
        ' either Try block in BuscaMov runs.
        BuscaMov(Request.Item("NumFolioCentro"))
    End Sub
    Protected Sub BuscaMov(ByVal FolioCR As Integer)

        Dim Conn As SqlConnection = Nothing
        Dim Comm As New SqlCommand
        Dim Reg As SqlDataReader = Nothing
        Dim SQL As String
        ' The connection string is read from application state. Conn stays Nothing until the first
        ' Try builds it.
        Dim cadena_conexion As String = Application("Conexion")

        SQL = ""

        Try
            Conn = New SqlConnection(cadena_conexion)
            Conn.Open()
            Comm.Connection = Conn
        Catch
            ' The redirect carries the database and server names plus the error text, with line
            ' breaks removed by Codificar.QuitarCambioDeLinea. Response.Redirect ends the
            ' response, so the query below does not run.
            Response.Redirect(Application("PaginaError") + _
                        "?back=-1&err=0&ref=Base Datos: " + Application("BD") + _
                        ", Servidor: " + Application("Servidor") + _
                         "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' Each lookup column is a scalar subquery keyed on a TMovs foreign key, so an
            ' unmatched key yields NULL rather than dropping the row. Factura joins the trimmed
            ' invoice number to the series description. Kilometraje falls back to 0 when NULL.
            SQL = "Select " & _
                        "NumCentro, " & _
                        "NumMov, " & _
                        "NumEs, " & _
                        "NumPosCarga, " & _
                        "Kilometraje=isnull(Kilometraje,0), " & _
                        "Descripcion, " & _
                        "FechaIni, " & _
                        "Fecha, " & _
                        "FechaFact, " & _
                        "Volumen, " & _
                        "Monto, " & _
                        "MontoAut, " & _
                        "Saldo, " & _
                        "Totalizador, " & _
                        "FolioCR, " & _
                        "NumMovFact, " & _
                        "NumFactura, " & _
                        "RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " & _
                        "Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " & _
                        "Departamento=(Select Descripcion From TDeptos Where NumDepto = TMovs.NumDepto), " & _
                        "Conductor=(Select SobreNombre From TConductores Where NumConductor = TMovs.NumConductor), " & _
                        "Vehiculo=(Select Placas From TVehiculos Where NumVehiculo = TMovs.NumVehiculo), " & _
                        "Usuario=(Select SobreNombre From TUsuarios Where NumUsuario = TMovs.NumUsuario), " & _
                        "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
                        "SecDespacho=(Select Descripcion From TTSecDespacho Where SecDespacho = TMovs.SecDespacho), " & _
                        "Factura=LTrim(RTrim(str(NumFactura)))+(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie), " & _
                        "TipoMov=(Select Descripcion From TTipoMov Where TipoMov = TMovs.TipoMov), " & _
                        "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto) " & _
                    "From TMovs " & _
                    "Where FolioCR = " & FolioCR.ToString() & " and NumCentro = @NumCentro"

            ' The center number is bound as a string parameter taken from the NumCentro request
            ' item. The folio is already in the SQL text as an integer.
            Comm.Parameters.AddWithValue("@NumCentro", Request.Item("NumCentro").ToString())
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = SQL

            Reg = Comm.ExecuteReader

            ' The result of Read is not checked. When no row matches, the first Reg.Item call
            ' throws and the Catch shows PanelNo. If several rows match, only the first is
            ' displayed.
            Reg.Read()
            ' Each label gets an empty string for NULL. Other values are converted to text
            ' implicitly, so dates and numbers use the current culture.
            LNumEs.Text = If(IsDBNull(Reg.Item("NumEs")), "", Reg.Item("NumEs"))
            LFolio.Text = If(IsDBNull(Reg.Item("NumMov")), "", Reg.Item("NumMov"))
            LPosCarga.Text = If(IsDBNull(Reg.Item("NumPosCarga")), "", Reg.Item("NumPosCarga"))
            LFechaFact.Text = If(IsDBNull(Reg.Item("FechaFact")), "", Reg.Item("FechaFact"))
            LFecha.Text = If(IsDBNull(Reg.Item("Fecha")), "", Reg.Item("Fecha"))
            ' Saldo alone is formatted as currency, so 1500 becomes the current culture's currency
            ' text, such as $1,500.00.
            LSaldo.Text = If(IsDBNull(Reg.Item("Saldo")), "", FormatCurrency(Reg.Item("Saldo")))
            LRazonSocial.Text = If(IsDBNull(Reg.Item("RazonSocial")), "", Reg.Item("RazonSocial"))
            LSiglas.Text = If(IsDBNull(Reg.Item("Siglas")), "", Reg.Item("Siglas"))
            LDespachador.Text = If(IsDBNull(Reg.Item("Despachador")), "", Reg.Item("Despachador"))
            LFactura.Text = If(IsDBNull(Reg.Item("Factura")), "", Reg.Item("Factura"))
            LNumCentro.Text = If(IsDBNull(Reg.Item("NumCentro")), "", Reg.Item("NumCentro"))
            ' Panel and PanelNo are set as a pair, so exactly one of them is visible after the
            ' lookup.
            Panel.Visible = True
            PanelNo.Visible = False
        Catch
            Panel.Visible = False
            PanelNo.Visible = True
        Finally
            ' This runs after both success and failure of the query.
            Conn.Close()
            Conn = Nothing
        End Try

    End Sub

End Class
