' Builds a page for marking dispatchers as working ahead of a mass shift cut. On first load,
' Page_Load opens one connection and fills a product-display grid and three dispatcher checkbox
' lists, split by EstadoOper and TipoVenta. BtnSiguiente_ServerClick then sets EstadoOper = 1 for
' each dispatcher checked in the two EstadoOper = 2 lists and redirects to the shift-cut page. The
' two select-all handlers only toggle list items, and the lists are bound only when the page is
' not a postback.
Imports System.Data.SqlClient

Partial Class gasolinera_administracion_corteturno_listar_despachadores_iniciar_corte_masivo_sencillo2
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            ' When the query string carries IrA=1, a script is written into the response that
            ' opens the URL held in Session("IrA") in a popup window.
            If (Request("IrA") = "1") Then
                Response.Write("<script>window.open('" + Session("IrA") + "','ReporteCorteInicial','scrollbars=yes,width=1023,height=690,left=0,top=0');</script>")
            End If
            'Hacer conexion a la base de datos
            Dim MiConexion As SqlConnection = Nothing
            Dim MiComando As New SqlCommand
            Dim MiDataReader As SqlDataReader = Nothing
            Dim MiSQL As String = ""
            Dim StrConn As String = CType(Application("Conexion"), String)

            Try
                MiConexion = New SqlConnection(StrConn)
                MiConexion.Open()
                MiComando.Connection = MiConexion
            Catch
                ' Response.Redirect ends the request here, so the queries below never run on a
                ' closed or missing connection.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Err.Description)
            End Try

            Try
                MiSQL = "Select * From TExhibidoresProductos Where NumExhibidorProductos > 1 Order by Descripcion"
                MiComando.CommandTimeout = Variables.TimeOutCommand
                MiComando.CommandText = MiSQL
                ' The same command and connection serve four readers in turn, so each reader must
                ' be closed before the next ExecuteReader call.
                MiDataReader = MiComando.ExecuteReader
                DatosExhibidores.DataSource = MiDataReader
                DatosExhibidores.DataBind()
                MiDataReader.Close()
            Catch ex As Exception
                MiConexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Err.Description)
            End Try
            Try
                ' This list shows dispatchers already working (EstadoOper = 1). It is
                ' display-only, because the button handler never reads it.
                MiSQL = "Select NumDesp, SobreNombre, EstadoOper From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' and EstadoOper = 1 Order by SobreNombre"
                MiComando.CommandTimeout = Variables.TimeOutCommand
                MiComando.CommandText = MiSQL
                MiDataReader = MiComando.ExecuteReader
                ChkDespachadoresTrabajando.DataValueField = "NumDesp"
                ChkDespachadoresTrabajando.DataTextField = "SobreNombre"
                ChkDespachadoresTrabajando.DataSource = MiDataReader
                ChkDespachadoresTrabajando.DataBind()
                MiDataReader.Close()
            Catch
                MiConexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=39&error=" + Err.Description)
            End Try
            Try
                ' This query and the one below split EstadoOper = 2 dispatchers by TipoVenta.
                ' Under SQL NOT IN rules, a row whose TipoVenta is NULL matches neither query and
                ' appears in neither list.
                MiSQL = "Select NumDesp, SobreNombre, EstadoOper From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' and TipoVenta in (6,7,8) and EstadoOper = 2 Order by SobreNombre"
                MiComando.CommandTimeout = Variables.TimeOutCommand
                MiComando.CommandText = MiSQL
                MiDataReader = MiComando.ExecuteReader
                ChkDespachadoresJarreos.DataValueField = "NumDesp"
                ChkDespachadoresJarreos.DataTextField = "SobreNombre"
                ChkDespachadoresJarreos.DataSource = MiDataReader
                ChkDespachadoresJarreos.DataBind()
                MiDataReader.Close()
            Catch
                MiConexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=39&error=" + Err.Description)
            End Try
            Try
                ' Each reader, including this one, runs through the same command, which stays tied
                ' to the connection that the Finally block below closes.
                MiSQL = "Select NumDesp, SobreNombre, EstadoOper From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' and TipoVenta not in (6,7,8) and EstadoOper = 2 Order by SobreNombre"
                MiComando.CommandTimeout = Variables.TimeOutCommand
                MiComando.CommandText = MiSQL
                MiDataReader = MiComando.ExecuteReader
                ChkDespachadores.DataValueField = "NumDesp"
                ChkDespachadores.DataTextField = "SobreNombre"
                ChkDespachadores.DataSource = MiDataReader
                ChkDespachadores.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=39&error=" + Err.Description)
            Finally
                ' This Finally runs on success and on failure, so the connection opened at the top
                ' is closed after the last query either way.
                MiConexion.Close()
                MiConexion = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' This handler reads the item and selection state of ChkDespachadores and
    ''' ChkDespachadoresJarreos on postback. Those items exist only because Page_Load bound them on
    ''' the first request.
    ''' </summary>
    Private Sub BtnSiguiente_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSiguiente.ServerClick
        'Hacer conexion a la base de datos
        Dim MiConexion As SqlConnection = Nothing
        Dim MiComando As New SqlCommand
        Dim i As Integer
        Dim MiSQL As String = ""
        Dim StrConn As String = CType(Application("Conexion"), String)

        Try
            MiConexion = New SqlConnection(StrConn)
            MiConexion.Open()
            MiComando.Connection = MiConexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Err.Description)
        End Try

        ' Each checked dispatcher gets its own UPDATE. For example, with three of five items
        ' checked, three statements run, one per selected NumDesp.
        For i = 0 To ChkDespachadores.Items.Count - 1
            If ChkDespachadores.Items(i).Selected Then
                ' A failed update closes the connection and shows the error page.
                Try
                    MiSQL = "Update TDespachadores Set EstadoOper = 1 Where NumDesp = @NumDesp"
                    ' The command is reused across iterations, so clearing avoids adding a second
                    ' @NumDesp parameter to the same command.
                    MiComando.Parameters.Clear()
                    ' NumDesp comes from the item's value, which DataValueField set to the NumDesp
                    ' column at bind time.
                    MiComando.Parameters.AddWithValue("@NumDesp", ChkDespachadores.Items(i).Value.ToString)
                    MiComando.CommandTimeout = Variables.TimeOutCommand
                    MiComando.CommandText = MiSQL
                    MiComando.ExecuteNonQuery()
                Catch
                    MiConexion.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Err.Description)
                End Try
            End If
        Next
        ' Jarreo dispatchers get the same update, moving them from EstadoOper = 2 to 1, the same
        ' as the other list.
        For i = 0 To ChkDespachadoresJarreos.Items.Count - 1
            If ChkDespachadoresJarreos.Items(i).Selected Then
                Try
                    MiSQL = "Update TDespachadores Set EstadoOper = 1 Where NumDesp = @NumDesp"
                    MiComando.Parameters.Clear()
                    MiComando.Parameters.AddWithValue("@NumDesp", ChkDespachadoresJarreos.Items(i).Value.ToString)
                    MiComando.CommandTimeout = Variables.TimeOutCommand
                    MiComando.CommandText = MiSQL
                    MiComando.ExecuteNonQuery()
                Catch
                    MiConexion.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Err.Description)
                End Try
            End If
        Next
        MiConexion.Close()
        MiConexion = Nothing
        ' The redirect is reached only after both loops finish without an error redirect.
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/corte_turno_pc2.aspx")
    End Sub

    Protected Sub chkTodos_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkTodosDesp.CheckedChanged
        For i As Integer = 0 To ChkDespachadores.Items.Count - 1
            ' Every item is set to match the select-all box, so clearing that box also deselects
            ' items the user checked one at a time.
            ChkDespachadores.Items(i).Selected = chkTodosDesp.Checked
        Next
    End Sub

    Protected Sub chkTodosJarreos_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkTodosJarreos.CheckedChanged
        For i As Integer = 0 To ChkDespachadoresJarreos.Items.Count - 1
            ' This mirrors the handler above for the jarreo list, and ChkDespachadoresTrabajando
            ' is left untouched.
            ChkDespachadoresJarreos.Items(i).Selected = chkTodosJarreos.Checked
        Next
    End Sub
End Class
