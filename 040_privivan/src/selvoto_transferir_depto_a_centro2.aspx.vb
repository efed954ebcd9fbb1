Imports System.Configuration.ConfigurationSettings
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Web Forms page for transferring a company's conductors and vehicles. Each method that reads the
''' database opens its own SqlConnection from Application("Conexion") and closes it in a Finally.
''' Database errors go to Response.Redirect toward Application("PaginaError") with an err code, and
''' that redirect ends the request, so later steps never run. The class holds no fields of its own;
''' state between requests lives in the controls, and the labels filled for the chosen company are
''' what Transferir later writes out.
''' </summary>
Public Class transferir_a_centro2
    Inherits System.Web.UI.Page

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

    ''' <summary>
    ''' Runs on every request, postbacks included, and before the control event handlers, so the
    ''' client identifier and the permission are checked again before any button or list handler
    ''' acts.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any exception while getting the client string or validating the identifier ends the
        ' request with err 1100.
        Try
            'Obtiene el cadena de identificador del cliente
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            'Obtiene y valida el Nivel de Acceso, Numero de Sección, Número de reporte y el Lenguage
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' The validated value is copied into the idenvalidar hidden field so it is rendered
            ' back into the page.
            idenvalidar.Value = Session("idenvalidar")

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Permiso As New ClassSelvoto

        ' Privilege 112 yields a code. 0 reports the database and server names on the error page;
        ' -1 and 2 leave three session messages and send the user to selvoto_configuracion.aspx; 1
        ' shows the user's nickname and number. A code outside these four matches no Case, and the
        ' page goes on.
        Select Case Permiso.Permiso(Application("Conexion"), Session("idenvalidar"), 112)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'No tiene permiso
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Transferir Deptos a Centros Selvoto"
                Session("mensaje3") = "Opcion: Transaferir Depto C Selvoto"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Permiso.SobreNombre
                ' CNumUsuario.Text is later sent as @NumUsuario in Transferir's TBitacora insert,
                ' so it has to be refilled here on each request.
                CNumUsuario.Text = Permiso.NumUsuario
            Case 2 'Usuario suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' The centre catalogue and the company list are loaded only on the first request;
        ' postbacks do not reload them here, so the user's choices in those lists are not reset by
        ' this method.
        If Not Page.IsPostBack Then
            'Crea el comando donde se ejecutaran las sentencias
            Dim Cmd As SqlCommand
            'Declara una variable de tipo SQLConection
            Dim Cnn As SqlConnection = Nothing
            'Obtiene la cadena de conexión con la base de datos
            Cmd = New SqlCommand
            'Declara el datareader que contendrá el resultado de las consultas
            Dim DRsqlCatalogo As SqlDataReader = Nothing
            Dim sSql As String
            'Declara una varible tipo cadena
            Dim Conexion As String = Application("Conexion")
            'Asigna valor inicial a la variable de carga
            sSql = ""

            'Abre la conexión con la base de datos 
            Try
                ' If the connection cannot be opened, the redirect ends the request before the
                ' command is used.
                Cnn = New SqlConnection(Conexion)
                Cnn.Open()
                Cmd.Connection = Cnn

            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            'Carga el catálogo de centros
            Try

                ' Only centres with NumCentro above 0 whose description is not 'BORRADO.' are
                ' listed, in alphabetical order. NumCentro becomes the item value that Transferir
                ' sends as @NumCentro.
                sSql = "Select NumCentro, Descripcion From TCentrosSelvoto Where Descripcion <> 'BORRADO.' and NumCentro > 0 Order By Descripcion"

                Cmd.CommandTimeout = TimeOutCommand

                Cmd.CommandText = sSql
                ' DataBind reads the whole reader into the list before the Finally closes the
                ' connection.
                DRsqlCatalogo = Cmd.ExecuteReader()
                CNumCentro.DataTextField = "Descripcion"
                CNumCentro.DataValueField = "NumCentro"
                CNumCentro.DataSource = DRsqlCatalogo
                CNumCentro.DataBind()

            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sSql))
            Finally
                Cnn.Close()
                Cnn = Nothing
            End Try

            ' The first load is always unfiltered, whatever ChkFiltrarEmpresasVacias shows; later
            ' rebinds pass the checkbox state.
            DoDataBind(False)
        End If
    End Sub


    ''' <summary>
    ''' Fills EmpresaOrigen with companies whose NumEmpresa is above 0, whose RazonSocial is not
    ''' 'BORRADO.' and whose TipoEmpresa is 0, 1 or 2, ordered by RazonSocial.
    ''' </summary>
    Protected Sub DoDataBind(ByVal FiltrarEmpresasVacias As Boolean)

        Dim Ds As DataSet
        Dim Da As SqlDataAdapter
        Dim Cnn As SqlConnection = Nothing
        Da = Nothing

        Dim Conexion As String = Application("Conexion")
        Dim Sel As String = ""

        Try
            Cnn = New SqlConnection(Conexion)
            Cnn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try

            ' When filtering, a company also needs at least one TDeptos row and at least one
            ' conductor or vehicle whose Identificador differs from '0000000000000000'. A company
            ' whose identifiers Transferir just overwrote therefore drops out of the filtered
            ' list.
            If FiltrarEmpresasVacias Then
                Sel = "Select NumEmpresa, RazonSocial From TEmpresas " & _
                        "Where NumEmpresa > 0 and " & _
                        " RazonSocial <> 'BORRADO.' and " & _
                        " TipoEmpresa in (0, 1, 2) and " & _
                        "(Select Count (*) From TDeptos Where NumEmpresa = TEmpresas.NumEmpresa) > 0 and " & _
                        "(((Select Count (*) From TConductores Where NumEmpresa = TEmpresas.NumEmpresa and Identificador <> '0000000000000000') > 0) " & _
                            "or ((Select Count (*) From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa and Identificador <> '0000000000000000') > 0)) " & _
                    " Order By RazonSocial"
            Else
                Sel = "Select NumEmpresa, RazonSocial From TEmpresas Where NumEmpresa > 0 and  " & _
                        "RazonSocial <> 'BORRADO.' and  " & _
                        "TipoEmpresa in (0, 1, 2) " & _
                        " Order By RazonSocial"
            End If

            Da = New SqlDataAdapter(Sel, Cnn)
            Ds = New DataSet()
            Da.Fill(Ds, "TEmpresas")
            ' Clears the current selection before binding, so the list comes back with no company
            ' chosen.
            EmpresaOrigen.SelectedIndex = -1
            EmpresaOrigen.DataTextField = "RazonSocial"
            EmpresaOrigen.DataValueField = "NumEmpresa"
            EmpresaOrigen.DataSource = Ds.Tables("TEmpresas").DefaultView
            EmpresaOrigen.DataBind()

            ' A blank item goes at index 0. Transferir sets SelectedIndex back to 0 to return to
            ' it.
            EmpresaOrigen.Items.Insert(0, "")

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=30&error=" + _
                Codificar.QuitarCambioDeLinea(Err.Description, Sel))
        Finally
            Cnn.Close()
            Cnn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Loads the chosen company's record into the labels and shows its conductors and vehicles.
    ''' Transferir writes its file from these label texts, so this handler must have run on an
    ''' earlier postback before BtnAceptar is pressed.
    ''' </summary>
    Private Sub EmpresaOrigen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmpresaOrigen.SelectedIndexChanged
        'Crea el comando donde se ejecutaran las sentencias
        Dim Cmd As SqlCommand
        'Declara una variable de tipo SQLConection
        Dim Cnn As SqlConnection = Nothing
        'Obtiene la cadena de conexión con la base de datos
        Cmd = New SqlCommand
        'Declara el datareader que contendrá el resultado de las consultas
        Dim DRsqlCatalogo As SqlDataReader = Nothing
        Dim Da As SqlDataAdapter = Nothing
        Dim sSql As String
        'Declara una varible tipo cadena
        Dim Conexion As String = Application("Conexion")
        'Asigna valor inicial a la variable de carga
        sSql = ""

        'Abre la conexión con la base de datos 
        Try
            Cnn = New SqlConnection(Conexion)
            Cnn.Open()
            Cmd.Connection = Cnn

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Consulta los datos de la empresa
        Try
            ' Correlated subqueries add the descriptions from TTipoEmpresa, TEstados and
            ' TTEstadoOperEmpresas, plus conductor and vehicle counts. The labels read the aliases
            ' TipoEmpresaA, EstadoO and EstadoOperR. These counts include every row. The grids
            ' list only rows whose Identificador differs from '0000000000000000'. With 5
            ' conductors, 2 of them holding that literal, the label shows "5 Conductores" and the
            ' grid shows 3 rows.
            sSql = "Select *, " & _
                "TipoEmpresaA=(Select Descripcion From TTipoEmpresa " & _
                "Where TipoEmpresa = TEmpresas.TipoEmpresa)," & _
    "EstadoO=(Select Descripcion From TEstados " & _
                "Where Estado = TEmpresas.Estado)," & _
    "EstadoOperR=(Select Descripcion From TTEstadoOperEmpresas " & _
                "Where EstadoOperEmpresas = TEmpresas.EstadoOper)," & _
    "TipoEmpresa=(Select Descripcion From TTipoEmpresa " & _
                "Where TipoEmpresa = TEmpresas.TipoEmpresa)," & _
    "NumConductores=(Select Count(*) From TConductores " & _
                "Where NumEmpresa = TEmpresas.NumEmpresa)," & _
    "NumVehiculos=(Select Count(*) From TVehiculos " & _
                "Where NumEmpresa = TEmpresas.NumEmpresa)," & _
    "EstadoOper=(Select Descripcion From TTEstadoOperEmpresas " & _
                "Where EstadoOperEmpresas = TEmpresas.EstadoOper)" & _
    " From TEmpresas " & _
                "Where NumEmpresa = @NumEmpresa"
            ' The selected item's value is the NumEmpresa bound in DoDataBind, passed as a
            ' parameter.
            Cmd.Parameters.AddWithValue("@NumEmpresa", Me.EmpresaOrigen.SelectedItem.Value)

            Cmd.CommandTimeout = TimeOutCommand

            Cmd.CommandText = sSql
            DRsqlCatalogo = Cmd.ExecuteReader()
            ' Only the first row is read, since NumEmpresa is expected to match one company. If
            ' there is no row, the first GetValue throws and the outer Catch redirects with err
            ' -1.
            DRsqlCatalogo.Read()
            ' CSiglas keeps the Siglas value; Transferir trims it to build the file name.
            CSiglas.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("Siglas"))
            LRazonSocial.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("RazonSocial"))
            LSiglas.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("Siglas"))
            LDireccion.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("Direccion"))
            LCiudad.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("Ciudad"))
            LColonia.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("Colonia"))
            LCodigoPostal.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("CodigoPostal"))
            LRFC.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("RFC"))
            LCURP.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("CURP"))
            LTelefono.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("Telefono"))
            LFax.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("Fax"))
            LCodAccesoRem.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("CodAccesoRem"))
            ' Rounded to two decimals, so 1234.567 shows as 1234.57.
            LCreditoMaximo.Text = Math.Round(DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("CreditoMaximo")), 2)
            LNumeroCuenta.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("NumeroCuenta"))
            ' If reading either of these two columns fails, for example a NULL that VB cannot turn
            ' into a string, the label shows "0" instead of the page ending on the error page.
            Try
                LDiasCreditoFact.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("DiasCreditoFact"))
            Catch
                LDiasCreditoFact.Text = "0"
            End Try
            Try
                LNumFactVencidas.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("NumFactVencidas"))
            Catch
                LNumFactVencidas.Text = "0"
            End Try
            LEstado.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("EstadoO"))
            LTipoEmpresa.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("TipoEmpresaA"))
            LNumConductores.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("NumConductores")).ToString & " Conductores"
            LNumVehiculos.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("NumVehiculos")).ToString & " Vehiculos"
            LEstadoOper.Text = DRsqlCatalogo.GetValue(DRsqlCatalogo.GetOrdinal("EstadoOperR"))
            ' The reader is closed before the Finally closes the connection.
            DRsqlCatalogo.Close()

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sSql))

        Finally
            Cnn.Close()
            Cnn = Nothing
        End Try

        ' Both grids go back to page 0 because the new company may have fewer pages, and a
        ' DataGrid rejects a CurrentPageIndex beyond its page count when it binds.
        DatosConductores.CurrentPageIndex = 0
        DatosVehiculos.CurrentPageIndex = 0
        DoDataBindCond()
        DoDataBindVehi()

        DatosConductores.Visible = True
        DatosVehiculos.Visible = True

    End Sub

    ''' <summary>
    ''' Refreshes both grids from their first page for the company already selected, without
    ''' reloading the labels.
    ''' </summary>
    Private Sub DeptoOrigen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


        DatosConductores.CurrentPageIndex = 0
        DatosVehiculos.CurrentPageIndex = 0
        DoDataBindCond()
        DoDataBindVehi()
        DatosConductores.Visible = True
        DatosVehiculos.Visible = True

    End Sub

    ''' <summary>
    ''' Binds DatosConductores to the selected company's conductors, joined with TDeptos for the
    ''' department name, leaving out rows whose Identificador is '0000000000000000', ordered by
    ''' Nombre. The full result is loaded and the grid shows the page at CurrentPageIndex.
    ''' </summary>
    Protected Sub DoDataBindCond()


        Dim Ds As DataSet
        Dim Da As SqlDataAdapter
        Dim Cnn As SqlConnection = Nothing
        Da = Nothing

        Dim Conexion As String = Application("Conexion")
        Dim Sel As String = ""

        Try
            Cnn = New SqlConnection(Conexion)
            Cnn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Sel = "Select Nombre, SobreNombre, Departamento = TDeptos.Descripcion " & _
                "From TConductores, TDeptos " & _
                "Where TConductores.NumDepto = TDeptos.NumDepto and TConductores.NumEmpresa = " & _
                    "@NumEmpresa and Identificador <> '0000000000000000' " & _
                " Order By Nombre"
            ' @NumEmpresa is attached to the adapter's SelectCommand, which Fill runs.
            Da = New SqlDataAdapter(Sel, Cnn)
            Da.SelectCommand.Parameters.AddWithValue("@NumEmpresa", EmpresaOrigen.SelectedItem.Value)
            Ds = New DataSet()
            Da.Fill(Ds, "TConductores")
            DatosConductores.DataSource = Ds.Tables("TConductores").DefaultView
            DatosConductores.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=32&error=" + _
                Codificar.QuitarCambioDeLinea(Err.Description, Sel))
        Finally
            Cnn.Close()
            Cnn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as DoDataBindCond, for vehicles with Placas, ordered by description, with err
    ''' 33 on failure.
    ''' </summary>
    Protected Sub DoDataBindVehi()


        Dim Ds As DataSet
        Dim Da As SqlDataAdapter
        Dim Cnn As SqlConnection = Nothing
        Da = Nothing

        Dim Conexion As String = Application("Conexion")
        Dim Sel As String = ""

        Try
            Cnn = New SqlConnection(Conexion)
            Cnn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sel = "Select Descripcion = TVehiculos.Descripcion, Placas, " & _
                "Departamento = TDeptos.Descripcion " & _
                "From TVehiculos, TDeptos " & _
                "Where TVehiculos.NumDepto = TDeptos.NumDepto and TVehiculos.NumEmpresa = " & _
                "@NumEmpresa and Identificador <> '0000000000000000' " & _
                " Order By Descripcion"
            Da = New SqlDataAdapter(Sel, Cnn)
            Da.SelectCommand.Parameters.AddWithValue("@NumEmpresa", Me.EmpresaOrigen.SelectedItem.Value)
            Ds = New DataSet()
            Da.Fill(Ds, "TVehiculos")
            DatosVehiculos.DataSource = Ds.Tables("TVehiculos").DefaultView
            DatosVehiculos.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=33&error=" + _
                Codificar.QuitarCambioDeLinea(Err.Description, Sel))
        Finally
            Cnn.Close()
            Cnn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The grid only records the new index. Rebinding reruns the query and renders that page.
    ''' </summary>
    Private Sub DatosConductores_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosConductores.PageIndexChanged
        DatosConductores.CurrentPageIndex = e.NewPageIndex
        DoDataBindCond()
    End Sub

    ''' <summary>
    ''' Same as the conductor grid: store the index, then rebind.
    ''' </summary>
    Private Sub DatosVehiculos_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosVehiculos.PageIndexChanged
        DatosVehiculos.CurrentPageIndex = e.NewPageIndex
        DoDataBindVehi()
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Transferir()
    End Sub


    ''' <summary>
    ''' Acts only while destination "1" is chosen. Checked hides the centre picker, since no centre
    ''' will be assigned; unchecked shows it again. Each case pops an alert explaining the effect.
    ''' For "2" nothing happens.
    ''' </summary>
    Private Sub ChkSeguirUtilizando_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSeguirUtilizando.CheckedChanged

        'Seguir utilizandolo
        Select Case RadioDestino.SelectedItem.Value
            Case "1"
                If ChkSeguirUtilizando.Checked = True Then
                    CNumCentro.Visible = False
                    LCentroSelvoto.Visible = False
                    Mensaje.alert("Si desea Seguir Utilizando este Departamento en esta Gasolinera, significa que los Vehiculos y Conductores de el mismo seguiran Cargando igual que hasta el momento.\n\nEsta operacion solo servira para Crear un Archivo que se usara en un Centro Selvoto")
                Else
                    CNumCentro.Visible = True
                    LCentroSelvoto.Visible = True
                    Mensaje.alert("Si NO desea Seguir Utilizando este Departamento en esta Gasolinera, implica que los Vehiculos y Conductores de el mismo ya no podran cargar nuevamente con la Gasolinera.\n\nPodran Cargar con el Centro Selvoto en el que se den de Alta")
                End If
            Case "2"
        End Select

    End Sub

    
    ''' <summary>
    ''' "1" shows the checkbox unchecked, along with the centre picker and the notes panel. "2"
    ''' hides the checkbox and forces it checked, so Transferir skips both identifier updates and
    ''' only writes the file and the log entry.
    ''' </summary>
    Private Sub RadioDestino_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioDestino.SelectedIndexChanged

        Select Case RadioDestino.SelectedItem.Value
            Case "1" 'Gasolinera CR a Centro Selvoto (Permanente)
                ChkSeguirUtilizando.Visible = True
                ChkSeguirUtilizando.Checked = False
                CNumCentro.Visible = True
                LCentroSelvoto.Visible = True
                PanelNotas.Visible = True
            Case "2" 'Gasolinera Local (Temporal)
                ChkSeguirUtilizando.Visible = False
                ChkSeguirUtilizando.Checked = True
                CNumCentro.Visible = False
                LCentroSelvoto.Visible = False
                PanelNotas.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Runs the whole transfer inside one SqlTransaction. It writes a text file named after Siglas,
    ''' moves or releases identifiers depending on RadioDestino and ChkSeguirUtilizando, clears the
    ''' company's identifiers, logs to TBitacora and commits. Each failing step rolls back, closes
    ''' the connection and redirects with its own code, and that redirect keeps the later steps from
    ''' running.
    ''' </summary>
    Protected Sub Transferir()

        'Crea el comando donde se ejecutaran las sentencias
        Dim Cmd As SqlCommand
        'Declara una variable de tipo SQLConection
        Dim Cnn As SqlConnection = Nothing

        'Declara una varible tipo cadena
        Dim Sql As String

        Dim NombreArchivo As String
        ' Siglas " ABC " gives "/privivan/temporales/ABC.txt".
        NombreArchivo = "/privivan/temporales/" & Trim(CSiglas.Text) & ".txt"

        Dim DRsql As SqlDataReader = Nothing
        Dim TransactionObj As SqlTransaction = Nothing
        'Obtiene la cadena de conexión con la base de datos
        Cmd = New SqlCommand

        'Asigna valor inicial a la variable de carga
        Dim Conexion As String = Application("Conexion")
        Sql = ""

        'Abre la conexión con la base de datos 
        Try
            Cnn = New SqlConnection(Conexion)
            Cnn.Open()
            ' Every command on this connection must carry the transaction through Cmd.Transaction;
            ' SqlCommand refuses to run on a connection with a pending local transaction
            ' otherwise.
            TransactionObj = Cnn.BeginTransaction("BajaProducto")
            Cmd.Connection = Cnn
            Cmd.Transaction = TransactionObj

        Catch
            If Not Cnn Is Nothing Then Cnn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Genera el archivo con los datos de la empresa
        Dim Archivo As Object
        Archivo = Nothing
        Try

            Dim MiArchivo As Object
            MiArchivo = Nothing

            ' Both paths are made absolute, and the base gets a trailing separator so the prefix
            ' test cannot accept a sibling folder such as "temporales2". A Siglas value that
            ' resolves outside the folder fails StartsWith. The throw goes to the Catch below,
            ' which rolls back and redirects with err 1103 before any update.
            Dim RutaBase As String = System.IO.Path.GetFullPath(Server.MapPath("/privivan/temporales/"))
            If Not RutaBase.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString) Then
                RutaBase = RutaBase & System.IO.Path.DirectorySeparatorChar
            End If
            Dim RutaArchivo As String = System.IO.Path.GetFullPath(Server.MapPath(NombreArchivo))
            If Not RutaArchivo.StartsWith(RutaBase, StringComparison.OrdinalIgnoreCase) Then
                Throw New ArgumentException("Nombre de archivo no valido")
            End If

            ' FileSystemObject is used late bound through Object, and CreateTextFile opens the
            ' file at the checked physical path.
            MiArchivo = New FileSystemObject
            Archivo = MiArchivo.CreateTextFile(RutaArchivo)


            ' Header lines take the form KEY:value, taken from the labels filled by
            ' EmpresaOrigen_SelectedIndexChanged, followed by the "Conductores" section title.
            Archivo.writeLine("RAZONSOCIAL:" & LRazonSocial.Text)
            Archivo.writeLine("SIGLAS:" & LSiglas.Text)
            Archivo.writeLine("DIRECCION:" & LDireccion.Text)
            Archivo.writeLine("CIUDAD:" & LCiudad.Text)
            Archivo.writeLine("COLONIA:" & LColonia.Text)
            Archivo.writeLine("CODIGOPOSTAL:" & LCodigoPostal.Text)
            Archivo.writeLine("RFC:" & LRFC.Text)
            Archivo.writeLine("CURP:" & LCURP.Text)
            Archivo.writeLine("TELEFONO:" & LTelefono.Text)
            Archivo.writeLine("FAX:" & LFax.Text)
            Archivo.writeLine("CODACCESOREM:" & LCodAccesoRem.Text)
            Archivo.writeLine("CREDITOMAXIMO:" & LCreditoMaximo.Text)
            Archivo.writeLine("NUMEROCUENTA:" & LNumeroCuenta.Text)
            Archivo.writeLine("DIASCREDITOFACT:" & LDiasCreditoFact.Text)
            Archivo.writeLine("NUMFACTVENCIDAS:" & LNumFactVencidas.Text)
            Archivo.writeLine("ESTADO:" & LEstado.Text)
            Archivo.writeLine("TIPOEMPRESA:" & LTipoEmpresa.Text)
            Archivo.writeLine("ESTADOOPER:" & LEstadoOper.Text)
            Archivo.writeLine("Conductores")

            ' Builds one comma-joined line per conductor from fixed-width pieces. SubString caps
            ' each text field; Str(x,10) right-justifies a number in 10 characters, so 500 becomes
            ' seven spaces then 500. Str(x,1) gives one character, and 12 comes out as "*". Style
            ' 105 writes FechaCaducidad as dd-mm-yyyy padded to 20 characters. Under SQL Server's
            ' default concatenation setting, a NULL in any piece makes the whole column NULL.
            Sql = "Set DateFormat dmy " & _
                    "Select " & vbTab & _
                    "SubString(Identificador,1,16)+','+ " & _
                    "Str((Select Firma From TIdentificadores Where Identificador = TConductores.Identificador))+','+ " & _
                    "SubString(TDeptos.Descripcion,1,40)+','+ " & _
                    "SubString(Nombre,1,30)+','+ " & _
                    "SubString(SobreNombre,1,15)+','+ " & _
                    "Str(CargaMax, 10)+','+ " & _
                    "Str(CreditoMax, 10)+','+ " & _
                    "Str(EstadoOper, 1)+','+ " & _
                    "Str(CargaMaxPeriodo, 10)+','+ " & _
                    "Str(TipoPeriodo, 1)+','+ " & _
                    "Str(SecDespacho, 1)+','+ " & _
                    "Convert(Char(20),FechaCaducidad,105)+','+ " & _
                    "Str(UnidadDeSaldo, 1)+','+ " & _
                    "Str(TipoSaldo, 1)+','+ " & _
                    "SubString(DiasAut, 1, 31)+','+ " & _
                    "SubString(DiasAutSem, 1, 7)+','+ " & _
                    "SubString(HorasAut, 1, 24)+','+ " & _
                    "dbo.ProductosAutorizados(NumConductor, 'c') As Conductor " & _
                "From TConductores, TDeptos " & _
                "Where TConductores.NumDepto = TDeptos.NumDepto and  " & _
                "TConductores.NumEmpresa=@NumEmpresa and Identificador <> '0000000000000000'"

            ' Parameters are cleared because the same command is reused. The @NumEmpresa added
            ' here is also used by the vehicle query, which does not clear them.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEmpresa", Me.EmpresaOrigen.SelectedItem.Value)
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            DRsql = Cmd.ExecuteReader

            While DRsql.Read()
                Archivo.writeLine(DRsql("Conductor"))
            End While
            DRsql.Close()

            ' A blank line followed by "Vehiculos" separates the two sections.
            Archivo.writeLine()
            Archivo.writeLine("Vehiculos")

            ' Same layout as the conductor line, with the vehicle description and Placas in place
            ' of name and nickname, and 'v' passed to dbo.ProductosAutorizados.
            Sql = "Set DateFormat dmy " & _
                    "Select " & vbTab & _
                    "SubString(Identificador,1,16)+','+ " & _
                    "Str((Select Firma From TIdentificadores Where Identificador = TVehiculos.Identificador))+','+ " & _
                    "SubString(TDeptos.Descripcion,1,40)+','+ " & _
                    "SubString(TVehiculos.Descripcion,1,30)+','+ " & _
                    "SubString(Placas,1,10)+','+ " & _
                    "Str(CargaMax, 10)+','+ " & _
                    "Str(CreditoMax, 10)+','+ " & _
                    "Str(EstadoOper, 1)+','+ " & _
                    "Str(CargaMaxPeriodo, 10)+','+ " & _
                    "Str(TipoPeriodo, 1)+','+ " & _
                    "Str(SecDespacho, 1)+','+ " & _
                    "Convert(Char(20),FechaCaducidad,105)+','+ " & _
                    "Str(UnidadDeSaldo, 1)+','+ " & _
                    "Str(TipoSaldo, 1)+','+ " & _
                    "SubString(DiasAut, 1, 31)+','+ " & _
                    "SubString(DiasAutSem, 1, 7)+','+ " & _
                    "SubString(HorasAut, 1, 24)+','+ " & _
                    "dbo.ProductosAutorizados(NumVehiculo, 'v') As Vehiculo " & _
                "From TVehiculos, TDeptos " & _
                "Where TVehiculos.NumDepto = TDeptos.NumDepto and  " & _
                "TVehiculos.NumEmpresa=@NumEmpresa and Identificador <> '0000000000000000'"


            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            DRsql = Cmd.ExecuteReader

            While DRsql.Read()
                Archivo.writeLine(DRsql("Vehiculo"))
            End While
            DRsql.Close()

            ' The file is complete and closed before any update runs.
            Archivo.close()

        Catch
            ' File and reader are closed and the transaction is rolled back; the redirect then
            ' stops the method before any update.
            If Not Archivo Is Nothing Then Archivo.close()
            If Not DRsql Is Nothing Then DRsql.Close()
            TransactionObj.Rollback()
            Cnn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1103&error=" + _
            Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try



        ' Destination "1" without keep-using: every identifier of the company's conductors and
        ' vehicles gets TLocalizacionID 8 and NumProp set to the chosen centre.
        If Me.RadioDestino.SelectedItem.Value = "1" And Not ChkSeguirUtilizando.Checked = True Then
            'Actualiza La tabla TIdentificadores
            Try
                Sql = "Update TIdentificadores set " & _
                            "TLocalizacionID = 8, " & _
                            "NumProp = @NumCentro" & _
                            " Where Identificador in (Select Identificador From TConductores Where NumEmpresa=" & _
                            "@NumEmpresa and Identificador <> '0000000000000000') " & _
                            "Update TIdentificadores set " & _
                            "TLocalizacionID = 8, " & _
                            "NumProp = @NumCentro" & _
                            " Where Identificador in (Select Identificador From TVehiculos Where NumEmpresa=" & _
                            "@NumEmpresa and Identificador <> '0000000000000000')"
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumCentro", Me.CNumCentro.SelectedItem.Value.ToString)
                Cmd.Parameters.AddWithValue("@NumEmpresa", Me.EmpresaOrigen.SelectedItem.Value)
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Cmd.ExecuteNonQuery()
            Catch
                TransactionObj.Rollback()
                Cnn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=1102&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
        End If

        ' Runs for any destination while the checkbox is unchecked. On the destination "1" path,
        ' the update above has already set those same identifiers to 8 inside this transaction.
        ' The TLocalizacionID <> 8 filter therefore leaves them untouched there.
        If ChkSeguirUtilizando.Checked = False Then

            'Transferir todos los identificadores
            Try
                ' This must come before the clearing step below. Its subqueries find the
                ' identifiers through TConductores and TVehiculos, and once those columns hold
                ' '0000000000000000', which the subqueries exclude, nothing would be found.
                Sql = "Update TIdentificadores set " & _
                            "TLocalizacionID = 1, " & _
                            "NumProp = 0 " & _
                            " Where TLocalizacionID <> 8 and Identificador in (Select Identificador From TConductores Where NumEmpresa=" & _
                            "@NumEmpresa and Identificador <> '0000000000000000') " & _
                            "Update TIdentificadores set " & _
                            "TLocalizacionID = 1, " & _
                            "NumProp = 0 " & _
                            " Where TLocalizacionID <> 8 and Identificador in (Select Identificador From TVehiculos Where NumEmpresa=" & _
                            "@NumEmpresa and Identificador <> '0000000000000000')"
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEmpresa", Me.EmpresaOrigen.SelectedItem.Value)
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Cmd.ExecuteNonQuery()
            Catch
                TransactionObj.Rollback()
                Cnn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=1102&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            'Actualiza La tabla TCOnductores y TVehiculos para que pierdan sus identificadores
            Try
                ' Overwrites Identificador for every conductor and vehicle of the company. After
                ' the commit they vanish from both grids and from the filtered company list.
                Sql = "Update TConductores set " & _
                        "Identificador = '0000000000000000' Where NumEmpresa=" & _
                        "@NumEmpresa  " & _
                        "Update TVehiculos set " & _
                        "Identificador = '0000000000000000' Where NumEmpresa=" & _
                        "@NumEmpresa "

                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEmpresa", Me.EmpresaOrigen.SelectedItem.Value)
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Cmd.ExecuteNonQuery()
            Catch
                TransactionObj.Rollback()
                Cnn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=400&ref=Movimientos de los Conductores del Departamento&error=" + _
                    Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try


        End If


        'Inserta en la bitácora
        Try
            ' "Transf Emp: " is 12 characters and Left takes at most 46 of the company name, so
            ' the description is at most 58 characters long.
            Sql = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion)" & _
                        " Values (@NumUsuario,@NumEmpresa,@Descripcion)"
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumUsuario", Me.CNumUsuario.Text)
            Cmd.Parameters.AddWithValue("@NumEmpresa", Me.EmpresaOrigen.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@Descripcion", "Transf Emp: " & Left(Me.EmpresaOrigen.SelectedItem.Text, 46))
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql

            Cmd.ExecuteNonQuery()
        Catch
            TransactionObj.Rollback()
            Cnn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Transferencia de Departamento&error=" + _
                Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        'Realiza la transacción de inserción.
        Try
            ' The commit is reached only when every earlier step succeeded; a failure before this
            ' point has already rolled back and redirected.
            TransactionObj.Commit()

        Catch
            TransactionObj.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=500&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Cnn.Close()
            Cnn = Nothing
            ' This is inside Finally, after the connection is closed. When confirmation is
            ' checked, it writes a script that opens the file's physical path, with backslashes
            ' turned into forward slashes and encoded for a JavaScript string literal.
            If ChkConfirmacion.Checked = True Then
                Response.Write("<script>" & "window.open('/privivan/radecexe/wfm.dll/Archivo?archivo=" & System.Web.HttpUtility.JavaScriptStringEncode(Replace(Server.MapPath(NombreArchivo), "\", "/")) & "');</script>")
            End If
        End Try

        ' Returns to the blank company, hides the grids and rebinds with the current filter. When
        ' filtering is on, the company just processed drops out because its identifiers were
        ' overwritten.
        EmpresaOrigen.SelectedIndex = 0
        DatosConductores.Visible = False
        DatosVehiculos.Visible = False
        Me.DoDataBind(Me.ChkFiltrarEmpresasVacias.Checked)
    End Sub

    ''' <summary>
    ''' Rebinds the company list with the new filter state; the selection is cleared and grid
    ''' visibility stays as it was.
    ''' </summary>
    Private Sub ChkFiltrarEmpresasVacias_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkFiltrarEmpresasVacias.CheckedChanged
        Me.DoDataBind(Me.ChkFiltrarEmpresasVacias.Checked)
    End Sub
End Class
