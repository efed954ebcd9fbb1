Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

''' <summary>
''' Web Forms page that records a manual fuel sale charged to a company whose remote center answers
''' over HTTP. Page_Load checks the privilege and fills the form. BuscarEmpresas and DoDataBind find
''' and probe the candidate centers. VerificarProducto confirms that the product exists at the
''' chosen center. BtnAceptar_Click writes the sale inside a SQL transaction and commits only after
''' the center accepts the same sale.
''' </summary>
Public Class ventas_combustibles_centro
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LEstacion As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Hidden step marker read at the end of Page_Load to move the focus: "2" focuses CDescripcion
    ''' and becomes "3", "3" focuses CBusqueda. The search paths set it to "1", and client script on
    ''' CBusqueda also sets it to 1.
    ''' </summary>
    Protected WithEvents Avance As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents NumDepto As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents NumConductor As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents NumVehiculo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents submi As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CNumEs As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumCentro As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumPosCarga As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CPrecio As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CIPClientes As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents CFolio As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LinkHTML As Global.System.Web.UI.HtmlControls.HtmlAnchor
    Protected WithEvents L As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CBusqueda As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnBuscar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents PanelBusqueda As Global.System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' The code reads this grid's cells by position: 0 company number, 1 operating state used for
    ''' row colors, 2 Siglas, 3 RazonSocial, 5 connection status written by DoDataBind, 7 state
    ''' description, 8 NumCentro, 9 IPClientes.
    ''' </summary>
    Protected WithEvents DatosEmpresa As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents PanelEmpresas As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents LRazonSocial As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LSiglas As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LEstadoOperEmp As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CNumEmpresa As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents PanelEmpresa As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents CMonto As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Requiredfieldvalidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Rangevalidator1 As Global.System.Web.UI.WebControls.RangeValidator
    ''' <summary>
    ''' Each item value has the form "Producto#Tipo#Precio#Codigo", built by the products query in
    ''' Page_Load. VerificarProducto, GeneraCodigoCentro and BtnAceptar_Click split it on "#" and
    ''' take parts 0 to 3 by index.
    ''' </summary>
    Protected WithEvents CProducto As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CDescripcion As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RRazonSocial As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VRazonSocial As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents CFecha As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents CHora As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VFechaCaducidad As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents VHoraDeEjecucion As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents REHora As Global.System.Web.UI.WebControls.RangeValidator
    Protected WithEvents CNumDepto As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Holds the result text of VerificarProducto. BtnAceptar_Click checks its first 40 characters
    ''' before it records anything.
    ''' </summary>
    Protected WithEvents LMensaje2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents REFechaCaducidadMayor As Global.System.Web.UI.WebControls.CompareValidator
    Protected WithEvents REFechaCaducidadMenor As Global.System.Web.UI.WebControls.CompareValidator
    Protected WithEvents BtnAceptar As Global.BtnVELLARO.BotonEnviar
    Protected WithEvents BtnCancelar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents PanelMovimiento As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents LUltimoMovimiento As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LMensaje As Global.System.Web.UI.WebControls.Label
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents Cuerpo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Web Forms.
    'No lo modifique con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método

        InitializeComponent()
    End Sub

