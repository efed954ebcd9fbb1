' Lists the Selvoto centres in a paged grid and lets the user pick one to delete, view or edit,
' depending on the opcion value in the request. Page_Load first refreshes the session identifiers
' and asks ClassSelvoto.Permiso whether the user may use that option, sending denied or suspended
' users back to the configuration page. The listing query is kept in Session("Sql"), so the first
' load, paging, the description search and the refresh after a deletion all bind the grid through
' DoDataBind with the same stored text. A row command either deletes the centre and writes a log
' row in one transaction, or redirects to the consult or modify page with the centre number. The
' hidden Avance field carries a flag across requests that decides whether the search box gets
' focus.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web.UI
Public Class listar_centros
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
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Runs on every request, postbacks included; any failure while obtaining these two
            ' values is reported to the error page with code 1100.
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables!REMOTE_ADDR)
            ' The new identifier is computed from the one already in the session and the
            ' idenvalidar2 request value, then stored back in the session and written into the
            ' idenvalidar control on the page.
            Session("idenvalidar") = ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            Me.idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim Selvoto As ClassSelvoto = New ClassSelvoto
        Dim Sql As String
        ' Permiso returns a status code: 0 for a failure, -1 for missing privileges, 1 to continue
        ' and 2 for a suspended user; any other value matches no case and the page keeps loading.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), CInt(Request("opcion")))
            Case 0 'Error
                ' Response.Redirect ends the response here, so no later code in Page_Load runs for
                ' this case, and the same holds for the other redirects below.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                ' Each denied option leaves its own second and third message in the session for
                ' the configuration page to show; an unknown option redirects without setting
                ' mensaje2 or mensaje3.
                Select Case Request("opcion")
                    Case OpcionesSelvoto.DC_Baja
                        Session("mensaje2") = "Privilegio Denegado: Baja Centro Selvoto"
                        Session("mensaje3") = "Opcion: Eliminar Centro"
                        Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
                    Case OpcionesSelvoto.DC_Consulta
                        Session("mensaje2") = "Privilegio Denegado: Consulta Centro Selvoto"
                        Session("mensaje3") = "Opcion: Consultar Centro"
                        Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
                    Case OpcionesSelvoto.DC_Cambio
                        Session("mensaje2") = "Privilegio Denegado: Modificar Centro Selvoto"
                        Session("mensaje3") = "Opcion: Editar Centro"
                        Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
                    Case Else
                        Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
                End Select
            Case 1 'Continua
                Me.LUsuario.Text = Selvoto.SobreNombre
                ' CNumUsuario later supplies the user number for the log row written in
                ' BajaCentro.
                Me.CNumUsuario.Text = Selvoto.NumUsuario
                ' Only the delete option sets hdnAccion to BAJA, and an option other than these
                ' three leaves the title unchanged.
                Select Case Request("opcion")
                    Case OpcionesSelvoto.DC_Baja
                        Me.Titulo.Text = "Selección de Centros para Baja"
                        Me.hdnAccion.Value = "BAJA"
                    Case OpcionesSelvoto.DC_Consulta
                        Me.Titulo.Text = "Selección de Centros para Consulta"
                    Case OpcionesSelvoto.DC_Cambio
                        Me.Titulo.Text = "Selección de Centros para Modificacion"
                End Select
            Case 2 'Verificar
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        ' The query is built and bound only on the first load; on postbacks, rebinding is left to
        ' the paging, search and delete handlers.
        If Not Page.IsPostBack Then
            Sql = ""
            ' Company fields come from correlated subqueries on TEmpresas by NumEmpresa, missing
            ' charge and credit dates fall back to a fixed default date, and TieneIdentificadores
            ' counts TIdentificadores rows for the centre with TLocalizacionID 8. Rows with
            ' NumCentro of zero or less or the description BORRADO. are left out, and rows sort by
            ' Prioridad, then Descripcion.
            Sql = "Select 	NumCentro, Descripcion, Puerto, IP, " & _
                "EstadoOper=(Select EstadoOper From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa), " & _
                "Saldo=(Select Saldo From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa), " & _
                "FechaUltCargo=isnull((Select FechaUltCargo From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa),'01-01-2003'), " & _
                "FechaUltAbono=isnull((Select FechaUltAbono From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa),'01-01-2003'), " & _
                "TieneIdentificadores=(Select Count(*) From TIdentificadores Where NumProp = TCentrosSelvoto.NumCentro and TLocalizacionID = 8), " & _
                "RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa) " & _
                "From TCentrosSelvoto " & _
                "Where NumCentro > 0 and Descripcion <> 'BORRADO.' " & _
                "Order by Prioridad, Descripcion"
            ' Stored so that paging and the refresh after a deletion rerun this exact query, or
            ' the search query once BuscarCentros has replaced it.
            Session("Sql") = Sql
            DoDataBind(Sql)
            'Overridea la validacion del control. Permite la posibilidad de presionar enter para activar el botón buscar
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');")
        End If
        ' BajaCentro sets Avance to 1 and a click on a delete cell resets it to 0 on the client,
        ' so the search box gets focus on postbacks after a deletion until the next delete click.
        If Me.Avance.Value = "1" Then
            SetFocusControl("CBusqueda", Me.Page)
        End If
    End Sub
    ''' <summary>
    ''' Fills a DataSet from the given query, binds it to DatosCentro and then styles each row of
    ''' the current page; every binding on this page goes through here. A failure to open the
    ''' connection or in the fill and styling steps goes to the error page.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)
        Dim ConexionOK As SqlConnection = Nothing
        Dim SqlAdaptador As SqlDataAdapter = Nothing
        Dim DsDatos As DataSet
        Dim BaseDatosOK As String
        BaseDatosOK = Application("Conexion")
        Try
            ConexionOK = New SqlConnection(BaseDatosOK)
            ConexionOK.Open()
        Catch
            ' The redirect ends the response, so the second Try, which needs an open connection,
            ' is not reached after a failed open.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            'Ejecutar el SQLDataAdapter.
            SqlAdaptador = New SqlDataAdapter(Sql, ConexionOK)
            DsDatos = New DataSet
            SqlAdaptador.Fill(DsDatos, "TCentrosSelvoto")
            'Toma el DatagridServer, por que es Server (runat="server"), le carga el el control DataGrid Crea el control(TCentrosSelvoto) con los datos de Sql y los despliega en el Grid
            DatosCentro.DataSource = DsDatos.Tables("TCentrosSelvoto").DefaultView
            DatosCentro.DataBind()
            Dim Inc As Integer
            Dim Mes As DateTime
            ' Mes is now minus one calendar month, the cutoff for recent activity in the check
            ' below.
            Mes = DateAdd(DateInterval.Month, -1, Now())
            ' Items holds only the rows of the current grid page, so this styling is redone on
            ' every bind.
            For Inc = 0 To DatosCentro.Items.Count - 1
                ' Cell 1 is compared as text: 0 gives a red row with white text, 2 gives a white
                ' row with red text, and any other value keeps the default style.
                If DatosCentro.Items(Inc).Cells(1).Text = "0" Then
                    DatosCentro.Items(Inc).BackColor = Drawing.Color.Red
                    DatosCentro.Items(Inc).ForeColor = Drawing.Color.White
                ElseIf DatosCentro.Items(Inc).Cells(1).Text = "2" Then
                    DatosCentro.Items(Inc).BackColor = Drawing.Color.White
                    DatosCentro.Items(Inc).ForeColor = Drawing.Color.Red
                End If
                ' Under the delete option, cell 6 is disabled when cell 7 is not 0 or when cell 8
                ' or 9 is later than Mes. With Option Strict Off the cell text is converted to a
                ' date for the comparison, and And/Or evaluate every operand, so text that cannot
                ' be read as a date throws and the Catch sends the request to the error page.
                ' Example: a row whose cell 8 holds yesterday's date has cell 6 disabled.
                If Request("opcion") = OpcionesSelvoto.DC_Baja And (DatosCentro.Items(Inc).Cells(7).Text <> "0" Or DatosCentro.Items(Inc).Cells(8).Text > Mes Or DatosCentro.Items(Inc).Cells(9).Text > Mes) Then
                    DatosCentro.Items(Inc).Cells(6).Enabled = False
                End If
                If Request("opcion") = OpcionesSelvoto.DC_Baja Then
                    ' Clicking cell 6 sets the hidden Avance field to 0 on the client before
                    ' posting, so the focus step in Page_Load is skipped on that request.
                    DatosCentro.Items(Inc).Cells(6).Attributes("onclick") = "document.forma.Avance.value=0"
                End If
            Next
        Catch
            ' Reached on a failed fill, bind or styling step; the query text is passed along with
            ' the error description.
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ' Close runs whether or not binding succeeded.
            ConexionOK.Close()
            ConexionOK = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds from the stored query instead of rebuilding it, so an active search filter persists
    ''' across pages.
    ''' </summary>
    Private Sub DatosCentro_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosCentro.PageIndexChanged
        DatosCentro.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        BuscarCentros()
    End Sub
    Protected Sub BuscarCentros()
        Dim Sql As String
        Sql = ""
        Sql = "Select 	NumCentro, Descripcion, Puerto, IP, " & _
                        "EstadoOper=(Select EstadoOper From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa), " & _
                        "Saldo=(Select Saldo From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa), " & _
                        "FechaUltCargo=isnull((Select FechaUltCargo From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa),'01-01-2003'), " & _
                        "FechaUltAbono=isnull((Select FechaUltAbono From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa),'01-01-2003'), " & _
                        "TieneIdentificadores=(Select Count(*) From TIdentificadores Where NumProp = TCentrosSelvoto.NumCentro and TLocalizacionID = 8), " & _
                        "RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa) " & _
                "From TCentrosSelvoto " & _
                "Where NumCentro > 0 and Descripcion <> 'BORRADO.' and Descripcion like '%" & Replace(CBusqueda.Text, "'", "''") & "%' " & _
                "Order By Descripcion"
        Session("Sql") = Sql
        ' The page index returns to 0 because the filtered result may have fewer pages than the
        ' current index.
        DatosCentro.CurrentPageIndex = 0
        DoDataBind(Sql)
    End Sub

    Private Sub DatosCentro_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosCentro.ItemCommand
        ' Cell 0 holds the centre number and is compared as text with 0, so any text that sorts
        ' after 0, such as 12, passes.
        If e.Item.Cells(0).Text > "0" Then
            Select Case Request("opcion")
                Case OpcionesSelvoto.DC_Baja
                    ' The description and number are copied into page controls because BajaCentro
                    ' reads them from there and takes no parameters.
                    Me.CDescripcion.Text = e.Item.Cells(2).Text
                    Me.CNumCentro.Text = e.Item.Cells(0).Text
                    BajaCentro()
                Case OpcionesSelvoto.DC_Consulta
                    Response.Redirect("/privivan/gasolinera/administracion/centrosradec/consulta_centro.aspx?NumCentro=" & e.Item.Cells(0).Text)
                Case OpcionesSelvoto.DC_Cambio
                    Response.Redirect("/privivan/gasolinera/administracion/centrosradec/modifica_centro.aspx?NumCentro=" & e.Item.Cells(0).Text)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Deletes the centre held in CNumCentro and writes a TBitacora log row in one transaction, so
    ''' the deletion is kept only if both statements and the commit succeed. Each failing step rolls
    ''' back and redirects to the error page with its own code: 200 for the delete, 118 for the log
    ''' row and 220 for the commit.
    ''' </summary>
    Protected Sub BajaCentro()
        Dim ConexionOK As SqlConnection = Nothing
        Dim Comando As SqlCommand = New SqlCommand
        Dim BaseDatosOK As String
        Dim TContBase As SqlDataReader
        Dim Sql As String
        Dim TransBase As SqlTransaction = Nothing

        BaseDatosOK = Application("Conexion")
        TContBase = Nothing
        Sql = ""
        Try
            ConexionOK = New SqlConnection(BaseDatosOK)
            ConexionOK.Open()
            TransBase = ConexionOK.BeginTransaction("BajaCentro")
            Comando.Connection = ConexionOK
            Comando.Transaction = TransBase
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Sql = "Delete From TCentrosSelvoto Where NumCentro = @NumCentro"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Sql
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumCentro", Me.CNumCentro.Text)
            Comando.ExecuteNonQuery()
        Catch
            TransBase.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=200&ref=" + Me.CNumCentro.Text)
        End Try

        Try
            Sql = "Insert Into TBitacora (NumUsuario, NumCentro, Descripcion) " & _
                  "Values (@NumUsuario, @NumCentro, @Descripcion)"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Sql
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", Me.CNumUsuario.Text)
            Comando.Parameters.AddWithValue("@NumCentro", Me.CNumCentro.Text)
            ' The log text is a 16-character prefix plus at most 44 characters of the description,
            ' 60 characters at most; a 50-character description keeps only its first 44.
            Comando.Parameters.AddWithValue("@Descripcion", "Baja de Centro: " & Left(Me.CDescripcion.Text, 44))
            Comando.ExecuteNonQuery()
        Catch
            TransBase.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=118&ref=Baja de Centro Selvoto: " + Me.CDescripcion.Text + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            TransBase.Commit()
        Catch
            TransBase.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=220&ref=" + Me.CNumCentro.Text + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            ConexionOK.Close()
            ConexionOK = Nothing
        End Try

        ' Rebinding from the stored query shows the list without the deleted centre and keeps any
        ' active search filter.
        DoDataBind(Session("Sql"))
        Me.Avance.Value = "1"
    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Response.Redirect("/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx")
    End Sub

End Class
