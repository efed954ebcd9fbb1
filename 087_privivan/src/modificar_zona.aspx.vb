Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.Page

Partial Public Class zona_gasolinera
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere la siguiente declaración del marcador de posición.
    'No se debe eliminar ni mover.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included. It first refreshes the session identifier and
    ''' checks privilege 91. Only on the first load does it read the zone's key from the request and
    ''' fill the form. The station list must be bound before the exhibitor query, because that query
    ''' reads the station selected from the zone row.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The identifier returned here is kept in Session and also written into the
            ' idenvalidar field on the page. Any exception in these three steps goes to the error
            ' page with code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim permiso As New ClassSelvoto
        ' Permiso results: 0 goes to the error page with the database and server names; -1 (no
        ' privilege) and 2 (suspended) set four session messages and go to the configuration page.
        ' Only 1 fills the user labels, and CNumUsuario is later written to TBitacora. Any other
        ' value falls through and the page carries on.
        Select Case permiso.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Zonas de Gasolinera"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = permiso.SobreNombre
                CNumUsuario.Text = CStr(permiso.NumUsuario)
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' On postbacks the controls keep their values, so the "Ant" labels still hold the key the
        ' zone had when the page was first opened.
        If (Not Page.IsPostBack) Then

            Dim SqlCmd As New SqlCommand
            Dim Cn As SqlConnection = Nothing
            Dim strConexion As String
            Dim DtsCargarDatos As SqlDataReader = Nothing
            Dim Sql As String = ""

            ' One connection and one command serve all five queries. Parameters are cleared before
            ' each query so that only that query's names are sent.
            strConexion = Application("Conexion")

            Try
                Cn = New SqlConnection(strConexion)
                Cn.Open()
                SqlCmd.Connection = Cn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' The original key comes from the request and is kept in these labels. The update in
            ' BtnAceptar_Click can then find the row even after the user edits the zone number or
            ' the station.
            CNumEsAnt.Text = Request("NumEs")
            CNumZonaGasolineraAnt.Text = Request("NumZonaGasolinera")

            Try
                ' Stations with NumEs 0 are left out of the list. Exhibitors with NumEs 0,
                ' however, are offered for every station in the exhibitor queries.
                Sql = "Select NumEs, Siglas From TEstaciones Where NumEs > 0 Order By Siglas"
                SqlCmd.CommandTimeout = TimeOutCommand
                SqlCmd.CommandText = Sql
                SqlCmd.Parameters.Clear()
                DtsCargarDatos = SqlCmd.ExecuteReader()
                ' Binding reads the reader to the end. It must be closed before the command runs
                ' again, since a SqlConnection allows one open reader at a time unless MARS is
                ' enabled.
                CNumEs.DataSource = DtsCargarDatos
                CNumEs.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                DtsCargarDatos.Close()
            End Try

            Try
                Sql = "Select NumZonaGasolinera, NumEs, Descripcion, NumExhibidorProductos From TZonasGasolinera Where NumZonaGasolinera = @NumZonaGasolineraAnt and NumEs = @NumEsAnt"
                SqlCmd.CommandTimeout = TimeOutCommand
                SqlCmd.CommandText = Sql
                SqlCmd.Parameters.Clear()
                SqlCmd.Parameters.AddWithValue("@NumZonaGasolineraAnt", CNumZonaGasolineraAnt.Text)
                SqlCmd.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
                DtsCargarDatos = SqlCmd.ExecuteReader()
                ' If no zone matches, Read returns False and the column access below throws, so
                ' the Catch sends the user to the error page.
                DtsCargarDatos.Read()

                CNumZonaGasolinera.Text = DtsCargarDatos("NumZonaGasolinera")
                ' If the zone's station is not among the listed items, FindByValue gives Nothing,
                ' IndexOf returns -1 and the list is left with no selection.
                CNumEs.SelectedIndex = CNumEs.Items.IndexOf(CNumEs.Items.FindByValue(DtsCargarDatos("NumEs")))
                CDescripcion.Text = DtsCargarDatos("Descripcion")
                ' The zone's current exhibitor is kept so the next query can still offer it, even
                ' though a zone already uses it.
                CNumExhibidorProductosAnt.Text = DtsCargarDatos("NumExhibidorProductos")
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                DtsCargarDatos.Close()
            End Try

            Try
                ' Offers exhibitors of this station or of station 0 that no zone uses, plus the
                ' one this zone already has. The subquery only looks at numbers above 1, so
                ' exhibitors 0 and 1 are never excluded and can serve many zones. Example: zones
                ' use 3 and 5, and this zone has 5; the list then shows 5 but not 3.
                Sql = "Select NumExhibidorProductos, Descripcion From TExhibidoresProductos " & _
                      "Where (NumExhibidorProductos not in (Select NumExhibidorProductos From TZonasGasolinera Where NumExhibidorProductos > 1) " & _
                      "or NumExhibidorProductos = @NumExhibidorProductosAnt) and NumEs in (0, @NumEs)"
                SqlCmd.CommandTimeout = TimeOutCommand
                SqlCmd.CommandText = Sql
                SqlCmd.Parameters.Clear()
                SqlCmd.Parameters.AddWithValue("@NumExhibidorProductosAnt", CNumExhibidorProductosAnt.Text)
                SqlCmd.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
                DtsCargarDatos = SqlCmd.ExecuteReader()
                CNumExhibidorProductos.DataSource = DtsCargarDatos
                CNumExhibidorProductos.DataBind()
                ' Preselects the zone's current exhibitor among the offered rows.
                CNumExhibidorProductos.SelectedIndex = CNumExhibidorProductos.Items.IndexOf(CNumExhibidorProductos.Items.FindByValue(CNumExhibidorProductosAnt.Text))
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                DtsCargarDatos.Close()
            End Try

            Try
                ' PosicionesAut gets the positions already in this zone. Position 0 is excluded
                ' here and in the available list.
                Sql = "Select NumPosCarga, Descripcion From TPosCarga Where NumPosCarga > 0 and NumEs = @NumEsAnt and NumZonaGasolinera = @NumZonaGasolineraAnt"
                SqlCmd.CommandTimeout = TimeOutCommand
                SqlCmd.CommandText = Sql
                SqlCmd.Parameters.Clear()
                SqlCmd.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
                SqlCmd.Parameters.AddWithValue("@NumZonaGasolineraAnt", CNumZonaGasolineraAnt.Text)
                DtsCargarDatos = SqlCmd.ExecuteReader()
                PosicionesAut.DataValueField = "NumPosCarga"
                PosicionesAut.DataTextField = "Descripcion"
                PosicionesAut.DataSource = DtsCargarDatos
                PosicionesAut.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                DtsCargarDatos.Close()
            End Try

            Try
                ' PosicionesDisp gets the positions of the original station that have zone 0,
                ' meaning no zone holds them.
                Sql = "Select NumPosCarga, Descripcion From TPosCarga Where NumPosCarga > 0 and NumEs = @NumEsAnt and NumZonaGasolinera = 0"
                SqlCmd.CommandTimeout = TimeOutCommand
                SqlCmd.CommandText = Sql
                SqlCmd.Parameters.Clear()
                SqlCmd.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
                DtsCargarDatos = SqlCmd.ExecuteReader()
                PosicionesDisp.DataValueField = "NumPosCarga"
                PosicionesDisp.DataTextField = "Descripcion"
                PosicionesDisp.DataSource = DtsCargarDatos
                PosicionesDisp.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                DtsCargarDatos.Close()
                ' The connection opened above is closed only here, after the last of the five
                ' queries.
                Cn.Close()
                Cn = Nothing
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Writes the zone, the reassignment of its positions and a log row in one transaction, then
    ''' commits. Each failing step rolls back before redirecting, so on failure none of the steps
    ''' stay applied. Only after the commit does it go back to the zone list.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim SqlCmd As SqlCommand
        Dim Cn As SqlConnection = Nothing
        Dim DtsCargarDatos As SqlDataReader
        Dim Sql As String
        Dim strConexion As String
        Dim Transaccion As SqlTransaction = Nothing
        Dim datos As String

        DtsCargarDatos = Nothing
        SqlCmd = New SqlCommand
        Sql = ""
        strConexion = Application("Conexion")

        Try
            Cn = New SqlConnection(strConexion)
            Cn.Open()
            Transaccion = Cn.BeginTransaction()
            SqlCmd.Connection = Cn
            SqlCmd.Transaction = Transaccion
        Catch

        End Try

        Try
            ' The key columns themselves may change. The row is found by the original key saved at
            ' first load.
            Sql = "Update TZonasGasolinera Set NumZonaGasolinera = @NumZonaGasolinera" & _
                  ", NumEs = @NumEs, Descripcion = @Descripcion " & _
                  ", NumExhibidorProductos = @NumExhibidorProductos" & _
                  " Where NumZonaGasolinera = @NumZonaGasolineraAnt and NumEs = @NumEsAnt"
            SqlCmd.CommandTimeout = TimeOutCommand
            SqlCmd.CommandText = Sql
            SqlCmd.Parameters.Clear()
            SqlCmd.Parameters.AddWithValue("@NumZonaGasolinera", CNumZonaGasolinera.Text)
            SqlCmd.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
            SqlCmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            SqlCmd.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.SelectedItem.Value.ToString)
            SqlCmd.Parameters.AddWithValue("@NumZonaGasolineraAnt", CNumZonaGasolineraAnt.Text)
            SqlCmd.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
            SqlCmd.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' Request returns the posted values of PosicionesAut joined by commas when there are
            ' several, for example "4,7,9".
            datos = Request("PosicionesAut")
            If datos <> "" Then
                Dim posiciones() As String = datos.Split(","c)
                Dim lista As String = ""
                SqlCmd.Parameters.Clear()
                ' Builds one placeholder per posted value, so the IN list stays parameterized
                ' however many values come. Example: "4,7" gives lista "@Pos0, @Pos1", with the
                ' values "4" and "7".
                For k As Integer = 0 To posiciones.Length - 1
                    If k > 0 Then lista &= ", "
                    lista &= "@Pos" & k
                    SqlCmd.Parameters.AddWithValue("@Pos" & k, posiciones(k).Trim())
                Next
                ' Both updates below run with this same parameter set. Each statement only uses
                ' the names it mentions.
                SqlCmd.Parameters.AddWithValue("@NumZonaGasolinera", CNumZonaGasolinera.Text)
                SqlCmd.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
                SqlCmd.Parameters.AddWithValue("@NumZonaGasolineraAnt", CNumZonaGasolineraAnt.Text)
                SqlCmd.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)

                ' Moves the listed positions of the newly selected station into the zone under its
                ' new number.
                Sql = "Update TPosCarga Set NumZonaGasolinera = @NumZonaGasolinera" & _
                      " Where NumPosCarga in (" & lista & ") and NumEs = @NumEs"
                SqlCmd.CommandTimeout = TimeOutCommand
                SqlCmd.CommandText = Sql
                SqlCmd.ExecuteNonQuery()

                ' Frees every position still held under the old key that was not listed. Example:
                ' zone 2 of station 1 held 3 and 4, and the user posts "4,6". The first update
                ' puts 4 and 6 in zone 2, and this one sets 3 to zone 0. When the key has changed,
                ' the listed positions already carry the new number, so this update does not touch
                ' them.
                Sql = "Update TPosCarga Set NumZonaGasolinera = 0 " & _
                      "Where NumPosCarga not in (" & lista & ") and NumZonaGasolinera = @NumZonaGasolineraAnt and NumEs = @NumEsAnt"
                SqlCmd.CommandTimeout = TimeOutCommand
                SqlCmd.CommandText = Sql
                SqlCmd.ExecuteNonQuery()
            Else
                ' With nothing posted, every position the zone held under its old key is freed.
                Sql = "Update TPosCarga Set NumZonaGasolinera = 0 Where NumZonaGasolinera = @NumZonaGasolineraAnt and NumEs = @NumEsAnt"
                SqlCmd.CommandTimeout = TimeOutCommand
                SqlCmd.CommandText = Sql
                SqlCmd.Parameters.Clear()
                SqlCmd.Parameters.AddWithValue("@NumZonaGasolineraAnt", CNumZonaGasolineraAnt.Text)
                SqlCmd.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
                SqlCmd.ExecuteNonQuery()
            End If
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' The log row uses the user number set in Page_Load. Left keeps at most the first 42
            ' characters of the description after the fixed prefix.
            Sql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            SqlCmd.CommandTimeout = TimeOutCommand
            SqlCmd.CommandText = Sql
            SqlCmd.Parameters.Clear()
            SqlCmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            SqlCmd.Parameters.AddWithValue("@Descripcion", "Modif de Zona Gas: " & Left(CDescripcion.Text, 42))
            SqlCmd.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Modificar Zona Gasolinera: " + CDescripcion.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            ' The commit makes the zone update, the position changes and the log row permanent
            ' together.
            Transaccion.Commit()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?err=145&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Cn.Close()
            Cn = Nothing
        End Try

        ' Reached only when the commit succeeds.
        Response.Redirect("/privivan/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx")
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Leaves without touching the database, so nothing is changed.
        Response.Redirect("/privivan/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx")
    End Sub

    ''' <summary>
    ''' Rebuilds the exhibitor list and both position lists for the station just chosen. The
    ''' original key labels stay unchanged.
    ''' </summary>
    Private Sub CNumEs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CNumEs.SelectedIndexChanged
        Dim SqlCmd As New SqlCommand
        Dim Cn As SqlConnection = Nothing
        Dim DtsCargarDatos As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim strConexion As String

        strConexion = Application("Conexion")

        Try
            Cn = New SqlConnection(strConexion)
            Cn.Open()
            SqlCmd.Connection = Cn
        Catch

        End Try

        Try
            SqlCmd.Parameters.Clear()
            ' Going back to the original station allows the zone's current exhibitor again. Any
            ' other station is offered only exhibitors that no zone uses. Parameters are cleared
            ' once before the branch, and @NumEs is added after it for both cases.
            If CNumEs.SelectedItem.Value = CNumEsAnt.Text Then
                Sql = "Select NumExhibidorProductos, Descripcion From TExhibidoresProductos " & _
                      "Where (NumExhibidorProductos not in (Select NumExhibidorProductos From TZonasGasolinera Where NumExhibidorProductos > 1) " & _
                      "or NumExhibidorProductos = @NumExhibidorProductosAnt) and NumEs in (0, @NumEs)"
                SqlCmd.Parameters.AddWithValue("@NumExhibidorProductosAnt", CNumExhibidorProductosAnt.Text)
            Else
                Sql = "Select NumExhibidorProductos, Descripcion From TExhibidoresProductos " & _
                      "Where NumExhibidorProductos not in (Select NumExhibidorProductos From TZonasGasolinera Where NumExhibidorProductos > 1) " & _
                      "and NumEs in (0, @NumEs)"
            End If
            SqlCmd.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)

            SqlCmd.CommandTimeout = TimeOutCommand
            SqlCmd.CommandText = Sql
            DtsCargarDatos = SqlCmd.ExecuteReader()
            CNumExhibidorProductos.DataSource = DtsCargarDatos
            CNumExhibidorProductos.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            DtsCargarDatos.Close()
        End Try

        Try
            ' Positions belong to one station, so the assigned list is kept only for the original
            ' station and emptied for any other. If the user then saves with an empty list,
            ' BtnAceptar_Click frees every position the zone held under its old key.
            If CNumEs.SelectedItem.Value = CNumEsAnt.Text Then
                Sql = "Select NumPosCarga, Descripcion From TPosCarga Where NumPosCarga > 0 and NumEs = @NumEsAnt and NumZonaGasolinera = @NumZonaGasolineraAnt"
                SqlCmd.CommandTimeout = TimeOutCommand
                SqlCmd.CommandText = Sql
                SqlCmd.Parameters.Clear()
                SqlCmd.Parameters.AddWithValue("@NumEsAnt", CNumEsAnt.Text)
                SqlCmd.Parameters.AddWithValue("@NumZonaGasolineraAnt", CNumZonaGasolineraAnt.Text)
                DtsCargarDatos = SqlCmd.ExecuteReader()
                PosicionesAut.DataValueField = "NumPosCarga"
                PosicionesAut.DataTextField = "Descripcion"
                PosicionesAut.DataSource = DtsCargarDatos
                PosicionesAut.DataBind()
            Else
                PosicionesAut.Items.Clear()
            End If
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            DtsCargarDatos.Close()
        End Try

        Try
            ' Available positions are those with zone 0 in the newly selected station, not the
            ' original one.
            Sql = "Select NumPosCarga, Descripcion From TPosCarga Where NumPosCarga > 0 and NumEs = @NumEs and NumZonaGasolinera = 0"
            SqlCmd.CommandTimeout = TimeOutCommand
            SqlCmd.CommandText = Sql
            SqlCmd.Parameters.Clear()
            SqlCmd.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
            DtsCargarDatos = SqlCmd.ExecuteReader()
            PosicionesDisp.DataValueField = "NumPosCarga"
            PosicionesDisp.DataTextField = "Descripcion"
            PosicionesDisp.DataSource = DtsCargarDatos
            PosicionesDisp.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            DtsCargarDatos.Close()
            Cn.Close()
            Cn = Nothing
        End Try
    End Sub

End Class
