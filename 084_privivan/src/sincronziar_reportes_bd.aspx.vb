Imports System
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports Variables
Imports Datos
Imports msgBox

Partial Class sincronziar_reportes_bd
    Inherits System.Web.UI.Page

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs on every request, postbacks included. It refreshes the validation identifier and copies
    ''' the session id into hidden fields. It then checks permission 63 and shows the database name
    ''' taken from the request, but binds the grids only on the first load.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Introducir aquí el código de usuario para inicializar la página
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The current session identifier and the posted idenvalidar2 value both go to
            ' ObtenerIdentificador. Its result is stored back in session and mirrored into the
            ' hidden idenvalidar field so the next post carries it.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The session id held in adaptador is what DoDataBind passes as @identificador to find
            ' this workstation's station.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim clase As New ClassSelvoto
        ' Permission code 63 decides what happens. 0 redirects to the error page with the database
        ' and server names. -1 and 2 set three session messages and redirect to selvoto_operacion.
        ' 1 shows the user's nickname. Any other value continues without a redirect.
        Select Case clase.Permiso(Application("Conexion"), Session("idenvalidar"), 63)
            Case 0  'No tiene acceso a la Base de Datos
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))

            Case -1 'No tiene Privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Formatos Archivos Texto"
                Session("mensaje3") = "Opcion: Reportes Texto"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")

            Case 1  'Tiene Privilegios
                LUsuario.Text = clase.SobreNombre

            Case 2  'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' LBD keeps the HTML-encoded BD request value. DoDataBind and BtnSincronizar decode and
        ' trim it to get the target catalog, so the request chooses which database receives the
        ' reports.
        LBD.Text = Server.HtmlEncode(Request("BD"))

        ' On postback the grids keep their rows from view state. BtnSincronizar relies on those
        ' rows, so rebinding here would replace them before the click handler reads them.
        If Not Me.Page.IsPostBack Then
            Call DoDataBind()
        End If
    End Sub

    ''' <summary>
    ''' Opens two connections: cn to the application database and cnr to a catalog named by LBD. It
    ''' shows the station name and lists the source's SQL reports in Datosradec. It creates
    ''' TFormatosReportes in the target if that table is missing, then lists the target's SQL
    ''' reports in DatosXXX.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim cn As SqlConnection = Nothing 'cn Conexion de la Aplicacion
        Dim cm As New SqlCommand 'Command de la Aplicacion

        Dim cnr As SqlConnection = Nothing 'Conexion de la Aplicacion
        Dim cmr As New SqlCommand 'Command de la Aplicacion

        Dim CrearTabla As Integer

        Dim dr As SqlDataReader = Nothing
        Dim sSQL As String

        Dim cadenaConexion As String
        Dim cadenaConexionR As String
        cadenaConexion = Application("Conexion")
        sSQL = ""

        Try
            cn = New SqlConnection(cadenaConexion)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Only InitialCatalog is replaced, so cnr uses the same server and login as the
            ' application connection. For example, an LBD text of " Ventas " becomes catalog
            ' "Ventas".
            Dim constructorR As New SqlConnectionStringBuilder(cadenaConexion)
            constructorR.InitialCatalog = Server.HtmlDecode(LBD.Text).Trim
            cadenaConexionR = constructorR.ConnectionString
            cnr = New SqlConnection(cadenaConexionR)
            cnr.Open()
            cmr.Connection = cnr
        Catch
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' When no workstation row matches, Read returns False and reading RazonSocial throws.
            ' The Catch then closes everything and sends the user to the workstation registration
            ' page.
            sSQL = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where identificador = @identificador)"

            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sSQL
            cm.Parameters.AddWithValue("@identificador", adaptador.Value.ToString())
            dr = cm.ExecuteReader()
            dr.Read()
            LRazonSocialES.Text = Trim(dr("RazonSocial"))
            dr.Close()
            ' cm is reused for the report query below, so the old parameter must not stay
            ' attached.
            cm.Parameters.Clear()
        Catch
            If dr IsNot Nothing Then dr.Close()
            If cn IsNot Nothing Then cn.Close()
            If cnr IsNot Nothing Then cnr.Close()
            Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
        End Try

        Try
            ' BtnSincronizar reads Datosradec cells by position. Cell 1 is the procedure name,
            ' cell 0 the description, and cells 2 to 5 are Detallado, TipoReporte, RepGas and
            ' TipoOpcion, so the grid's columns must keep this order.
            sSQL = "Select Descripcion, Procedimiento, Detallado, TipoReporte, RepGas, TipoOpcion From TFormatosReportes Where TipoReporte = 'SQL' Order by TipoReporte, Descripcion"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sSQL
            dr = cm.ExecuteReader()
            Datosradec.DataSource = dr
            Datosradec.DataBind()
        Catch
            cnr.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        Finally
            ' The source connection is not used again in this method, so it is closed once the
            ' grid is bound.
            dr.Close()
            cn.Close()
            cn = Nothing
        End Try

        CrearTabla = 0
        Try
            ' Counts sysobjects entries named TFormatosReportes in the target catalog. A count of
            ' zero marks the table for creation.
            sSQL = "Select Count(*) as Cuantos From sysobjects Where name = 'TFormatosReportes'"
            cmr.CommandText = sSQL
            dr = cmr.ExecuteReader()
            dr.Read()
            If dr("Cuantos") = 0 Then
                CrearTabla = 1
            End If
        Catch
            cnr.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        Finally
            dr.Close()
        End Try

        If CrearTabla = 1 Then
            Try
                ' The columns match the ones BtnSincronizar inserts. NumFormatoReporte is an
                ' identity column, and SQL1 and SQL2 are nullable and never filled by that insert.
                sSQL = "CREATE TABLE [dbo].[TFormatosReportes] ( [NumFormatoReporte] [int] IDENTITY (1, 1) NOT NULL , [Descripcion] [char] (30) COLLATE Traditional_Spanish_CI_AS NOT NULL , [Detallado] [tinyint] NOT NULL , [TipoReporte] [char] (10) COLLATE Traditional_Spanish_CI_AS NOT NULL , [Procedimiento] [char] (30) COLLATE Traditional_Spanish_CI_AS NOT NULL , [SQL1] [char] (3000) COLLATE Traditional_Spanish_CI_AS NULL , [SQL2] [char] (3000) COLLATE Traditional_Spanish_CI_AS NULL , [RepGas] [tinyint] NOT NULL , [TipoOpcion] [tinyint] NOT NULL ) ON [PRIMARY]"
                cmr.CommandText = sSQL
                cmr.ExecuteNonQuery()
                LInfo.Text = "RECIEN SE ACABA DE CREAR LA TABLA DE LOS REPORTES PERSONALIZADOS"
            Catch
                cnr.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
            End Try
        End If

        Try
            ' Lists the target's existing SQL reports. Right after the table is created this binds
            ' an empty grid, and BtnSincronizar then has nothing in DatosXXX to drop.
            sSQL = "Select Descripcion, Procedimiento From TFormatosReportes Where TipoReporte = 'SQL' Order by TipoReporte, Descripcion"
            cmr.CommandText = sSQL
            dr = cmr.ExecuteReader()
            DatosXXX.DataSource = dr
            DatosXXX.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        Finally
            cnr.Close()
        End Try

    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
        Response.Redirect("/privivan/reportes/reportespersonalizados/listar_formatos_reportes.aspx")
    End Sub

    ''' <summary>
    ''' Copies every source SQL report into the target catalog in a fixed order. It drops the
    ''' procedures listed in DatosXXX, then drops the names listed in Datosradec, then empties
    ''' TFormatosReportes. Finally, for each source report, it recreates the procedure from its
    ''' source text and inserts its row. At the end it rebinds both grids.
    ''' </summary>
    Private Sub BtnSincronizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSincronizar.Click
        Dim cn As SqlConnection = Nothing 'cn Conexion de la Aplicacion
        Dim cm As New SqlCommand 'Command de la Aplicacion

        Dim cnr As SqlConnection = Nothing 'Conexion de la Aplicacion
        Dim cmr As New SqlCommand 'Command de la Aplicacion

        Dim i As Integer
        Dim sSQL As String

        Dim drSP As SqlDataReader = Nothing
        Dim sSP As String

        Dim cadenaConexion As String
        Dim cadenaConexionR As String
        cadenaConexion = Application("Conexion")
        sSQL = ""

        LInfo.Text = ""

        Try
            cn = New SqlConnection(cadenaConexion)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Unlike DoDataBind, the target connection here comes from the SelvotoSqlServer
            ' configured string, with the user, password and server placeholders filled in. Only
            ' the catalog still comes from LBD.
            Dim constructorR As New SqlConnectionStringBuilder(System.Configuration.ConfigurationManager.ConnectionStrings("SelvotoSqlServer").ConnectionString.Replace("@USUARIO", UserBD).Replace("@PASSWORD", PassBD).Replace("@SERVIDORSQL", ServidorSQL))
            constructorR.InitialCatalog = Server.HtmlDecode(LBD.Text).Trim()
            cadenaConexionR = constructorR.ConnectionString
            cnr = New SqlConnection(cadenaConexionR)
            cnr.Open()
            cmr.Connection = cnr
        Catch
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' ELIMINAR PROCEDIMIENTOS DE DATOSXXX

        For i = 0 To DatosXXX.Items.Count - 1
            ' A failed drop does not stop the loop. Each failure adds an HTML line to LInfo.
            Try
                sSQL = "Drop Procedure " & DatosXXX.Items(i).Cells(1).Text
                cmr.CommandText = sSQL
                cmr.ExecuteNonQuery()
            Catch
                LInfo.Text = LInfo.Text & "<br />No se pudo Eliminar " & DatosXXX.Items(i).Cells(1).Text
            End Try
        Next

        ' ELIMINAR PROCEDIMIENTOS DE REPORTES
        For i = 0 To Datosradec.Items.Count - 1
            Try
                ' Dropping the source names in the target clears procedures that exist there
                ' without a TFormatosReportes row, so the CREATE scripts below do not meet an
                ' existing name. A missing procedure only raises an error, which is ignored.
                sSQL = "Drop Procedure " & Datosradec.Items(i).Cells(1).Text
                cmr.CommandText = sSQL
                cmr.ExecuteNonQuery()
            Catch
            End Try
        Next

        ' ELIMINAR TODO DE TFORMATOSREPORTES

        Try
            ' Removes every row; a failure here is ignored and the inserts still run.
            sSQL = "Delete TFormatosReportes "
            cmr.CommandText = sSQL
            cmr.ExecuteNonQuery()
        Catch
        End Try

        ' INSERTAR TODO EN TFORMATOSREPORTES

        Try
            For i = 0 To Datosradec.Items.Count - 1
                ' sp_helptext returns the definition as several rows in a Text column. Joining
                ' them in order rebuilds the CREATE script, and it is read on cn, the source
                ' database.
                sSQL = "Exec sp_helptext @objname"

                cm.CommandTimeout = TimeOutCommand
                cm.CommandText = sSQL
                cm.Parameters.Clear()
                cm.Parameters.AddWithValue("@objname", Trim(Datosradec.Items(i).Cells(1).Text))
                drSP = cm.ExecuteReader()

                sSP = ""
                While drSP.Read
                    sSP = sSP + drSP("Text")
                End While

                drSP.Close()

                ' Before each procedure script runs, TMovsReportes and TMovsReportesSuma are
                ' dropped from the target if they exist as user tables.
                cmr.CommandText = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportes]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " &
                                " Drop Table [dbo].[TMovsReportes] " &
                                " if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TMovsReportesSuma]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) " &
                                " Drop Table [dbo].[TMovsReportesSuma]"
                cmr.ExecuteNonQuery()

                ' The rebuilt script runs as one batch on the target. Any error jumps to the outer
                ' Catch, which ends the whole loop and redirects. Because no transaction is used,
                ' the drops, the delete and earlier inserts stay applied.
                cmr.CommandText = sSP
                cmr.ExecuteNonQuery()

                cmr.CommandText = "Insert Into TFormatosReportes (Descripcion, Detallado, TipoReporte, Procedimiento, RepGas, TipoOpcion) " & _
                      "Values (@Descripcion, @Detallado, @TipoReporte, @Procedimiento, @RepGas, @TipoOpcion)"
                cmr.Parameters.Clear()
                ' Values come from the grid cell text, not from the source table, so they are
                ' whatever text the grid shows for each column.
                cmr.Parameters.AddWithValue("@Descripcion", Datosradec.Items(i).Cells(0).Text)
                cmr.Parameters.AddWithValue("@Detallado", Datosradec.Items(i).Cells(2).Text)
                cmr.Parameters.AddWithValue("@TipoReporte", Datosradec.Items(i).Cells(3).Text)
                cmr.Parameters.AddWithValue("@Procedimiento", Datosradec.Items(i).Cells(1).Text)
                cmr.Parameters.AddWithValue("@RepGas", Datosradec.Items(i).Cells(4).Text)
                cmr.Parameters.AddWithValue("@TipoOpcion", Datosradec.Items(i).Cells(5).Text)
                cmr.ExecuteNonQuery()
                cmr.Parameters.Clear()
            Next
        Catch
            If drSP IsNot Nothing Then drSP.Close()
            If cn IsNot Nothing Then cn.Close()
            If cnr IsNot Nothing Then cnr.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        End Try

        ' Closes both connections before DoDataBind, which opens its own, so the grids then show
        ' the synchronized state.
        LInfo.Text = LInfo.Text & "<br />SINCRONIZACION TERMINADA"

        cn.Close()
        cn = Nothing

        cnr.Close()

        DoDataBind()
    End Sub
End Class
