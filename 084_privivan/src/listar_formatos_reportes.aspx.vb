' Lists the saved report formats in a paged grid and lets the user open, delete, create or
' synchronize them. Page_Load refreshes the session identifiers, checks access, loads the
' workstation's station data and stores two permission results in labels. DoDataBind reads those
' labels to filter the formats, so it must run after Page_Load has set them. The grid's page, edit
' and delete events all end by rebinding or redirecting, and deletions are recorded in TBitacora
' under the user number shown on the page.
Imports Utilerias
Imports System.Data.SqlClient
Partial Public Class listar_formatos_reportes
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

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

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The identifier is renewed on every request, including postbacks, and copied to the
            ' hidden field so the next post can send it back.
            Me.Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Me.Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Me.Session("idenvalidar")

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The session ID is kept under a second key and in a hidden field; the workstation
            ' query below looks up TEstacionesTrabajo by this value.
            Me.Session("adaptador") = Me.Session("IDSession")
            adaptador.Value = Me.Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim CtI As SqlConnection
        Dim CmI As New SqlCommand
        Dim DrI As SqlDataReader = Nothing
        Dim SComando As String = ""

        Dim Conexion As String = Application("Conexion")
        Try
            CtI = New SqlConnection(Conexion)
            CtI.Open()
            CmI.Connection = CtI
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Permisos As New ClassSelvoto
        ' Permission codes return 0 on a lookup error, -1 when denied, 1 when allowed and 2 when
        ' the user is suspended; Response.Redirect ends the request, so code after a redirecting
        ' case does not run.
        Select Case Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 63)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Formatos Archivos Texto"
                Session("mensaje3") = "Opcion: Reportes Texto"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                ' Only the allowed case fills the user labels; CNumUsuario is later written to the
                ' deletion log.
                LUsuario.Text = Permisos.SobreNombre
                CNumUsuario.Text = Permisos.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        Try
            SComando = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
            CmI.CommandTimeout = Variables.TimeOutCommand
            CmI.CommandText = SComando
            CmI.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
            DrI = CmI.ExecuteReader
            ' The result of Read is not checked, so when no workstation matches, the field access
            ' throws and the Catch sends the user to the workstation registration page.
            DrI.Read()
            CNumEs.Text = DrI("NumEs")
            LRazonSocialES.Text = DrI("RazonSocial")
            DrI.Close()
        Catch
            Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
        Finally
            ' This connection is closed here and not reused; the grid binding and the deletion
            ' each open their own.
            CtI.Close()
            CtI = Nothing
        End Try

        ' These two results become the option types the list may show: 2 when allowed, 0 when
        ' denied.
        Select Case Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 118)
            Case 0 'Error al consultar permisos
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1  'Denegado
                RepCompletos.Text = "0"
            Case 1  'Permitido
                RepCompletos.Text = "2"
        End Select

        Select Case Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 116)
            Case 0 'Error al consultar permisos
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1  'Denegado
                RepSimplificados.Text = "0"
            Case 1  'Permitido
                RepSimplificados.Text = "1"
        End Select

        ' The grid is bound only on the first request; on postbacks it keeps its view state until
        ' an event handler rebinds it.
        If (page.IsPostBack) = False Then
            DoDataBind()
        End If

    End Sub


    ''' <summary>
    ''' Loads the formats through a data adapter, translates the RepGas flag into a readable label
    ''' and binds the result to the grid.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim Conexion As SqlConnection
        Dim Comando As New SqlCommand
        Dim AdaptadorDatos As SqlDataAdapter
        Dim DS As DataSet
        Dim DR As SqlDataReader = Nothing

        Dim UsarConexion As String = Application("Conexion")
        Dim StrComando As String = ""

        Try
            Conexion = New SqlConnection(UsarConexion)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' TipoOpcion 0 is always listed. For example, when simplified reports are allowed and
            ' full reports are denied, the list becomes (0,1,0), so types 0 and 1 appear and type
            ' 2 is hidden. RepGas shows 1 as Gasolinera, 0 as Empresa and any other value as SIN
            ' CONF.
            StrComando = "Select NumFormatoReporte, Descripcion, TipoReporte, " & _
                        " RepGas = Case When RepGas = 1 Then 'Gasolinera' " & vbTab & "Else Case When RepGas = 0 Then 'Empresa' Else 'SIN CONF' End End " & _
                         "From TFormatosReportes " & _
                         "Where NumFormatoReporte > 0 and TipoOpcion in (0,@RepSimplificados,@RepCompletos) " & _
                         " Order by TipoReporte, Descripcion"
            AdaptadorDatos = New SqlDataAdapter(StrComando, Conexion)
            AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@RepSimplificados", RepSimplificados.Text)
            AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@RepCompletos", RepCompletos.Text)
            DS = New DataSet
            ' The table name only has to match the lookup on the next line.
            AdaptadorDatos.Fill(DS, "TSeriesFact")
            DatosFormatos.DataSource = DS.Tables("TSeriesFact").DefaultView
            DatosFormatos.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, StrComando))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

    End Sub


    Private Sub DatosFormatos_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosFormatos.PageIndexChanged
        ' The new page index takes effect only after the grid is rebound.
        Me.DatosFormatos.CurrentPageIndex = e.NewPageIndex
        Me.DoDataBind()
    End Sub

    Private Sub DatosFormatos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFormatos.EditCommand
        ' Cell 0 holds the format number and cell 1 its description; a row numbered 0 is not
        ' opened.
        If e.Item.Cells(0).Text <> 0 Then
            CFormato.Text = e.Item.Cells(1).Text
            Response.Redirect("/privivan/reportes/reportespersonalizados/nuevo_reporte_personalizado.aspx?NumFormatoReporte=" & e.Item.Cells(0).Text)
        End If
    End Sub

    Private Sub DatosFormatos_DeleteCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFormatos.DeleteCommand
        ' DataGrid cell text is HTML-encoded, so it is decoded before being stored for the log
        ' entry.
        CFormato.Text = HttpUtility.HtmlDecode(e.Item.Cells(1).Text)
        EliminarFormatoReporte(e.Item.Cells(0).Text)
    End Sub

    ''' <summary>
    ''' Removes a format and its columns, logs the removal and refreshes the grid.
    ''' </summary>
    Protected Sub EliminarFormatoReporte(ByVal key As Integer)

        Dim CtI As SqlConnection
        Dim CmI As New SqlCommand
        Dim Conexion As String = Application("Conexion")
        Dim SComando As String = ""

        Try
            CtI = New SqlConnection(Conexion)
            CtI.Open()
            CmI.Connection = CtI
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The column rows are deleted before the format row that owns them.
            SComando = "Delete TFormatosReportesColumnas Where NumFormatoReporte = " & key.ToString & _
                       "Delete TFormatosReportes Where NumFormatoReporte = " & key.ToString

            CmI.CommandTimeout = Variables.TimeOutCommand
            CmI.CommandText = SComando
            CmI.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=116&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SComando))
        End Try

        Try
            ' The same command object is reused; the delete above added no parameters, so only
            ' these two are sent.
            SComando = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario,'Eliminacion de Formato Personalizado: ' + @Formato)"
            CmI.CommandTimeout = Variables.TimeOutCommand
            CmI.CommandText = SComando
            ' The user number and description come from labels filled by Page_Load and by the
            ' delete handler, so both must be set before this runs.
            CmI.Parameters.AddWithValue("@NumUsuario", Me.CNumUsuario.Text)
            CmI.Parameters.AddWithValue("@Formato", Me.CFormato.Text)
            CmI.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Eliminacion de Serie: " & Me.CFormato.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SComando))
        Finally
            CtI.Close()
            CtI = Nothing
        End Try

        ' Leaves edit mode and rebinds so the deleted row disappears from the grid.
        DatosFormatos.EditItemIndex = -1
        DoDataBind()
    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Response.Redirect("/privivan/reportes/reportespersonalizados/nuevo_reporte_personalizado.aspx")
    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub


    Private Sub BtnSincornizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSincornizar.Click
        ' The synchronization page receives the database name held in the session.
        Response.Redirect("/privivan/reportes/reportespersonalizados/sincronziar_reportes_bd.aspx?BD=" & Session("BD"))
    End Sub
End Class