#End Region
    ''' <summary>
    ''' Runs on every request. It refreshes the session identifier, checks privilege 13 and branches
    ''' on the result. The form is filled only on the first load, and the focus step logic at the
    ''' end runs on every request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' A failure in either identifier call sends the user to the error page with code 1100,
            ' passing Err.Description through Codificar.QuitarCambioDeLinea.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The new identifier is computed from the previous session value and the posted
            ' idenvalidar2. It is echoed into the hidden field so the next postback sends it back.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CType(Application("Conexion"), String), CType(Session("IDSession"), String), CType(Session("idenvalidar"), String), Request("idenvalidar2"), 1)
            idenvalidar.Value = CType(Session("idenvalidar"), String)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' adaptador copies IDSession. Later the station lookup uses it as the Identificador
            ' key in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = CType(Session("adaptador"), String)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim ClassSelvoto As New ClassSelvoto

        ' Permiso results: 0 goes to the error page, -1 is denied, 1 is allowed and shows the
        ' user's nickname and number, 2 is suspended. Any other value matches no case and the page
        ' continues.
        Select Case ClassSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 13)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                'No tiene el Privilegio para utilizar esta Opcion
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Ventas de Combustibles Manuales"
                Session("mensaje3") = "Opcion: Cargo y Abono a Empresas"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = ClassSelvoto.SobreNombre
                CNumUsuario.Text = ClassSelvoto.NumUsuario
            Case 2
                'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        If Not Page.IsPostBack Then

            'Verificar si es la Fecha de Facturacion
            If Session("FechaFacturacion") <> "" Then
                CFecha.Value = Session("FechaFacturacion")
                CHora.Text = Session("HoraFacturacion")
            Else
                'Inicializar Fecha y Hora
                CFecha.Value = FormatDateTime(Now, DateFormat.ShortDate)
                ' With no saved billing date, the date defaults to today and the time to now,
                ' passed through Fechas.Hora4.
                CHora.Text = Fechas.Hora4(FormatDateTime(Now, DateFormat.ShortTime))
            End If

            'Verificar si ya Habia Buscado otra  Empresa
            If Session("CBusqueda") <> "" Then
                CBusqueda.Text = Session("CBusqueda")
            End If

            'Validacion de Fechas 
            REFechaCaducidadMayor.ValueToCompare = FormatDateTime(Now, DateFormat.ShortDate)
            ' The two date validators compare against today and the same day one month earlier.
            ' For example, if today is the 15th, the second value is the 15th of the previous
            ' month.
            REFechaCaducidadMenor.ValueToCompare = FormatDateTime(DateAdd(DateInterval.Month, -1, Now), DateFormat.ShortDate)


            'Control Submit del Browser
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');document.forma.Avance.value=1")

            CDescripcion.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnAceptar');")

            'Colocar el Cursor en el Primer Control
            Javascript.SetFocusControl("CBusqueda", Page)

            ' A single connection and command serve the three lookups below. The connection is
            ' closed in the Finally block of the products query.
            Dim Cmd As New SqlClient.SqlCommand
            Dim DR As SqlClient.SqlDataReader = Nothing

            Dim Conexion As String = Application("Conexion")
            Dim Myconexion As SqlClient.SqlConnection = Nothing
            Dim SQL As String = ""

            'Abrir la Conexion
            Try
                Myconexion = New SqlClient.SqlConnection(Conexion)
                Myconexion.Open()
                Cmd.Connection = Myconexion

            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))

            End Try

            'Buscar el Centro Selvoto solicitado
            If Request("NumCentro") <> "" Then
                ' When the query string carries NumCentro, the search box is prefilled with that
                ' center's company Siglas. If there is no row, DR("Siglas") throws and the Catch
                ' swallows it, leaving the box unchanged.
                Try
                    SQL = "Select Siglas From TCentrosSelvoto, TEmpresas Where TCentrosSelvoto.NumEmpresa = TEmpresas.NumEmpresa and NumCentro = @NumCentro"
                    Cmd.CommandTimeout = Variables.TimeOutCommand
                    Cmd.CommandText = SQL
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@NumCentro", Request("NumCentro"))
                    DR = Cmd.ExecuteReader()

                    DR.Read()

                    CBusqueda.Text = DR("Siglas")

                    DR.Close()
                Catch
                End Try
            End If


            'Leer el Numero de la Estacion
            Try
                ' Finds the station registered for this session's identifier. If there is no row,
                ' reading DR("NumEs") after a failed Read throws, and the user is sent to the
                ' station setup page.
                SQL = "Select NumEs, Siglas=(Select Siglas From TEstaciones Where NumEs = TEstacionesTrabajo.NumEs) From TEstacionesTrabajo " & _
                "Where Identificador = @Identificador"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = SQL
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@Identificador", Session("adaptador"))
                DR = Cmd.ExecuteReader()
                DR.Read()
                CNumEs.Text = DR("NumEs")
                LEstacion.Text = DR("Siglas")
                DR.Close()
            Catch
                Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
            End Try

            'Leer los Productos
            Try
                ' Builds each product's composite value. For example, product 3 of type 1 priced
                ' 21.5 becomes "3#1#21.50#" followed by its trimmed Codigo, because
                ' Str(Precio,12,2) gives two decimals and the trims remove padding.
                SQL = "Select Producto=LTrim(RTrim(Str(Producto)))+'#'+LTrim(RTrim(Str(Tipo)))+'#'+LTrim(RTrim(Str(Precio,12,2)))+'#'+LTrim(RTrim(Codigo)), Descripcion From TProductos Where Producto > 0"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = SQL
                DR = Cmd.ExecuteReader()
                CProducto.DataTextField = "Descripcion"
                CProducto.DataValueField = "Producto"
                CProducto.DataSource = DR
                CProducto.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=28&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            Finally
                Myconexion.Close()
                Myconexion = Nothing
            End Try

            ' Search text from the query string or from the session triggers an immediate search.
            ' That search can auto-select the first reachable center.
            If CBusqueda.Text <> "" Then
                Session("CBusqueda") = CBusqueda.Text
                BuscarEmpresas()
                Avance.Value = "1"
            Else
                'Verificar si ya Habia Buscado otra  Empresa
                If Session("CBusqueda") <> "" Then
                    CBusqueda.Text = Session("CBusqueda")
                    BuscarEmpresas()
                    Avance.Value = "1"
                End If
            End If
        End If

        ' Runs after the first-load block on every request. Postback click handlers run after
        ' Load, so a value they set here takes effect on the following request.
        Select Case Avance.Value
            Case "2"
                'Colocar el Cursor en el Siguiente Control
                Javascript.SetFocusControl("CDescripcion", Page)
                Avance.Value = "3"
            Case "3"
                'Colocar el Cursor en el Siguiente Control
                Javascript.SetFocusControl("CBusqueda", Page)

        End Select

        ' Clearing the message here still lets click handlers set it, because ASP.NET raises
        ' postback events after Load.
        LMensaje.Text = ""
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        ' The term is stored before the search because DoDataBind reads it from the session, not
        ' from the text box.
        Session("CBusqueda") = CBusqueda.Text
        BuscarEmpresas()
    End Sub

    ''' <summary>
    ''' Rebinds the grid, then auto-selects the first row only when DoDataBind marked it "Ok".
    ''' CNumCentro and CIPClientes must be set before VerificarProducto, which reads CNumCentro to
    ''' find the center's address.
    ''' </summary>
    Protected Sub BuscarEmpresas()
        Session("CBusqueda") = CBusqueda.Text
        DoDataBind()

        ' An empty grid makes Items(0) throw. The Catch then hides every panel and shows the
        ' not-found alert.
        Try
            'Verificar si el Centro esta Conectado
            If DatosEmpresa.Items(0).Cells(5).Text = "Ok" Then
                CNumEmpresa.Text = DatosEmpresa.Items(0).Cells(0).Text
                LSiglas.Text = DatosEmpresa.Items(0).Cells(2).Text
                LRazonSocial.Text = DatosEmpresa.Items(0).Cells(3).Text
                LEstadoOperEmp.Text = DatosEmpresa.Items(0).Cells(7).Text
                CNumCentro.Text = DatosEmpresa.Items(0).Cells(8).Text
                CIPClientes.Text = DatosEmpresa.Items(0).Cells(9).Text
                PanelEmpresa.Visible = True
                PanelEmpresas.Visible = True
                PanelMovimiento.Visible = True

                'Colocar el Cursor en el Siguiente Control
                Javascript.SetFocusControl("CMonto", Page)

                VerificarProducto()
            Else
                ' The first center is offline, but the list stays visible so another row can be
                ' chosen through DatosEmpresa_ItemCommand.
                PanelEmpresas.Visible = True
                PanelEmpresa.Visible = False
                PanelMovimiento.Visible = False
                LMensaje.Text = "El Centro Selvoto " & DatosEmpresa.Items(0).Cells(3).Text.Trim & " no esta conectado en este Momento. Intentelo mas Tarde o Seleccione otro Centro Selvoto"
                CMonto.Text = ""
                CDescripcion.Text = ""

                'Colocar el Cursor en el Siguiente Control
                Javascript.SetFocusControl("CMonto", Page)
            End If
        Catch
            PanelEmpresa.Visible = False
            PanelEmpresas.Visible = False
            PanelMovimiento.Visible = False
            Mensaje.alert("No se Encontro Ninguna Empresa")
        End Try

    End Sub

    ''' <summary>
    ''' Searches companies by the session term, binds at most three rows, colors them, and probes
    ''' each row's center over HTTP. It then loads the departments of the first row into CNumDepto,
    ''' and redirects to the error page if a query fails.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim da As SqlClient.SqlDataAdapter
        Dim myconexion As SqlClient.SqlConnection = Nothing
        da = Nothing
        Dim ds As DataSet = Nothing
        Dim SQL As String

        Dim Conexion As String = Application("Conexion")
        SQL = ""

        'Abrir la Conexion
        Try
            myconexion = New SqlClient.SqlConnection(Conexion)
            myconexion.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Buscar al Centro en los CLIENTES SELVOTO
        Try
            '09 mayo 2011 No mostrar Empresa BORRADO.
            SQL = "Select Top 3 TEmpresas.NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, " & _
            "EstadoOperEmp=(Select Descripcion From TTEstadoOperEmpresas Where EstadoOperEmpresas = TEmpresas.EstadoOper), " & _
            "NumCentro, Descripcion, IPClientes = (Select IPClientes From TCentrosSelvoto Where NumEmpresa = TEmpresas.NumEmpresa) " & _
            "From TEmpresas, TCentrosSelvoto Where TEmpresas.NumEmpresa = TCentrosSelvoto.NumEmpresa and TipoEmpresa in (1,2) and TEmpresas.NumEmpresa > 0 and (Select Count(*) From TDeptos Where NumEmpresa = TEmpresas.NumEmpresa) > 0 and RazonSocial <> 'BORRADO.' and " & _
            "(RazonSocial Like '%' + @Busqueda + '%' or Siglas Like '%' + @Busqueda + '%' or RFC Like '%' + @Busqueda + '%') " & _
            "Order By Prioridad, Descripcion "

            da = New SqlClient.SqlDataAdapter(SQL, myconexion)
            ' A missing session term becomes an empty string. The pattern '%' + '' + '%' then
            ' matches every row, so an empty search returns the first three eligible companies.
            da.SelectCommand.Parameters.AddWithValue("@Busqueda", If(CStr(Session("CBusqueda")), ""))
            ds = New DataSet

            da.Fill(ds, "TEmpresas")

            DatosEmpresa.DataSource = ds.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()

            ' Coloring by cell 1: "0" gives a red row with white text, "2" gives red text on
            ' white, and any other value keeps the grid's style.
            For i As Integer = 0 To DatosEmpresa.Items.Count - 1
                If DatosEmpresa.Items(i).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(i).BackColor = System.Drawing.Color.Red
                    DatosEmpresa.Items(i).ForeColor = System.Drawing.Color.White
                Else
                    If DatosEmpresa.Items(i).Cells(1).Text = "2" Then
                        DatosEmpresa.Items(i).BackColor = System.Drawing.Color.White
                        DatosEmpresa.Items(i).ForeColor = System.Drawing.Color.Red
                    End If
                End If

                ' Each center is probed in turn with a 3000 timeout argument, so up to three waits
                ' add up. The probe URL is built from the row's IPClientes and NumCentro cells.
                Dim Verificado As String = Codificar.StringGetWebPage("http://" & Trim(DatosEmpresa.Items(i).Cells(9).Text) & "/centro/verificar_centro.aspx?NumCentro=" & Trim(DatosEmpresa.Items(i).Cells(8).Text), 3000)

                ' Only an exact "OK" reply marks the row "Ok" in green. BuscarEmpresas and
                ' DatosEmpresa_ItemCommand test that exact cell text, so the casing must match.
                If Verificado = "OK" Then
                    DatosEmpresa.Items(i).Cells(5).Text = "Ok"
                    DatosEmpresa.Items(i).Cells(5).ForeColor = System.Drawing.Color.Green
                Else
                    ' InStr returns a position, and with Option Strict Off any nonzero position
                    ' counts as True. A reply containing "404" becomes a yellow X, and every other
                    ' reply, including an empty one, becomes a red X.
                    If InStr(Verificado, "404") Then
                        DatosEmpresa.Items(i).Cells(5).Text = "X"
                        DatosEmpresa.Items(i).Cells(5).ForeColor = System.Drawing.Color.Yellow

                    Else
                        DatosEmpresa.Items(i).Cells(5).Text = "X"
                        DatosEmpresa.Items(i).Cells(5).ForeColor = System.Drawing.Color.Red

                    End If

                End If
            Next

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        If DatosEmpresa.Items.Count > 0 Then
            'Buscar los Departamentos en la Empresa
            Try
                SQL = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = @NumEmpresa"
                ' Reuses the same adapter and DataSet, filling a second table "TDeptos" for the
                ' first row's company.
                da.SelectCommand.CommandText = SQL
                da.SelectCommand.Parameters.AddWithValue("@NumEmpresa", DatosEmpresa.Items(0).Cells(0).Text)
                da.Fill(ds, "TDeptos")
                CNumDepto.DataTextField = "Descripcion"
                CNumDepto.DataValueField = "NumDepto"
                CNumDepto.DataSource = ds.Tables("TDeptos").DefaultView
                CNumDepto.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=1009&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try
        Else
            Mensaje.alert("No se Encontro Ninguna Empresa")
        End If
        ' Closes the connection opened at the top once both the search and the department lookup
        ' are done.
        myconexion.Close()
        myconexion = Nothing
    End Sub

    ''' <summary>
    ''' Handles any command from a grid row, but acts only when the row's status cell reads "Ok".
    ''' Otherwise it shows the offline message and hides the entry panels.
    ''' </summary>
    Private Sub DatosEmpresa_ItemCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.ItemCommand

        If e.Item.Cells(5).Text = "Ok" Then
            Dim Cmd As New SqlClient.SqlCommand
            Dim DR As SqlClient.SqlDataReader = Nothing

            Dim Conexion As String = Application("Conexion")
            Dim Myconexion As SqlClient.SqlConnection = Nothing
            Dim SQL As String = ""

            'Abrir la Conexion
            Try
                Myconexion = New SqlClient.SqlConnection(Conexion)
                Myconexion.Open()
                Cmd.Connection = Myconexion

            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))

            End Try

            'Buscar los Departamentos en la Empresa
            Try
                SQL = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = @NumEmpresa"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = SQL
                ' The command is new in this handler, so @NumEmpresa is its only parameter.
                Cmd.Parameters.AddWithValue("@NumEmpresa", e.Item.Cells(0).Text)
                DR = Cmd.ExecuteReader()
                CNumDepto.DataTextField = "Descripcion"
                CNumDepto.DataValueField = "NumDepto"
                CNumDepto.DataSource = DR
                CNumDepto.DataBind()
                DR.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            Finally
                Myconexion.Close()
                Myconexion = Nothing
            End Try


            ' Both sides are strings, so this is a text comparison: "15" > "0" is True and an
            ' empty cell is False. Only then are the company fields filled and the product
            ' rechecked.
            If e.Item.Cells(0).Text > "0" Then
                CNumEmpresa.Text = e.Item.Cells(0).Text
                LRazonSocial.Text = e.Item.Cells(3).Text
                LSiglas.Text = e.Item.Cells(2).Text
                LEstadoOperEmp.Text = e.Item.Cells(7).Text
                CNumCentro.Text = e.Item.Cells(8).Text
                CIPClientes.Text = e.Item.Cells(9).Text
                VerificarProducto()
                'Colocar el Cursor en el Siguiente Control
                Javascript.SetFocusControl("CFolio", Page)
            End If
            ' The panels are shown even when the company number test above fails.
            PanelEmpresa.Visible = True
            PanelMovimiento.Visible = True
        Else
            LMensaje.Text = "El Centro Selvoto " & e.Item.Cells(3).Text.Trim & " no esta conectado en este Momento. Intentelo mas Tarde o Seleccione otro Centro Selvoto"
            PanelEmpresa.Visible = False
            PanelMovimiento.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Records a sale: the local movement, its center number, then the remote insert. The
    ''' transaction is committed only when the center accepts the sale, so a rejected or unanswered
    ''' remote call leaves no local movement.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        ' The text is set only by VerificarProducto's "1" branch. Its first 40 characters are
        ' exactly this phrase in upper case, so the company name appended after it does not affect
        ' the check.
        If UCase(Left(LMensaje2.Text, 40)) = "EL PRODUCTO SI SE ENCUENTRA EN EL CENTRO" Then
            Dim Cmd As New SqlClient.SqlCommand
            Dim Myconexion As SqlClient.SqlConnection = Nothing
            Dim Conexion As String = Application("Conexion")

            NumDepto.Text = CNumDepto.SelectedItem.Value

            Dim Producto As Array

            Dim Transaccion As SqlClient.SqlTransaction = Nothing
            Dim DR As SqlClient.SqlDataReader = Nothing

            Dim SQL As String
            SQL = ""

            'Si es facturación separar la fecha de Facturación
            Dim FechaFullCentro As String

            Dim NumProducto As String
            Dim Tipo As String

            ' For example, the value "3#1#21.50#X" gives NumProducto "3" and Tipo "1", which is
            ' sent as "10". Any other type is sent as "20".
            Producto = Split(CProducto.SelectedItem.Value, "#")
            NumProducto = CType(Producto(0), String)
            Tipo = CType(Producto(1), String)
            If Tipo = "1" Then
                Tipo = "10"
            Else
                Tipo = "20"
            End If

            NumDepto.Text = CNumDepto.SelectedItem.Value

            Try
                Myconexion = New SqlClient.SqlConnection(Conexion)
                Myconexion.Open()
                ' Every command below runs inside this transaction until it is committed or rolled
                ' back.
                Transaccion = Myconexion.BeginTransaction()
                Cmd.Connection = Myconexion
                Cmd.Transaction = Transaccion
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' Assumes a four-digit HHMM time. For example, "0930" gives "dd/mm/yyyy 09:30", and
            ' Set DateFormat dmy makes the server read the date day-first.
            FechaFullCentro = CFecha.Value & " " & Left(CHora.Text, 2) & ":" & Right(CHora.Text, 2)
            Try
                SQL = "Set DateFormat dmy Exec VentaManual @NumEs, @NumEmpresa, @NumDepto, 0, 0, @NumUsuario, @Fecha, @Monto, @Descripcion, @Producto, @Tipo"

                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = SQL
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Cmd.Parameters.AddWithValue("@NumDepto", NumDepto.Text)
                Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                Cmd.Parameters.AddWithValue("@Fecha", FechaFullCentro)
                Cmd.Parameters.AddWithValue("@Monto", CMonto.Text)
                Cmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
                Cmd.Parameters.AddWithValue("@Producto", NumProducto)
                Cmd.Parameters.AddWithValue("@Tipo", Tipo)
                Cmd.ExecuteNonQuery()

            Catch
                Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=923&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Cmd.CommandTimeout = Variables.TimeOutCommand
            ' The new folio is read with @@IDENTITY on the same connection and transaction. It is
            ' then used as NumMov for the TMovs update and padded into the center code.
            Cmd.CommandText = "Select @@IDENTITY as ident"
            DR = Cmd.ExecuteReader()
            DR.Read()
            CFolio.Text = DR("ident")
            DR.Close()

            'Agregamos el Numero del Centro
            Try
                ' Stamps the selected center on the movement just created, still inside the
                ' uncommitted transaction.
                SQL = "update TMovs Set NuMCentro = @NumCentro Where NumMov = @NumMov"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = SQL
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumCentro", CNumCentro.Text)
                Cmd.Parameters.AddWithValue("@NumMov", CFolio.Text)
                Cmd.ExecuteNonQuery()
            Catch
                Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            'Buscar si ya Hay Ventas en ese Centro
            Dim Verificado As String
            Dim CodigoCentro As String

            ' Must run after CFolio is filled, because GeneraCodigoCentro embeds the folio. It
            ' also sets CPrecio from the product value as a side effect, and the center address is
            ' re-read from the database by CNumCentro.
            CodigoCentro = GeneraCodigoCentro()
            CIPClientes.Text = IPClientesCentro()
            ' Only spaces in the description are replaced with %20. The code already carries its
            ' own %20 padding from GeneraCodigoCentro.
            Verificado = Codificar.StringGetWebPage("http://" & Trim(CIPClientes.Text) & "/centro/centroradec/operacion/ventascombustibles/meter_venta_de_selvoto.aspx?CodigoCentro=" & CodigoCentro & "&Descripcion=" & CDescripcion.Text.Trim.Replace(" ", "%20"), 3000)

            ' "Ok" and "Venta ya Ingresada" both mean the center holds the sale, so the local
            ' movement is committed. Any other reply rolls back the movement, and the reply text
            ' is shown.
            If Verificado = "Ok" Or Verificado = "Venta ya Ingresada" Then
                'La Venta existe en el Centro o se Inserto OK
                'Commit a la Tx
                Try
                    Transaccion.Commit()
                Catch
                    Transaccion.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=501&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                Finally
                    Myconexion.Close()
                    Myconexion = Nothing
                End Try

                ' The summary is kept in the session as well as the label, so it records the last
                ' movement beyond this request.
                Session("UltimoMovimiento") = "Venta Manual: " & LRazonSocial.Text & ", Monto:" & CMonto.Text & " Folio:" & CFolio.Text
                LUltimoMovimiento.Text = Session("UltimoMovimiento")
            Else
                'La Venta NO existe en el Centro Selvoto
                Try
                    Transaccion.Rollback()
                    LMensaje.Text = Verificado
                Catch

                Finally
                    Myconexion.Close()
                    Myconexion = Nothing
                End Try

                Session("UltimoMovimiento") = "Error Venta Manual: " & LRazonSocial.Text & ", Monto:" & CMonto.Text

                LUltimoMovimiento.Text = Session("UltimoMovimiento")
            End If

            ' Runs after both outcomes. It refreshes the grid with the stored term and saves the
            ' date and time that the next first load reuses. It then hides the entry panels and
            ' resets the step marker to "1".
            DoDataBind()
            Session("FechaFacturacion") = CFecha.Value
            Session("HoraFacturacion") = CHora.Text
            CDescripcion.Text = ""
            PanelEmpresa.Visible = False
            PanelMovimiento.Visible = False
            PanelEmpresas.Visible = False
            PanelMovimiento.Visible = False
            Avance.Value = "1"
        Else
            Mensaje.alert("Este Producto no esta dado de alta en el Centro Selvoto\n\nVerifique que existe e intentelo de nuevo")
        End If
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Leaves the page without saving anything.
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    ''' <summary>
    ''' Builds the sale code sent to the center. The numeric prefix is "1" followed by NumEs,
    ''' NumCentro, fixed zeros and the product type, and it is multiplied by 5. Then come "2", the
    ''' date and time fields, the concept, price, amount, folio and zero fillers.
    ''' </summary>
    Protected Function GeneraCodigoCentro() As String

        Dim Numero As String = "1"
        Dim Suma As Long

        Dim Producto As Array
        Producto = Split(CProducto.SelectedItem.Value, "#")
        Dim TipoProducto As Integer
        TipoProducto = CType(Producto(1), Integer)
        CPrecio.Text = CType(Producto(2), String)
        Dim Concepto As String
        Concepto = CType(Producto(3), String)

        Dim Fecha As Date
        ' With Option Strict Off, the concatenated date and Fechas.Hora5 time string is converted
        ' to Date implicitly, using the current culture's date format.
        Fecha = CFecha.Value & " " & Fechas.Hora5(CHora.Text)

        ' The leading "1" keeps leading zeros of the padded pieces from being lost when the prefix
        ' is turned into a number below.
        Numero += Codificar.LlenarCeros(CNumEs.Text, 5)
        Numero += Codificar.LlenarCeros(CNumCentro.Text, 3)
        Numero += Codificar.LlenarCeros("0", 2)
        Numero += Codificar.LlenarCeros("0", 1)
        Numero += Codificar.LlenarCeros(TipoProducto, 2)

        ' For example, the prefix "10000100100001" becomes 50000500500005, which a Double holds
        ' exactly at this length before it is stored in the Long.
        Suma = CDbl(Numero) * 5

        ' The "2" is prefixed to the product's digits, so the zeros kept by the leading "1" appear
        ' in the code as part of the multiplied value.
        Numero = "2" & Suma.ToString & Codificar.LlenarCeros(Year(Fecha).ToString, 4)
        Numero += Codificar.LlenarCeros(Month(Fecha).ToString, 2)
        Numero += Codificar.LlenarCeros(Microsoft.VisualBasic.DateAndTime.Day(Fecha).ToString, 2)
        Numero += Codificar.LlenarCeros(Hour(Fecha).ToString, 2)
        Numero += Codificar.LlenarCeros(Minute(Fecha).ToString, 2)
        ' The concept is left-padded with spaces to 15 characters, and each space becomes %20 for
        ' the query string. PadLeft does not cut a longer concept, so the code grows in that case.
        Numero += Replace(Concepto.PadLeft(15), " ", "%20")
        Numero += Codificar.LlenarCeros(CPrecio.Text, 5)
        Numero += Codificar.LlenarCeros("0", 8)
        Numero += Codificar.LlenarCeros(CMonto.Text, 8)
        Numero += Codificar.LlenarCeros(CFolio.Text, 8)
        Numero += Codificar.LlenarCeros("0", 7)

        Return Numero


    End Function

    Private Sub CProducto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CProducto.SelectedIndexChanged
        ' Rechecks the new product against the current center, which updates the LMensaje2 gate
        ' used by BtnAceptar_Click.
        VerificarProducto()
    End Sub

    ''' <summary>
    ''' Asks the center whether the product code is registered for this station. "1" means yes, "0"
    ''' means no, a reply starting with "La Estacion" is shown unchanged, and anything else is
    ''' reported as a connection error. Only the "1" message passes the check in BtnAceptar_Click.
    ''' </summary>
    Protected Sub VerificarProducto()
        Dim UrlVerificacion, Codigo, Respuesta As String
        Dim PartesProducto As Array

        PartesProducto = Split(CProducto.SelectedItem.Value, "#")
        Codigo = CType(PartesProducto(3), String)
        ' The address comes from the database by CNumCentro, not from the grid cell, so CNumCentro
        ' must already hold the chosen center.
        CIPClientes.Text = IPClientesCentro()
        UrlVerificacion = "http://" & Trim(CIPClientes.Text) & "/centro/centroradec/operacion/ventascombustibles/verificar_producto_desde_selvoto.aspx?Codigo=" & Codigo & "&NumEs=" & CNumEs.Text
        Respuesta = Codificar.StringGetWebPage(UrlVerificacion, 3000)

        If Respuesta = "1" Then
            'El Producto si se encuentra en el Centro
            LMensaje2.Text = "El Producto si se Encuentra en el Centro " & LRazonSocial.Text
            LMensaje2.ForeColor = System.Drawing.Color.Black
        Else
            If Respuesta = "0" Then
                'El Producto No se encuentra en el Centro
                LMensaje2.Text = "El Producto NO se Encuentra dado de alta en el Centro " & LRazonSocial.Text
                LMensaje2.ForeColor = System.Drawing.Color.Red
            Else
                If Left(Respuesta, 11) = "La Estacion" Then
                    'El Centro no Pertenece
                    LMensaje2.Text = Respuesta
                    LMensaje2.ForeColor = System.Drawing.Color.Red
                Else
                    'No pudo conectar
                    LMensaje2.Text = "Error de Conexion"
                    LMensaje2.ForeColor = System.Drawing.Color.Red
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up the trimmed IPClientes of the center in CNumCentro. A missing row, a DBNull value
    ''' or any exception gives an empty string.
    ''' </summary>
    Private Function IPClientesCentro() As String
        Dim Myconexion As SqlClient.SqlConnection = Nothing
        Try
            Myconexion = New SqlClient.SqlConnection(CType(Application("Conexion"), String))
            Myconexion.Open()
            Dim Cmd As New SqlClient.SqlCommand("Select IPClientes From TCentrosSelvoto Where NumCentro = @NumCentro", Myconexion)
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.Parameters.AddWithValue("@NumCentro", CNumCentro.Text)
            Dim Resultado As Object = Cmd.ExecuteScalar()
            If Resultado Is Nothing OrElse IsDBNull(Resultado) Then
                Return ""
            End If
            Return Trim(CStr(Resultado))
        Catch
            Return ""
        Finally
            ' The Finally block also runs after the Return statements inside Try, so the
            ' connection is closed on every path that opened it.
            If Myconexion IsNot Nothing Then
                Myconexion.Close()
            End If
        End Try
    End Function

End Class
