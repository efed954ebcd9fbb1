' Shows the station zones in a grid and lets the user edit, delete or add one, after checking the
' caller's identity and permission on every request. Page_Load must set Session("idenvalidar")
' first, because both the permission check and the grid events rely on it. The listing query is
' kept in Session("Sql"), so a delete can reload the grid with the same query on postback. A
' delete and its log entry share one transaction, so either both are saved or neither is.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Class listar_zonas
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
    ''' Runs on every request, postbacks included, so identity and permission are checked before any
    ''' grid command handler runs.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ''Para confirmar la identidad************************************************************************
        Dim CSelvoto As ClassSelvoto
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))

            ' The identifier is rebuilt from the session, the current value and the request field,
            ' then stored in both the session and the idenvalidar control.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)

            Me.idenvalidar.Value = Session("idenvalidar")

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, "")) 'Error en la validacion del id de usuario
        End Try

        CSelvoto = New ClassSelvoto
        Dim respuesta As Integer

        ' Permiso is asked about option 91. A result of 0 goes to the error page with database and
        ' server details. A result of -1 (no privilege) or 2 (suspended) fills the four session
        ' messages and redirects. Only 1 fills the user labels. Any other value does nothing here.
        respuesta = CSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 91)

        Select Case respuesta
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Dispensarios"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = CSelvoto.SobreNombre
                ' CNumUsuario.Text is read back later as @NumUsuario when EliminarZona writes the
                ' log entry.
                CNumUsuario.Text = CSelvoto.NumUsuario

            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        If Not Page.IsPostBack Then
            Dim Sql As String = ""
            ' PosCargas adds the zone's loading positions to its product exhibitors, matched on
            ' both zone and station. For example, 3 positions and 1 exhibitor give 4. Zone 0 is
            ' left out, and rows are sorted by station, then zone.
            Sql = "Select NumZonaGasolinera, NumEs, Descripcion, PosCargas = (Select Count(*) From TPosCarga Where NumZonaGasolinera = TZonasGasolinera.NumZonaGasolinera and NumEs = TZonasGasolinera.NumEs)+(Select Count(*) From TExhibidoresProductos Where NumZonaGasolinera = TZonasGasolinera.NumZonaGasolinera and NumEs = TZonasGasolinera.NumEs) From TZonasGasolinera Where NumZonaGasolinera > 0 Order By NumEs, NumZonaGasolinera "
            ' Kept in the session because EliminarZona reloads the grid on a postback, where this
            ' branch does not run.
            Session("Sql") = Sql
            DoDataBind(Sql)
        End If

    End Sub

    ''' <summary>
    ''' Opens its own connection, fills the table "TZonasGasolinera" with the given query, binds it
    ''' to DatosZonas and then adjusts the bound rows. A failure at any stage redirects to the error
    ''' page.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)

        Dim cn As SqlClient.SqlConnection = Nothing
        Dim daData As SqlClient.SqlDataAdapter = Nothing
        Dim cnString As String
        cnString = Application("Conexion")

        Try
            cn = New SqlClient.SqlConnection(cnString)
            cn.Open()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try
            daData = New SqlClient.SqlDataAdapter(Sql, cn)
            Dim rstemp As New DataSet
            daData.Fill(rstemp, "TZonasGasolinera")

            DatosZonas.DataSource = rstemp.Tables("TZonasGasolinera").DefaultView
            DatosZonas.DataBind()

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
        End Try

        ' For each row whose cell 5 count is above zero, the text in cell 3 is blanked. A row
        ' showing 4 in cell 5 therefore loses cell 3's content. Cell 5 must hold numeric text for
        ' CInt.
        Dim I As Integer = 0
        For I = 0 To DatosZonas.Items.Count - 1
            If CInt(DatosZonas.Items(I).Cells(5).Text) > 0 Then
                DatosZonas.Items(I).Cells(3).Text = ""
            End If
        Next

    End Sub

    Private Sub DatosZonas_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosZonas.EditCommand

        ' This compares strings, not numbers, so "0" is rejected while "10" or "7" pass. Cell 0
        ' carries the zone number and cell 1 the station.
        If e.Item.Cells(0).Text > "0" Then

            Response.Redirect("/privivan/gasolinera/configuracion/zonasgasolinera/zona_gasolinera.aspx?NumZonaGasolinera=" & e.Item.Cells(0).Text & "&NumEs=" & e.Item.Cells(1).Text)

        End If
    End Sub

    Private Sub DatosZonas_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosZonas.DeleteCommand
        If e.Item.Cells(0).Text > "0" Then
            ' EliminarZona takes only the zone key, so the station is passed through the CNumEs
            ' control and read there as @NumEs.
            CNumEs.Text = e.Item.Cells(1).Text
            EliminarZona(e.Item.Cells(0).Text)
        End If
    End Sub

    Protected Sub EliminarZona(ByVal key As Integer)

        Dim cn As SqlClient.SqlConnection = Nothing
        Dim cmd As SqlClient.SqlCommand
        Dim tr As SqlClient.SqlTransaction = Nothing
        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim Sql As String
        Dim cnString As String
        cmd = New SqlClient.SqlCommand
        cnString = Application("Conexion")
        rs = Nothing
        Sql = ""

        Try
            cn = New SqlClient.SqlConnection(cnString)
            cn.Open()
            ' The command is attached to this transaction, so the delete and the log insert below
            ' are committed or rolled back together.
            tr = cn.BeginTransaction("BajaEmpresa")
            cmd.Connection = cn
            cmd.Transaction = tr
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The row is matched on both zone number and station, so the same zone number under
            ' another station is left untouched.
            Sql = "Delete From TZonasGasolinera Where NumZonaGasolinera = " & key.ToString & " and NumEs = @NumEs"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&ref=" & key.ToString)
        End Try


        Try
            ' Writes a log entry in TBitacora with the user number and the deleted zone key. If
            ' this fails, the delete above is rolled back as well.
            Sql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario,'Baja Zona de Gasolinera: " & key.ToString & "')"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&ref=Baja Zona de Gasolienra: " & key.ToString & "&error=" & Err.Description & "&sql" & Sql)

        End Try

        Try
            ' The Finally block closes the connection whether the commit succeeds or fails.
            tr.Commit()
        Catch
            tr.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&ref=" & key.ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))

        Finally
            cn.Close()
            cn = Nothing
        End Try

        ' Reloads the grid with the stored listing query so the deleted zone no longer appears.
        DoDataBind(Session("Sql"))

    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click

        ' New zones are created on a separate page, not in this grid.
        Response.Redirect("/privivan/gasolinera/configuracion/zonasgasolinera/alta_zona_gasolinera.aspx")
    End Sub

End Class
