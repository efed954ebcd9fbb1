' Lists the workstations of the service station linked to the current session, filtered by text
' typed into CIdentificador. Page_Load first stores the validation identifier and the workstation
' identifier in session and in page controls, then checks permission 91, and binds the grid only
' on the first request. DoDataBind finds the station from the session identifier, then fills the
' grid with that station's workstations. Paging and search handlers change the page index and
' rebind. Edit and add buttons redirect with the identifiers in the query string.
Imports System
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail
Imports System.Data
Imports System.Data.SqlClient

Public Class listar_estaciones_trabajo
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' --------------------------------------------------------------------------
        ' Identificador:
        '   Session("idenvalidar")
        ' --------------------------------------------------------------------------
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The new identifier comes from the current session value and the request's
            ' idenvalidar2. It is stored back in session and copied to the idenvalidar control so
            ' later redirects can carry it. Any exception goes to the error page with code 1100.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' --------------------------------------------------------------------------
        ' Identificador de Estacion de Trabajo
        ' --------------------------------------------------------------------------
        Try
            ' The workstation identifier is the session's IDSession value, kept in session and in
            ' the adaptador control.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' ----------------------------------------------------------------------
        ' Datos del Usuario
        ' ----------------------------------------------------------------------
        Dim Usuario As New ClassSelvoto
        ' The permission code for option 91 picks the outcome. 0 shows the database error page
        ' with the database and server names. -1 and 2 leave three messages in session for the
        ' configuration page. 1 shows the user's nickname. Any other value takes no branch, and
        ' the page goes on loading.
        Select Case Usuario.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Datos de Estacion de Servicio"
                Session("mensaje3") = "Opcion: Configuracion de Estacion"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Usuario.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' Postbacks do not rebind here; paging and search handlers call DoDataBind themselves
        ' after changing the page index.
        If (Not Page.IsPostBack) Then
            DoDataBind()
        End If
    End Sub

    Protected Sub DoDataBind()
        Dim da As SqlDataAdapter = Nothing
        Dim cmd As New SqlCommand()
        Dim cn As SqlConnection = Nothing
        Dim ds As DataSet
        Dim NumEs As Integer
        Dim drEstacion As SqlDataReader = Nothing

        Dim ConnectionString As String = Application("Conexion")
        Dim sSQL As String = ""

        Try
            cn = New SqlConnection(ConnectionString)
            cn.Open()
            cmd.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' --------------------------------------------------------------------------
        ' Identificador de la Estacion de Servicio
        ' --------------------------------------------------------------------------
        Try
            ' If no workstation has this identifier, Read returns False and reading NumEs throws.
            ' The Catch then sends the user to the page for adding a workstation.
            sSQL = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Adaptador )"
            cmd.Parameters.AddWithValue("@Adaptador", Session("adaptador").ToString)
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = sSQL
            drEstacion = cmd.ExecuteReader()
            drEstacion.Read()
            NumEs = drEstacion.Item("NumEs")
            LRazonSocialES.Text = Trim(drEstacion.Item("RazonSocial"))
            drEstacion.Close()
        Catch
            If drEstacion IsNot Nothing Then drEstacion.Close()
            ' The connection is closed here because the redirect leaves the method before the
            ' later Finally block can run.
            cn.Close()
            Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
        End Try

        Try
            ' NumEs is an integer read from the database; the filter text goes in as a parameter.
            ' NumEstacionTrabajo > 0 leaves out rows numbered zero or below. An empty filter gives
            ' '%%', which matches every non-null Identificador or Descripcion. A filter "CAJA"
            ' matches "CAJA 2". Each series column joins the series description with its invoice
            ' number, which Str turns into right-aligned text.
            sSQL = "Select " & vbTab & _
                    "NumEstacionTrabajo, " & _
                    "Descripcion, " & _
                    "NumEs, " & _
                    "DescripcionSerie1=(Select Descripcion+Str(NumFacturaSerie) From TSeriesFact Where NumSerie = TEstacionesTrabajo.NumSerie1), " & _
                    "DescripcionSerie2=(Select Descripcion+Str(NumFacturaSerie) From TSeriesFact Where NumSerie = TEstacionesTrabajo.NumSerie2) " & _
                    "From TEstacionesTrabajo Where NumEs = " & NumEs.ToString & " and NumEstacionTrabajo > 0 and (Identificador like '%' + @Filtro + '%' or Descripcion like '%' + @Filtro + '%') Order by Descripcion"
            da = New SqlDataAdapter(sSQL, cn)
            da.SelectCommand.Parameters.AddWithValue("@Filtro", CIdentificador.Text)
            ds = New DataSet()
            da.Fill(ds, "TEstacionesTrabajo")

            DatosEstacionesTrabajo.DataSource = ds.Tables("TEstacionesTrabajo").DefaultView
            DatosEstacionesTrabajo.DataBind()
        Catch
            ' Unlike the other error redirects, this one passes back=-2 and gives the SQL text to
            ' Codificar.QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sSQL))
        Finally
            ' Finally closes the connection both after a bind and after a failed query.
            cn.Close()
            cn = Nothing
        End Try
    End Sub

    Private Sub DatosEstacionesTrabajo_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEstacionesTrabajo.PageIndexChanged
        ' Setting the index alone does not redraw the grid, because Page_Load binds only on the
        ' first request.
        DatosEstacionesTrabajo.CurrentPageIndex = e.NewPageIndex
        DoDataBind()
    End Sub

    Private Sub DatosEstacionesTrabajo_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEstacionesTrabajo.EditCommand
        ' Both sides are strings, so the comparison is textual: "5" and "12" pass, while "0" and
        ' an empty cell do not.
        If e.Item.Cells(0).Text > "0" Then
            ' Passing the workstation and validation identifiers in the query string lets the edit
            ' page act on the same workstation and session.
            Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/estacion_trabajo.aspx?adaptador=" & adaptador.Value & "&NumEstacionTrabajo=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value)
        End If
    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx?idenvalidar=" & idenvalidar.Value)
    End Sub

    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub

    Protected Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            ' The session's own identifier becomes the filter, so the search looks for this
            ' workstation.
            CIdentificador.Text = Session("IDSession")
            Buscar()
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
    End Sub

    Protected Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        Buscar()
    End Sub

    Protected Sub Buscar()
        ' Each new search starts on the first page, so a page index from the previous result
        ' cannot point past the end of a shorter one.
        DatosEstacionesTrabajo.CurrentPageIndex = 0
        DoDataBind()
    End Sub

End Class
