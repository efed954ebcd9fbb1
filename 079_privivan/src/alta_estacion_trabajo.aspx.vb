Imports System
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Registers a new workstation (TEstacionesTrabajo) of the station: its identifier, a description,
''' the two invoice series and the station number. Its compiled page is
''' ASP.gasolinera_configuracion_estaciontrabajo_alta_estacion_trabajo_aspx. Many pages send the user
''' here when the session's workstation is not registered, so this page does not look the
''' workstation up itself.
''' </summary>
Public Class alta_estacion_trabajo
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    ''' <summary>
    ''' Page_Init runs before Page_Load and only calls the empty designer method.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Page_Load refreshes the identity values, copies the session ID into adaptador and checks
    ''' permission for option 91. It fills the lists only on the first request. Permiso depends on
    ''' the Session("idenvalidar") value set first.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' --------------------------------------------------------------------------
        ' Identificador:
        '   Session("idenvalidar")
        ' --------------------------------------------------------------------------
        Try
            ' If either Identificador call throws, the catch redirects with code 1100 and the
            ' error text.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' --------------------------------------------------------------------------
        ' Identificador de Estacion de Trabajo
        ' --------------------------------------------------------------------------
        Session("adaptador") = Session("IDSession")
        ' If() gives "" when the session value is Nothing, so ToString is never called on Nothing.
        adaptador.Value = If(Session("adaptador"), "").ToString

        ' ----------------------------------------------------------------------
        ' Datos del Usuario
        ' ----------------------------------------------------------------------
        Dim Usuario As New ClassSelvoto
        ' Refusals here return to selvoto_configuracion.aspx rather than the operations menu.
        Select Case Usuario.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Estacion de Trabajo"
                Session("mensaje3") = "Opcion: Configuracion de Estacion"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Usuario.SobreNombre
                ' The user's number is kept in CNumUsuario so that BtnAceptar can write it,
                ' through Val, into the TBitacora row.
                CNumUsuario.Text = Usuario.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' The lists keep their items and selection in view state; they post back on change.
        If Not Page.IsPostBack Then
            CargarListas()
        End If
    End Sub

    ''' <summary>
    ''' Fills the two invoice series lists from TSeriesFact and the station list from TEstaciones.
    ''' </summary>
    Protected Sub CargarListas()
        ' CargarListas uses one DataSet for both tables and one adapter whose command text changes
        ' between the two queries.
        Dim cn As SqlConnection = Nothing
        Dim da As SqlDataAdapter
        Dim ds As New DataSet()
        Dim sSQL As String = ""

        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
        Catch
            ' If the connection cannot be opened, the user goes to the error page with code 0.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' STR pads the number to ten characters by default, so a series described as "A" with
            ' NumFacturaSerie 15 shows as "A" followed by eight spaces and "15".
            sSQL = "Select NumSerie, Descripcion = LTrim(RTrim(Descripcion))+Str(NumFacturaSerie) From TSeriesFact Order by NumSerie"
            da = New SqlDataAdapter(sSQL, cn)
            da.SelectCommand.CommandTimeout = TimeOutCommand
            da.Fill(ds, "TSeriesFact")
            CSerie1.DataTextField = "Descripcion"
            CSerie1.DataValueField = "NumSerie"
            CSerie1.DataSource = ds.Tables("TSeriesFact").DefaultView
            ' Both series lists are bound to the same view, so they offer the same series and each
            ' is chosen separately.
            CSerie1.DataBind()
            CSerie2.DataTextField = "Descripcion"
            CSerie2.DataValueField = "NumSerie"
            CSerie2.DataSource = ds.Tables("TSeriesFact").DefaultView
            CSerie2.DataBind()

            ' Here LTrim removes STR's padding, so station 3 with RazonSocial "GAS" shows as "3
            ' GAS". Stations numbered zero or below are not listed.
            sSQL = "Select NumEs, Descripcion = LTrim(Str(NumEs))+' '+LTrim(RTrim(RazonSocial)) From TEstaciones Where NumEs > 0 Order by NumEs"
            ' Changing CommandText reuses the adapter on the open connection. Filling a new table
            ' name keeps TSeriesFact in the DataSet.
            da.SelectCommand.CommandText = sSQL
            da.Fill(ds, "TEstaciones")
            CNumEs.DataTextField = "Descripcion"
            CNumEs.DataValueField = "NumEs"
            CNumEs.DataSource = ds.Tables("TEstaciones").DefaultView
            CNumEs.DataBind()
        Catch
            ' A failure in either query goes to the error page with code -1 and the SQL that was
            ' running.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        Finally
            cn.Close()
            cn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' IDSession is the same value that Page_Load copies into adaptador and that the other pages
    ''' match against TEstacionesTrabajo.Identificador.
    ''' </summary>
    Protected Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        ' The identifier of the workstation the user is sitting at is the session's IDSession.
        CIdentificador.Text = If(Session("IDSession"), "").ToString
    End Sub

    ''' <summary>
    ''' BtnAceptar runs the duplicate check, the insert, the identity read and the log row in one
    ''' transaction. It commits only after the log row, so any failure rolls back both rows, closes
    ''' the connection and redirects to the error page.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim cn As SqlConnection = Nothing
        Dim cmd As New SqlCommand()
        Dim tr As SqlTransaction = Nothing
        Dim sSQL As String = ""
        Dim NumEstacionTrabajo As Integer
        Dim Cuantos As Integer

        ' VIdentificador and VDescripcion make both fields required; REDescripcion checks the text.
        If Not Page.IsValid Then
            Exit Sub
        End If

        Try
            cn = New SqlConnection(Application("Conexion"))
            cn.Open()
            ' The command carries the transaction because SqlClient refuses to run a command on a
            ' connection that has a pending transaction unless the command is enlisted in it.
            tr = cn.BeginTransaction()
            cmd.Connection = cn
            cmd.Transaction = tr
            cmd.CommandTimeout = TimeOutCommand
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' An identifier names one workstation only: the other pages look the station up by it.
        Try
            ' The identifier is trimmed in this check and again in the insert, so " ABC " and
            ' "ABC" count as the same identifier.
            sSQL = "Select Count(*) From TEstacionesTrabajo Where Identificador = @Identificador"
            cmd.CommandText = sSQL
            cmd.Parameters.AddWithValue("@Identificador", Trim(CIdentificador.Text))
            Cuantos = CInt(cmd.ExecuteScalar())
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=130&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        End Try
        ' A taken identifier rolls back and goes to the error page with code 130. The identifier
        ' is sent as ref and the message as error, both URL-encoded.
        If Cuantos > 0 Then
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=130&ref=" & Server.UrlEncode(Trim(CIdentificador.Text)) & "&error=" & Server.UrlEncode("El Identificador ya esta dado de alta"))
        End If

        Try
            sSQL = "Insert Into TEstacionesTrabajo (Identificador, Descripcion, NumSerie1, NumSerie2, NumEs) " & _
                   "Values (@Identificador, @Descripcion, @NumSerie1, @NumSerie2, @NumEs)"
            cmd.CommandText = sSQL
            ' Clear removes the @Identificador parameter added for the count, so it can be added
            ' again with the insert's parameters.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Identificador", Trim(CIdentificador.Text))
            cmd.Parameters.AddWithValue("@Descripcion", Trim(CDescripcion.Text))
            ' Val turns each selected value into a number. An empty selection gives 0.
            cmd.Parameters.AddWithValue("@NumSerie1", Val(CSerie1.SelectedValue))
            cmd.Parameters.AddWithValue("@NumSerie2", Val(CSerie2.SelectedValue))
            cmd.Parameters.AddWithValue("@NumEs", Val(CNumEs.SelectedValue))
            cmd.ExecuteNonQuery()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=130&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        End Try

        ' The new number, read on the same connection right after the insert, goes to the log.
        Try
            ' The number is read before the TBitacora insert, since a later insert on this
            ' connection could change @@IDENTITY. CInt converts the scalar, and a failure here
            ' uses code 1008.
            sSQL = "Select @@IDENTITY"
            cmd.CommandText = sSQL
            cmd.Parameters.Clear()
            NumEstacionTrabajo = CInt(cmd.ExecuteScalar())
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1008&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        End Try

        Try
            ' The fixed prefix is concatenated in SQL so the description stays a parameter. For
            ' example, "Caja 2" is logged as "ALTA ESTACION DE TRABAJO: Caja 2".
            sSQL = "Insert Into TBitacora (NumUsuario, NumEstacionTrabajo, Descripcion) " & _
                   "Values (@NumUsuario, @NumEstacionTrabajo, 'ALTA ESTACION DE TRABAJO: ' + @Descripcion)"
            cmd.CommandText = sSQL
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NumUsuario", Val(CNumUsuario.Text))
            cmd.Parameters.AddWithValue("@NumEstacionTrabajo", NumEstacionTrabajo)
            cmd.Parameters.AddWithValue("@Descripcion", Trim(CDescripcion.Text))
            cmd.ExecuteNonQuery()
            ' Commit comes only after the log row, so the workstation and its log entry are saved
            ' together or not at all.
            tr.Commit()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=130&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        End Try
        cn.Close()
        cn = Nothing

        ' After saving, the user goes to the workstation list, with the current idenvalidar passed
        ' in the query string.
        Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/listar_estaciones_trabajo.aspx?idenvalidar=" & idenvalidar.Value)
    End Sub

    ''' <summary>
    ''' Cancelar leaves without saving and returns to the configuration menu.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub

End Class
