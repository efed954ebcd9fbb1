' Lets a remote company user look up one TMovs movement by number, see its details and record a
' new Kilometraje value for it. Page_Load puts the company number in Session("Empresa_Remoto"),
' and every database method filters by that value. A search goes through BuscaMov, which fills the
' labels, shows Panel and sets BanderaK to "1". BtnAceptar then calls Kilometraje, which saves the
' typed value and clears the form. Each database method opens its own connection from
' Application("Conexion") and closes it in Finally.
Imports System
Imports System.Data.SqlClient
Imports System.Math
Imports System.Web
Imports System.Web.HttpServerUtility
Imports Microsoft.VisualBasic

Partial Class kilometraje_remoto
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs the designer's InitializeComponent before any Load handling.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This call is required by the ASP.NET Web Form Designer.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set on every request, whether or not a company is validated.
        Session("Action") = "/privivan/remoto/kilometrajeremoto/kilometraje_remoto.aspx?nada=0"
        ' When the request carries Bandera=1, the company is checked again against CRFC and
        ' CCodAccesoRem. The number and name it returns replace what the session held before.
        If Request("Bandera") = "1" Then
            Dim myRemoto As New Remoto
            Call myRemoto.ValidarEmpresa(Application("Conexion"), Request("CRFC"), Request("CCodAccesoRem"))
            Session("Empresa_Remoto") = myRemoto.NumEmpresa
            Session("RazonSocial") = myRemoto.RazonSocial
        End If
        ' If the session holds no numeric company number (for example, nothing was ever
        ' validated), the handler stops and the title and labels are left unfilled.
        If Not IsNumeric(Session("Empresa_Remoto")) Then
            Exit Sub
        Else
            ' The title and both labels are filled only on the first load, using the text stored
            ' in Session("Kilometraje").
            If Not Page.IsPostBack Then
                Titulo.Text = "Captura de " + Session("Kilometraje")
                LKilometraje1.Text = Session("Kilometraje")
                LKilometraje2.Text = Session("Kilometraje")
                ' Each key press in the Kilometraje box calls the client script submitbuscar with
                ' the name of the accept button.
                CKilometraje.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnAceptar');")
            End If
        End If
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        ' An empty search box starts no search.
        If CBusquedaMov.Text <> "" Then
            Call BuscaMov(CBusquedaMov.Text)
        End If
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' Leaves without saving.
        Response.Redirect("/privivan/remoto/selvoto_remoto.aspx")
    End Sub

    Private Sub CBusquedaMov_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBusquedaMov.TextChanged
        ' Searches on text change only when the text is numeric, so typing letters does nothing.
        If IsNumeric(CBusquedaMov.Text) Then Call BuscaMov(CBusquedaMov.Text)
    End Sub

    ''' <summary>
    ''' The box is cleared first, so a failed or empty lookup never leaves an earlier movement's
    ''' value on screen.
    ''' </summary>
    Protected Sub BuscaMov(ByVal NumMov As Integer)
        Dim BD As SqlConnection = Nothing
        Dim Comm As New SqlCommand
        Dim rs As SqlDataReader = Nothing
        Dim strConexion As String
        Dim query As String
        strConexion = Application("Conexion")
        query = ""
        CKilometraje.Text = ""
        Try
            BD = New SqlConnection(strConexion)
            BD.Open()
            Comm.Connection = BD
        Catch
            ' A connection failure sends the user to the error page with the database and server
            ' names and the error text.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Subqueries turn the foreign keys into readable names. NumEmpresa = @NumEmpresa
            ' limits the result to the session's company, and NumVehiculo > 0 skips movements with
            ' no vehicle.
            query = "Select NumEs, NumPosCarga, Kilometraje, Descripcion, FechaIni, Fecha, FechaFact, Volumen, Monto, MontoAut, Saldo, Totalizador," + _
                     "RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " + _
                     "Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TMovs.NumEmpresa), " + _
                     "Departamento=(Select Descripcion From TDeptos Where NumDepto = TMovs.NumDepto), " + _
                     "Conductor=(Select SobreNombre From TConductores Where NumConductor = TMovs.NumConductor), " + _
                     "Vehiculo=(Select Placas From TVehiculos Where NumVehiculo = TMovs.NumVehiculo), " + _
                     "Usuario=(Select SobreNombre From TUsuarios Where NumUsuario = TMovs.NumUsuario), " + _
                     "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " + _
                     "SecDespacho=(Select Descripcion From TTSecDespacho Where SecDespacho = TMovs.SecDespacho), " + _
                     "Factura=LTrim(RTrim(str(NumFactura)))+(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie), " + _
                     "TipoMov=(Select Descripcion From TTipoMov Where TipoMov = TMovs.TipoMov), " + _
                     "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto) " + _
                     "From TMovs Where NumMov = " + NumMov.ToString + " and NumVehiculo > 0 and NumEmpresa = @NumEmpresa "
            Comm.Parameters.AddWithValue("@NumEmpresa", Session("Empresa_Remoto"))
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = query
            rs = Comm.ExecuteReader()
            ' The result of Read is not checked. If no row matches, reading an item throws and
            ' control goes to the Catch, which shows PanelNo. A NULL in any column copied to a
            ' label also ends in the Catch.
            rs.Read()
            LDescripcion.Text = rs.Item("Descripcion")
            LFecha.Text = rs.Item("Fecha")
            LVolumen.Text = FormatNumber(rs.Item("Volumen"))
            LMonto.Text = FormatCurrency(rs.Item("Monto"))
            LRazonSocial.Text = rs.Item("RazonSocial")
            LSiglas.Text = rs.Item("Siglas")
            LDepartamento.Text = rs.Item("Departamento")
            LConductor.Text = rs.Item("Conductor")
            LVehiculo.Text = rs.Item("Vehiculo")
            LUsuarioMov.Text = rs.Item("Usuario")
            LDespachador.Text = rs.Item("Despachador")
            LTipoMov.Text = rs.Item("TipoMov")
            LProducto.Text = rs.Item("Producto")
            ' Example: a stored 12500 fills both the box and hdnKilometrajeANT with 12500. A NULL
            ' leaves the box empty and sets the hidden previous value to "0".
            If IsNumeric(rs.Item("Kilometraje")) Then
                CKilometraje.Text = rs.Item("Kilometraje")
                hdnKilometrajeANT.Value = rs.Item("Kilometraje")
            Else
                hdnKilometrajeANT.Value = "0"
            End If
            rs.Close()
            ' Panel visible with BanderaK = "1" marks that a movement is loaded and ready to
            ' accept a value.
            Panel.Visible = True
            PanelNo.Visible = False
            BanderaK.Value = "1"
        Catch
            ' Hides the details and shows the "not found" panel. BanderaK = "0" marks that no
            ' movement is loaded.
            Panel.Visible = False
            PanelNo.Visible = True
            BanderaK.Value = "0"
        Finally
            BD.Close()
            BD = Nothing
        End Try
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ' Saves the typed value for the movement number in the search box.
        Call Kilometraje()
    End Sub

    ''' <summary>
    ''' The movement number and Kilometraje are passed as the raw box text, so their conversion
    ''' happens on the server side.
    ''' </summary>
    Protected Sub Kilometraje()
        Dim BD As SqlConnection = Nothing
        Dim Comm As New SqlCommand
        Dim rs As SqlDataReader = Nothing
        Dim strConexion As String
        Dim query As String
        strConexion = Application("Conexion")
        query = ""
        Try
            BD = New SqlConnection(strConexion)
            BD.Open()
            Comm.Connection = BD
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The Kilometraje procedure runs only if the movement belongs to the session's
            ' company. For any other number the statement does nothing and raises no error.
            query = "If Exists(Select NumMov From TMovs Where NumMov = @NumMov and NumEmpresa = @NumEmpresa) Exec Kilometraje @NumMov, @Kilometraje"
            Comm.Parameters.AddWithValue("@NumMov", CBusquedaMov.Text)
            Comm.Parameters.AddWithValue("@Kilometraje", CKilometraje.Text)
            Comm.Parameters.AddWithValue("@NumEmpresa", Session("Empresa_Remoto"))
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = query
            Comm.ExecuteNonQuery()
        Catch
            ' On failure, redirects to the error page with the text of the query that was run.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, query))
        Finally
            BD.Close()
            BD = Nothing
        End Try
        ' After a save, the search is cleared and both panels are hidden, so the next movement
        ' starts from an empty screen.
        CBusquedaMov.Text = ""
        BanderaK.Value = "0"
        Panel.Visible = False
        PanelNo.Visible = False
    End Sub

    ''' <summary>
    ''' Deletes the movement whose number is in the search box, but only if it belongs to the
    ''' session's company. It then resets the form the same way Kilometraje does.
    ''' </summary>
    Protected Sub Eliminar()
        Dim BD As SqlConnection = Nothing
        Dim Comm As New SqlCommand
        Dim rs As SqlDataReader = Nothing
        Dim strConexion As String
        Dim query As String
        strConexion = Application("Conexion")
        query = ""
        Try
            BD = New SqlConnection(strConexion)
            BD.Open()
            Comm.Connection = BD
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            query = "Delete TMovs Where NumMov = @NumMov and NumEmpresa = @NumEmpresa"
            Comm.Parameters.AddWithValue("@NumMov", CBusquedaMov.Text)
            Comm.Parameters.AddWithValue("@NumEmpresa", Session("Empresa_Remoto"))
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = query
            Comm.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, query))
        Finally
            BD.Close()
            BD = Nothing
        End Try
        CBusquedaMov.Text = ""
        BanderaK.Value = "0"
        Panel.Visible = False
        PanelNo.Visible = False
    End Sub

    Private Sub LinkManual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkManual.Click
        ' Switches to the manual capture page.
        Response.Redirect("/privivan/gasolinera/operacion/kilometraje/kilometraje_manual.aspx")
    End Sub

    Private Sub BtnEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEliminar.Click

    End Sub

End Class
