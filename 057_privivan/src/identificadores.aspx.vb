Imports System.Web.HttpUtility
Imports System.Data.SqlClient

Partial Public Class identificadores
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Keys of the record that BuscarIdentificador found, used to build its edit links. Each
    ''' request gets a new page instance, so these start at 0 and do not carry over between
    ''' postbacks.
    ''' </summary>
    Dim NumEmpresa, NumVehiculo, NumConductor, NumDespachador, NumUsuario, NumCentro As Integer
    ''' <summary>
    ''' Permission values read in Page_Load. Each is the matching Opcion number when the user has
    ''' that row in TOpcionesAut, or 0 when not. Code elsewhere only checks for 0 versus nonzero, so
    ''' any nonzero value grants the option.
    ''' </summary>
    Dim ModificarEmpresas, ModificarDespachador, ModificarCondVehi, ModificarUsuarios, ModificarCentros As Integer

    ''' <summary>
    ''' Runs before Load and only calls the empty designer method.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

#End Region

#Region " CARGANDO "
    ''' <summary>
    ''' Runs on every request, postbacks included. It sets up the identifier being validated and the
    ''' signed-in user's permissions before any button handler runs. BtnModificarPropietario_Click
    ''' and BuscarIdentificador depend on the Modificar* fields set here, because ASP.NET raises
    ''' Load before postback events.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Sqlc As SqlCommand
        Dim SMUsuarios As System.Data.SqlClient.SqlConnection = Nothing
        Sqlc = New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim Qry As String = ""
        Dim Con As String

        Try
            ' Stores in session a value derived from the client's remote address. A failure here
            ' or in the next call goes to the error page with code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))

            'Obtenemos el identificador a validar.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' Copies the session value into the hidden field. BuscarIdentificador appends this
            ' field to every edit link it builds.
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Codificar.QuitarCambioDeLinea is applied to the error text before it goes into the
            ' query string. Response.Redirect ends the request, so later steps do not run after
            ' it.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'ABRIMOS CONEXION
        Con = Application("Conexion")
        ' Opening fails here only if the connection string or server is unusable. The redirect
        ' then names the database and server taken from Application settings.
        Try
            SMUsuarios = New SqlConnection(Con)
            SMUsuarios.Open()
            Sqlc.Connection = SMUsuarios
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The centre dropdown is filled only on the first GET. On postbacks its items come back
        ' from view state, so a selection the user made before btnModificarPropietario_Click is
        ' kept.
        If Not Page.IsPostBack Then

            Try
                ' Lists every centre not marked 'BORRADO.'. Unlike the grid query in
                ' BuscarEnCentrosSelvoto, this one does not exclude NumCentro 0. That lets the
                ' dropdown hold a 0 entry, which btnModificarPropietario_Click treats specially.
                Qry = "Select NumCentro, Descripcion From TCentrosSelvoto Where Descripcion <> 'BORRADO.'"

                Sqlc.CommandTimeout = Variables.TimeOutCommand
                Sqlc.CommandText = Qry
                ' The reader is bound directly as the data source. It must be closed before the
                ' next ExecuteReader on the same connection, because a connection allows only one
                ' open reader unless multiple active result sets are enabled.
                Dr = Sqlc.ExecuteReader

                ddNumCentro.DataSource = Dr
                ddNumCentro.DataBind()
                Dr.Close()
            Catch
            End Try

        End If
        Try
            ' Returns one row per matching user. Each subquery returns the Opcion number (12, 22,
            ' 32, 42 or 113) when a row exists, and isnull turns a missing row into 0. For
            ' example, a user who has only Opcion 22 gets ModificarDespachador = 22 and 0 for the
            ' other four.
            Qry = "Select 	SobreNombre, ModificarEmpresas    = isnull((Select Opcion From TOpcionesAut Where NumUsuario = TUsuarios.NumUsuario and Opcion = 12), 0), ModificarDespachador = isnull((Select Opcion From TOpcionesAut Where NumUsuario = TUsuarios.NumUsuario and Opcion = 22), 0), ModificarCondVehi    = isnull((Select Opcion From TOpcionesAut Where NumUsuario = TUsuarios.NumUsuario and Opcion = 32), 0), ModificarUsuarios    = isnull((Select Opcion From TOpcionesAut Where NumUsuario = TUsuarios.NumUsuario and Opcion = 42), 0), ModificarCentros     = isnull((Select Opcion From TOpcionesAut Where NumUsuario = TUsuarios.NumUsuario and Opcion = 113), 0) From TUsuarios " & _
                "Where Identificador = @Identificador"
            Sqlc.CommandTimeout = Variables.TimeOutCommand
            Sqlc.CommandText = Qry
            ' The identifier bound here comes from the session value set above. The parameter
            ' lives on this method's local command, so it does not leak into the other methods'
            ' commands.
            Sqlc.Parameters.AddWithValue("@Identificador", CStr(Session("idenvalidar")))
            Dr = Sqlc.ExecuteReader

            ' Read is not checked. If no user matches, reading SobreNombre throws, and the Catch
            ' sends the browser to the operations page.
            Dr.Read()
            LUsuario.Text = CStr(Dr("SobreNombre"))
            ModificarEmpresas = CInt(Dr("ModificarEmpresas"))
            ModificarDespachador = CInt(Dr("ModificarDespachador"))
            ModificarCondVehi = CInt(Dr("ModificarCondVehi"))
            ModificarUsuarios = CInt(Dr("ModificarUsuarios"))
            ModificarCentros = CInt(Dr("ModificarCentros"))

            Dr.Close()

        Catch
            ' Any failure in the user lookup, including a null SobreNombre, redirects here. The
            ' Finally block still closes the connection as the redirect unwinds.
            Response.Redirect("/privivan/selvoto_operacion.aspx")
        Finally
            SMUsuarios.Close()
            SMUsuarios = Nothing
        End Try
    End Sub
#End Region

#Region " BOTON BUSCAR "
    ''' <summary>
    ''' The identifier arrives from another source rather than being typed. ObtenerIdentificador is
    ''' called with mode 2, using the request's idenvalidar value rather than the session one. The
    ''' result is shown in the search box and then looked up exactly as a manual search would be.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            CBusquedaIden.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Runs only when the Catch did not redirect, so CBusquedaIden already holds the new value.
        BuscarIdentificador(CBusquedaIden.Text)
    End Sub

    ''' <summary>
    ''' The radio button choice selects the search. With 1, the identifier is looked up in the
    ''' central tables. With 2, each configured centre is queried remotely. With 3, the external
    ''' verification service is queried. Any other value does nothing.
    ''' </summary>
    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        Select Case RadioBusqueda.SelectedItem.Value
            Case "1"
                BuscarIdentificador(CBusquedaIden.Text)
            Case "2"
                BuscarEnCentrosSelvoto()
            Case "3"
                BuscarEnVELLARO()
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Shows the central record that owns an identifier, picked by its location code in
    ''' TIdentificadores. Every query binds CBusquedaIden.Text, so the value in the search box is
    ''' what gets looked up. The location also decides whether this method shows data, shows only
    ''' the location description, or resets the location through ActualizarIdentificador.
    ''' </summary>
    Protected Sub BuscarIdentificador(ByVal Identificador As String)
        ' The centre and external panels are hidden so that only this search's result panel shows.
        PanelCentros.Visible = False
        PanelVELLARO.Visible = False


        Dim Sqlc As SqlCommand
        Dim SMUsuarios As System.Data.SqlClient.SqlConnection = Nothing
        Sqlc = New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim Qry As String = ""
        Dim Con As String
        Dim LocalizacionId As Integer
        Dim Descripcion As String

        'ABRIMOS CONEXION
        Con = Application("Conexion")
        Panel.Visible = True

        ' Every label starts as "No Encontrado". Any field that a branch below fails to fill, for
        ' example because its query throws into an empty Catch, keeps showing this text.
        LRazonSocial.Text = "No Encontrado"
        LSiglas.Text = "No Encontrado"
        LEstadoOperEmp.Text = "No Encontrado"
        LIdentificador.Text = "No Encontrado"
        LNombre.Text = "No Encontrado"
        LSobreNombre.Text = "No Encontrado"
        LEstadoOper.Text = "No Encontrado"
        Datos.Text = "No Encontrado"

        Try
            SMUsuarios = New SqlConnection(Con)
            SMUsuarios.Open()
            Sqlc.Connection = SMUsuarios
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The first query fetches the location code and its description. It runs on a fresh
        ' connection opened just above.
        Try
            Qry = "Select 	TLocalizacionId, Descripcion = (Select Descripcion From TTLocalizacionId " + _
                "Where LocalizacionId = TIdentificadores.TLocalizacionId) From TIdentificadores " + _
                "Where Identificador = @Identificador"

            Sqlc.CommandTimeout = Variables.TimeOutCommand
            Sqlc.CommandText = Qry
            ' This is the only place the @Identificador parameter is added. Each per-location
            ' query below reuses the same command and its parameter list, so none of them adds the
            ' parameter again.
            Sqlc.Parameters.AddWithValue("@Identificador", CBusquedaIden.Text)
            Dr = Sqlc.ExecuteReader

            ' If no row matches, or the description is null, the conversions throw. The Catch then
            ' shows "Identificador no Encontrado", hides the company panel, closes the connection
            ' and leaves the method.
            Dr.Read()
            LocalizacionId = CInt(Dr("TLocalizacionId"))
            Descripcion = CStr(Dr("Descripcion"))
            Dr.Close()
        Catch ex As Exception
            Panel.Visible = True
            LIdentificador.Text = "Identificador no Encontrado"
            PanelEmpresa.Visible = False
            SMUsuarios.Close()
            SMUsuarios = Nothing
            Exit Sub
        End Try

        ' The centre-owner controls start hidden. Only location 8 can show the checkbox again, and
        ' only for users with ModificarCentros.
        chkModificarCentro.Visible = False
        ddNumCentro.Visible = False

        'Función tipo enumeradora para evaluar la localización de la tarjeta a consultar.
        If LocalizacionId = 4 Or LocalizacionId = 5 Or LocalizacionId = 6 Or LocalizacionId = 7 Or LocalizacionId = 8 Then
            'En servidor Central.
            '4  Despachador
            '5  Conductor
            '6  Vehiculo
            '7  Usuarios
            '8  Centros
            Select Case LocalizacionId
                ' Dispatcher. Its name becomes a link to the dispatcher edit page only when
                ' ModificarDespachador is nonzero. The link carries NumDesp and the current
                ' idenvalidar.
                Case 4
                    Try
                        Qry = "Select NumDesp, Identificador, Nombre, SobreNombre, " + _
                            "EstadoOper=(Select Descripcion From TTEstadoOper " + _
                            "Where EstadoOper=TDespachadores.EstadoOper) " + _
                            "From TDespachadores where identificador = @Identificador"

                        Sqlc.CommandTimeout = Variables.TimeOutCommand
                        Sqlc.CommandText = Qry
                        Dr = Sqlc.ExecuteReader

                        Dr.Read()
                        LIdentificador.Text = CStr(Dr("Identificador"))

                        ' The name is HTML-encoded in both branches, because it is written into a
                        ' label's text or inside the anchor markup.
                        NumDespachador = CInt(Dr("NumDesp"))
                        If ModificarDespachador = 0 Then
                            LNombre.Text = HtmlEncode(CStr(Dr("Nombre")))
                        Else
                            LNombre.Text = "<a href='/privivan/despachadores/modifica_despachador.aspx?tipo=3&NumDespachador=" + _
                              NumDespachador.ToString + "&idenvalidar=" + idenvalidar.Value.ToString + "'>" + _
                            HtmlEncode(CStr(Dr("Nombre"))) + "</a>"
                        End If

                        LSobreNombre.Text = CStr(Dr("SobreNombre"))
                        LEstadoOper.Text = Trim(CStr(Dr("EstadoOper")))
                        SobrePlacas.Text = "Sobre Nombre: "
                        NombreDescripcion.Text = "Nombre: "

                        ' Dispatchers have no company, so the company panel stays hidden.
                        PanelEmpresa.Visible = False
                        Datos.Text = "Datos del Despachador"
                    Catch
                    Finally
                        ' Closing in Finally also runs after an empty Catch. If ExecuteReader
                        ' failed, Dr still refers to the already closed reader from the first
                        ' query, and closing that again is allowed.
                        Dr.Close()
                    End Try
                ' Driver. The company name, acronym, company status text and raw company status
                ' code are all taken through the driver's NumEmpresa with subqueries. The raw code
                ' is kept separately so that it can drive the red/black colouring after the
                ' Select.
                Case 5
                    Try
                        Qry = "Select NumConductor, NumEmpresa, Identificador, Nombre, SobreNombre, " + _
                        "RazonSocial=(Select Razonsocial From TEmpresas " + _
                        "Where NumEmpresa = TConductores.NumEmpresa), " + _
                        "Siglas=(Select Siglas From TEmpresas " + _
                        "Where NumEmpresa = TConductores.NumEmpresa), " + _
                        "EstadoOperEmp=(Select Descripcion From TTEstadoOperEmpresas " + _
                        "Where EstadoOperEmpresas=(Select EstadoOper From TEmpresas Where NumEmpresa = TConductores.NumEmpresa)), " + _
                        "EstadoOperEmpresas=(Select EstadoOper From TEmpresas Where NumEmpresa = TConductores.NumEmpresa), " + _
                        "EstadoOper=(Select Descripcion From TTEstadoOper " + _
                        "Where EstadoOper=TConductores.EstadoOper) " + _
                        "From TConductores Where Identificador = @Identificador"

                        Sqlc.CommandTimeout = Variables.TimeOutCommand
                        Sqlc.CommandText = Qry
                        Dr = Sqlc.ExecuteReader

                        Dr.Read()
                        LIdentificador.Text = CStr(Dr("Identificador"))
                        ' NumEmpresa and NumConductor together identify the driver in the edit
                        ' link. The link appears only when ModificarCondVehi is nonzero.
                        NumEmpresa = CType(Dr("NumEmpresa"), Integer)
                        NumConductor = CType(Dr("NumConductor"), Integer)
                        If ModificarCondVehi = 0 Then
                            LNombre.Text = HtmlEncode(CStr(Dr("Nombre")))
                        Else
                            LNombre.Text = "<a href='/privivan/conductores/modifica_conductor.aspx?tipo=3&NumEmpresa=" + _
                          NumEmpresa.ToString + "&NumConductor=" + NumConductor.ToString + "&idenvalidar=" + idenvalidar.Value.ToString + "'>" + _
                          HtmlEncode(CStr(Dr("Nombre"))) + "</a>"
                        End If

                        LSobreNombre.Text = CStr(Dr("SobreNombre"))
                        LEstadoOper.Text = Trim(CStr(Dr("EstadoOper")))
                        ' CEstadoOperEmpresas holds the raw company status code, not the
                        ' description. The check after the Select compares it with "0" and "2".
                        CEstadoOperEmpresas.Text = Trim(CStr(Dr("EstadoOperEmpresas")))

                        LRazonSocial.Text = CStr(Dr("RazonSocial"))
                        LSiglas.Text = CStr(Dr("Siglas"))
                        LEstadoOperEmp.Text = Trim(CStr(Dr("EstadoOperEmp")))

                        SobrePlacas.Text = "Sobre Nombre: "
                        NombreDescripcion.Text = "Nombre: "

                        PanelEmpresa.Visible = True
                        Datos.Text = "Datos del Conductor"
                    Catch
                    Finally
                        Dr.Close()
                    End Try
                ' Vehicle. An inner join on NumEmpresa means a vehicle whose company row is
                ' missing returns no row, so the field reads throw and the defaults stay. The same
                ' ModificarCondVehi permission that gates driver links also gates vehicle links.
                Case 6
                    Try
                        Qry = "Select Identificador, Descripcion, Placas, TEmpresas.NumEmpresa, NumVehiculo, " + _
                        "RazonSocial, " + _
                        "Siglas, " + _
                        "EstadoOperEmp=(Select Descripcion From TTEstadoOperEmpresas " + _
                        "Where EstadoOperEmpresas=(Select EstadoOper From TEmpresas Where NumEmpresa = TVehiculos.NumEmpresa)), " + _
                        "EstadoOperEmpresas= TEmpresas.EstadoOper, " + _
                        "EstadoOper=(Select Descripcion From TTEstadoOper " + _
                        "Where EstadoOper=TVehiculos.EstadoOper) " + _
                        "From TVehiculos, TEmpresas Where TVehiculos.NumEmpresa = TEmpresas.NumEmpresa and " + _
                        "Identificador = @Identificador"

                        Sqlc.CommandTimeout = Variables.TimeOutCommand
                        Sqlc.CommandText = Qry
                        Dr = Sqlc.ExecuteReader

                        Dr.Read()
                        LIdentificador.Text = CStr(Dr("Identificador"))

                        NumEmpresa = CInt(Dr("NumEmpresa"))
                        NumVehiculo = CInt(Dr("NumVehiculo"))
                        If ModificarCondVehi = 0 Then
                            LNombre.Text = HtmlEncode(CStr(Dr("Descripcion")))
                        Else
                            LNombre.Text = "<a href='/privivan/vehiculos/modifica_vehiculo.aspx?tipo=3&NumEmpresa=" + _
                          NumEmpresa.ToString + "&NumVehiculo=" + NumVehiculo.ToString + "&idenvalidar=" + idenvalidar.Value.ToString + "'>" + _
                          HtmlEncode(CStr(Dr("Descripcion"))) + "</a>"
                        End If

                        ' For vehicles, the SobreNombre label shows Placas, and its caption is
                        ' changed below to match.
                        LSobreNombre.Text = CStr(Dr("Placas"))
                        LEstadoOper.Text = Trim(CStr(Dr("EstadoOper")))
                        CEstadoOperEmpresas.Text = Trim(CStr(Dr("EstadoOperEmpresas")))

                        LRazonSocial.Text = CStr(Dr("RazonSocial"))
                        LSiglas.Text = CStr(Dr("Siglas"))
                        LEstadoOperEmp.Text = Trim(CStr(Dr("EstadoOperEmp")))

                        SobrePlacas.Text = "No. Economico: "
                        NombreDescripcion.Text = "Descripcion: "

                        PanelEmpresa.Visible = True
                        Datos.Text = "Datos del Vehiculo"
                    Catch
                    Finally
                        Dr.Close()
                    End Try
                ' User record. The name becomes a link to the user edit page only when
                ' ModificarUsuarios is nonzero.
                Case 7
                    Try
                        Qry = "Select NumUsuario, Identificador, Nombre, SobreNombre, " + _
                        "EstadoOper=(Select Descripcion From TTEstadoOper " + _
                        "Where EstadoOper=TUsuarios.EstadoOper) " + _
                        "From TUsuarios where identificador = @Identificador"

                        Sqlc.CommandTimeout = Variables.TimeOutCommand
                        Sqlc.CommandText = Qry
                        Dr = Sqlc.ExecuteReader

                        Dr.Read()
                        LIdentificador.Text = CStr(Dr("Identificador"))

                        NumUsuario = CInt(Dr("NumUsuario"))
                        If ModificarUsuarios = 0 Then
                            LNombre.Text = HtmlEncode(CStr(Dr("Nombre")))
                        Else
                            LNombre.Text = "<a href='/privivan/usuarios/modifica_usuario.aspx?tipo=3&NumUsuario=" + _
                              NumUsuario.ToString + "&idenvalidar=" + idenvalidar.Value.ToString + "'>" + _
                              HtmlEncode(CStr(Dr("Nombre"))) + "</a>"
                        End If
                        LSobreNombre.Text = CStr(Dr("SobreNombre"))
                        LEstadoOper.Text = Trim(CStr(Dr("EstadoOper")))

                        SobrePlacas.Text = "Sobre Nombre: "
                        NombreDescripcion.Text = "Nombre: "

                        PanelEmpresa.Visible = False
                        Datos.Text = "Datos del Usuario"
                    Catch
                    Finally
                        Dr.Close()
                    End Try
                ' Centre. For this location, TIdentificadores.NumProp holds the owning NumCentro.
                ' Description and IP come from TCentrosSelvoto, and the company fields come from
                ' the centre's NumEmpresa. No EstadoOper is read, so LEstadoOper keeps its default
                ' text.
                Case 8
                    Try
                        Qry = "Select 	Identificador, Descripcion=(Select Descripcion From TCentrosSelvoto " + _
                        "Where NumCentro = TIdentificadores.NumProp), " + _
                        "IP=(Select IP From TCentrosSelvoto " + _
                        "Where NumCentro = TIdentificadores.NumProp), " + _
                        "RazonSocial=(Select RazonSocial From TEmpresas " + _
                        "Where NumEmpresa = (Select NumEmpresa From TCentrosSelvoto " + _
                        "Where NumCentro = TIdentificadores.NumProp)), " + _
                        "Siglas=(Select Siglas From TEmpresas " + _
                        "Where NumEmpresa = (Select NumEmpresa From TCentrosSelvoto " + _
                        "Where NumCentro = TIdentificadores.NumProp)), " + _
                        "EstadoOperEmp=(Select Descripcion From TTEstadoOperEmpresas " + _
                        "Where EstadoOperEmpresas=(Select EstadoOper From TEmpresas Where NumEmpresa = (Select NumEmpresa From TCentrosSelvoto " + _
                        "Where NumCentro = TIdentificadores.NumProp))), " + _
                        "EstadoOperEmpresas=(Select EstadoOper From TEmpresas Where NumEmpresa = (Select NumEmpresa From TCentrosSelvoto " + _
                        "Where NumCentro = TIdentificadores.NumProp)) " + _
                        "From TIdentificadores Where Identificador = @Identificador"

                        Sqlc.CommandTimeout = Variables.TimeOutCommand
                        Sqlc.CommandText = Qry
                        Dr = Sqlc.ExecuteReader

                        Dr.Read()
                        LIdentificador.Text = CStr(Dr("Identificador"))
                        LNombre.Text = CStr(Dr("Descripcion"))
                        LSobreNombre.Text = CStr(Dr("IP"))

                        CEstadoOperEmpresas.Text = Trim(CStr(Dr("EstadoOperEmpresas")))
                        LRazonSocial.Text = CStr(Dr("RazonSocial"))
                        LSiglas.Text = CStr(Dr("Siglas"))
                        LEstadoOperEmp.Text = Trim(CStr(Dr("EstadoOperEmp")))

                        SobrePlacas.Text = "IP: "
                        NombreDescripcion.Text = "Descripcion: "

                        PanelEmpresa.Visible = True
                        Datos.Text = "Datos del Centro"
                        ' The owner-change checkbox is offered only to users with
                        ' ModificarCentros. Ticking it reveals ddNumCentro and
                        ' btnModificarPropietario through chkModificarCentro_CheckedChanged.
                        chkModificarCentro.Visible = (ModificarCentros <> 0)
                    Catch
                    Finally
                        Dr.Close()
                    End Try
            End Select

            ' The status description is trimmed when read, so an exact match on "SUSPENDIDO" turns
            ' the text red. Any other text, including "No Encontrado", is shown in black.
            If LEstadoOper.Text = "SUSPENDIDO" Then
                LEstadoOper.ForeColor = Drawing.Color.Red
            Else
                LEstadoOper.ForeColor = Drawing.Color.Black
            End If

            ' Company status codes 0 and 2 are shown in red, and every other value in black. For
            ' dispatchers and users this method does not set CEstadoOperEmpresas, so its current
            ' text decides the colour.
            If CEstadoOperEmpresas.Text = "0" Or CEstadoOperEmpresas.Text = "2" Then
                LEstadoOperEmp.ForeColor = Drawing.Color.Red
            Else
                LEstadoOperEmp.ForeColor = Drawing.Color.Black
            End If

        Else
            'Servidor Local.
            '0	En Stock
            '1	Descontinuado 
            '2	En Empresa
            '3	En Vehiculo
            '4	En Despachador
            '5	Asignado a un Conductor
            '6	En Vehiculo al Validar 
            '7	En Usuario 
            '8	En Provision
            '9  A Reemplazar 
            '10 En Entrega

            Panel.Visible = False
            ' From here on, only locations 0 and 1 make the result panel visible again.
            PanelEmpresa.Visible = False

            ' For codes 0 and 1, only the location description is shown. For example, code 0 shows
            ' "Identificador se encuentra: " followed by that code's description from
            ' TTLocalizacionId.
            If LocalizacionId = 0 Or LocalizacionId = 1 Then
                Panel.Visible = True
                Datos.Text = Descripcion
                LIdentificador.Text = CBusquedaIden.Text

                NombreDescripcion.Text = ""
                LNombre.Text = "Identificador se encuentra: " + Descripcion
                LSobreNombre.Text = ""
                SobrePlacas.Text = ""
                PanelEmpresa.Visible = False
            Else
                ' Any other code outside 4–8 (such as 2, 3 or 9) is written back to location 0 by
                ' ActualizarIdentificador, and nothing is displayed. That method opens its own
                ' connection, while this method's connection stays open until the lines below.
                ActualizarIdentificador(CBusquedaIden.Text)
            End If
        End If

        ' This is reached on every path except the early exit after a failed first lookup, which
        ' closes the connection itself.
        SMUsuarios.Close()
        SMUsuarios = Nothing
    End Sub
    ''' <summary>
    ''' Sets the identifier's location code to 0 in TIdentificadores. It binds CBusquedaIden.Text
    ''' and uses a connection of its own. An update failure goes to the error page, with the query
    ''' text passed to QuitarCambioDeLinea along with the error.
    ''' </summary>
    Protected Sub ActualizarIdentificador(ByVal key As String)
        Dim Sqlc As SqlCommand
        Dim SMUsuarios As System.Data.SqlClient.SqlConnection = Nothing
        Sqlc = New SqlCommand
        Dim Qry As String = ""
        Dim Con As String

        'ABRIMOS CONEXION
        Con = Application("Conexion")
        Try
            SMUsuarios = New SqlConnection(Con)
            SMUsuarios.Open()
            Sqlc.Connection = SMUsuarios
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Qry = "Update TIdentificadores Set TLocalizacionID = 0 " + _
            "Where Identificador = @Identificador"
            Sqlc.CommandTimeout = Variables.TimeOutCommand
            Sqlc.CommandText = Qry
            Sqlc.Parameters.AddWithValue("@Identificador", CBusquedaIden.Text)
            Sqlc.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        Finally
            SMUsuarios.Close()
            SMUsuarios = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the centre dropdown and the save button together, so the button is never
    ''' visible without a centre to choose.
    ''' </summary>
    Private Sub chkModificarCentro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkModificarCentro.CheckedChanged
        If chkModificarCentro.Checked Then
            ddNumCentro.Visible = True
            btnModificarPropietario.Visible = True
        Else
            ddNumCentro.Visible = False
            btnModificarPropietario.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The permission is checked again on the server using the value Page_Load read in this same
    ''' postback. A user without ModificarCentros therefore cannot change the owner, even if the
    ''' button appears.
    ''' </summary>
    Private Sub btnModificarPropietario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificarPropietario.Click
        If ModificarCentros = 0 Then Exit Sub
        Dim Sqlc As SqlCommand
        Dim SMUsuarios As System.Data.SqlClient.SqlConnection = Nothing
        Sqlc = New SqlCommand
        Dim Qry As String = ""
        Dim Con As String

        'ABRIMOS CONEXION
        Con = Application("Conexion")
        Try
            SMUsuarios = New SqlConnection(Con)
            SMUsuarios.Open()
            Sqlc.Connection = SMUsuarios
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' SelectedItem.Value is a string compared with 0, so Visual Basic converts it to a number
        ' first. A non-numeric value would throw here, outside any Try.
        If ddNumCentro.SelectedItem.Value = 0 Then
            ' Choosing the 0 entry detaches the identifier. Its location becomes 1 and NumProp
            ' becomes 0, so a later search takes the local-server branch.
            Qry = "Update TIdentificadores Set TLocalizacionID = 1, NumProp = 0 " + _
            "Where Identificador = @Identificador"
        Else
            Qry = "Update TIdentificadores Set NumProp = @NumProp" + _
            " Where Identificador = @Identificador"
            ' For any other centre, only NumProp changes and the location code stays as it was.
            ' For example, choosing centre 5 binds "5" as a string parameter.
            Sqlc.Parameters.AddWithValue("@NumProp", ddNumCentro.SelectedItem.Value.ToString)
        End If
        Try
            Sqlc.CommandTimeout = Variables.TimeOutCommand
            Sqlc.CommandText = Qry
            ' @Identificador is added after the branch, so both queries get it. Only the second
            ' query also has @NumProp.
            Sqlc.Parameters.AddWithValue("@Identificador", CBusquedaIden.Text)
            Sqlc.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        Finally
            SMUsuarios.Close()
            SMUsuarios = Nothing
        End Try

        ' Redirects to this page's own path so the page loads fresh. The search results and the
        ' checkbox state are not kept.
        Response.Redirect("/privivan/gasolinera/consultas/identificadores/identificadores.aspx")
    End Sub

#Region "[Buscar en Centros Selvoto.]"
    ''' <summary>
    ''' Lists every active centre in DatosCentros and then asks each one, over HTTP, where the
    ''' identifier sits. Two remote pages are queried per centre, and their answers fill grid cells
    ''' 2 and 3. The host is taken from cell 4, so the grid's column layout must keep those
    ''' positions.
    ''' </summary>
    Protected Sub BuscarEnCentrosSelvoto()
        PanelEmpresa.Visible = False
        Panel.Visible = False
        PanelCentros.Visible = False
        PanelVELLARO.Visible = False

        Dim Sqladp As SqlDataAdapter = Nothing
        Dim Sqlc As New SqlCommand
        Dim SMConsultas As System.Data.SqlClient.SqlConnection = Nothing
        Dim Ds As DataSet
        Dim rv As Integer
        Dim Qry As String
        Dim ConnStr As String = Application("Conexion")
        Qry = ""

        Try
            SMConsultas = New SqlConnection(ConnStr)
            SMConsultas.Open()
            Sqlc.Connection = SMConsultas
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Qry = "Select 	NumCentro, Descripcion, IPClientes, Siglas=(Select Siglas From TEmpresas " + _
            "Where NumEmpresa = TCentrosSelvoto.NumEmpresa) From TCentrosSelvoto " + _
            "Where NumCentro > 0 and Descripcion <> 'BORRADO.' Order By Descripcion"

            ' Centre 0 and rows marked 'BORRADO.' are excluded, and rows are sorted by
            ' description. The table is named "TEmpresas" in the DataSet even though it holds
            ' centres, and the binding below must use the same name.
            Sqladp = New SqlDataAdapter(Qry, SMConsultas)
            Ds = New DataSet

            Sqladp.Fill(Ds, "TEmpresas")
            DatosCentros.DataSource = Ds.Tables("TEmpresas").DefaultView

            DatosCentros.DataBind()
        Catch
            ' Uses back=-2, unlike the -1 used elsewhere in this page.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        Finally
            SMConsultas.Close()
            SMConsultas = Nothing
        End Try

        ' With no rows, only the title changes. PanelCentros stays hidden and no remote calls are
        ' made.
        If DatosCentros.Items.Count = 0 Then
            Titulo.Text = "Ningun Centro Selvoto Configurado"
            Exit Sub
        End If

        Dim Respuesta As String
        For rv = 0 To DatosCentros.Items.Count - 1
            ' Each centre is called in sequence with the same second argument to StringGetWebPage,
            ' so the total wait grows with the number of centres. The identifier is appended to
            ' the URL as typed.
            Respuesta = Codificar.StringGetWebPage("http://" + Trim(DatosCentros.Items(rv).Cells(4).Text) + "/centro/centroradec/consultas/identificadores/identificadores_remoto.aspx?identificador=" + CBusquedaIden.Text, 3000)

            ' A failed call is detected by text in the returned string rather than by an
            ' exception, with Spanish and English messages both checked. InStr returns 0 when the
            ' text is absent, so the three results combined with Or are 0 and count as False. A
            ' hit anywhere gives a nonzero position and counts as True.
            If InStr(Respuesta, "Se excedió el tiempo de espera de la operación") Or InStr(Respuesta, "Error en el servidor remoto") Or InStr(Respuesta, "The remote server returned an error") Then
                DatosCentros.Items(rv).Cells(2).Text = "NO SE PUDO CONECTAR"
                DatosCentros.Items(rv).Cells(2).ForeColor = Drawing.Color.Silver
            Else
                DatosCentros.Items(rv).Cells(2).Text = Respuesta
                ' UCase makes the "IDENTIFICADOR ASIGNADO A UN" match case-insensitive. A match
                ' colours the cell green, and any other answer keeps the default colour.
                If InStr(UCase(Respuesta), "IDENTIFICADOR ASIGNADO A UN") Then
                    DatosCentros.Items(rv).Cells(2).ForeColor = Drawing.Color.Green
                End If
            End If

            ' The second remote page is the one under /privivan on the same host. Its result goes
            ' to cell 3 and is tested with the same failure and success strings.
            Respuesta = Codificar.StringGetWebPage("http://" + Trim(DatosCentros.Items(rv).Cells(4).Text) + "/privivan/gasolinera/consultas/identificadores/identificadores_remoto.aspx?identificador=" + CBusquedaIden.Text, 3000)

            If InStr(Respuesta, "Se excedió el tiempo de espera de la operación") Or InStr(Respuesta, "Error en el servidor remoto") Or InStr(Respuesta, "The remote server returned an error") Then
                DatosCentros.Items(rv).Cells(3).Text = "NO SE PUDO CONECTAR"
                DatosCentros.Items(rv).Cells(3).ForeColor = Drawing.Color.Silver
            Else
                DatosCentros.Items(rv).Cells(3).Text = Respuesta
                If InStr(UCase(Respuesta), "IDENTIFICADOR ASIGNADO A UN") Then
                    DatosCentros.Items(rv).Cells(3).ForeColor = Drawing.Color.Green
                End If
            End If

        Next

        'Finalmente hacemos visible al control de datagrid
        PanelCentros.Visible = True

    End Sub
#End Region

#Region "[Buscar en VELLARO.]"
    ''' <summary>
    ''' Sends one request to the external verification service and shows its answer. The external
    ''' panel is made visible before the call, so a failure still shows its message there.
    ''' </summary>
    Protected Sub BuscarEnVELLARO()
        PanelEmpresa.Visible = False
        Panel.Visible = False
        PanelCentros.Visible = False
        PanelVELLARO.Visible = True

        Dim Respuesta As String

        Respuesta = Codificar.StringGetWebPage("http://www.verificador-id.example/selvoto/verificar_id.aspx?Identificador=" + CBusquedaIden.Text, 3000)

        ' Failure is detected by the same three message checks as in the centre search. On
        ' failure, the returned error text is kept after the "NO SE PUDO CONECTAR" prefix.
        If InStr(Respuesta, "Se excedió el tiempo de espera de la operación") Or InStr(Respuesta, "Error en el servidor remoto") Or InStr(Respuesta, "The remote server returned an error") Then
            LRespuestaVellaro.Text = "NO SE PUDO CONECTAR" + Respuesta
        Else
            LRespuestaVellaro.Text = Respuesta
        End If

    End Sub
#End Region

End Class
