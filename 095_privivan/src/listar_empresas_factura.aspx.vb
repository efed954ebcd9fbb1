' Lists companies to invoice for one of nine invoicing options chosen by the "opcion" query value,
' after checking that the user may use that option, and sends the chosen company to the matching
' invoicing page. Page_Load shows any pending electronic-invoice popups, refreshes the session
' identifier, checks the permission and sets up the title and controls. On the first load only, it
' binds the grid through DoDataBind and checks the electronic series with
' VerificarSerieElectronica. BtnBuscar_Click and DoDataBind share the search text through
' Session("CBusqueda"). The grid's Edit and Delete commands, and BtnAlta, hand control on to other
' pages by redirect.
Imports System.Data.SqlClient

Public Class listar_empresas_factura
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere la siguiente declaración del marcador de posición.
    'No se debe eliminar o mover.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included. Identifier refresh and permission check come
    ''' before any binding, so a user who is denied or suspended is redirected before the grid is
    ''' filled.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EscribirENBitacora("Funcion Page_Load...")
        ' A Label keeps its Text in view state, so clearing it here stops the popup script from
        ' the first load from running again on each postback.
        lblEjecutar.Text = "" 'frame escondido para ejecución de código
        If Page.IsPostBack = False Then
            If Request.Item("NombreArchivoFacturaElectronica") <> "" Then
                ' The literal text "%0d" is replaced with a space before the value is tested or
                ' shown as a message.
                Dim ArchivoFacturaElectronica As String = Request.Item("NombreArchivoFacturaElectronica").Trim.Replace("%0d", " ")
                ' A value that starts with "MENSAJE" is shown as message text in a popup instead
                ' of being opened as a file.
                If Left(ArchivoFacturaElectronica, 7) = "MENSAJE" Then
                    lblEjecutar.Text = "<script>window.open('/privivan/comunes/mensajes.asp?mensaje1=Mensaje Facturacion Electronica&" & "Mensaje2=" & System.Web.HttpUtility.JavaScriptStringEncode(ArchivoFacturaElectronica) & "','Mensaje','scrollbars=yes,resizable=no,width=350,height=290,left=150,top=150;');</script>"
                Else
                    lblEjecutar.Text = "<script>window.open('/FE-PDF/" + System.Web.HttpUtility.JavaScriptStringEncode(Request.Item("CarpetaEnFE_PDF").Trim) + "/" + System.Web.HttpUtility.JavaScriptStringEncode(Request.Item("NombreArchivoFacturaElectronica").Trim) + "','FacturaElectronica','" + Session("VentanaFE") + "');</script>"
                    ' When EC is present, a second message popup is added after the file popup, so
                    ' both scripts run.
                    If Request.Item("EC") <> "" Then
                        lblEjecutar.Text = lblEjecutar.Text & "<script>window.open('/privivan/comunes/mensajes.asp?mensaje1=Mensaje Facturacion Electronica&" & "Mensaje2=" & System.Web.HttpUtility.JavaScriptStringEncode(Request.Item("EC").Trim) & "','Mensaje','scrollbars=yes,resizable=no,width=350,height=290,left=150,top=150;');</script>"
                    End If
                End If
            Else
                lblEjecutar.Text = ""
            End If
        End If
        Try
            EscribirENBitacora("Obteniendo Boton...")
            ' Both session values are rebuilt on each load. A failure in either call goes to the
            ' error page with code 1100.
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request.Item("idenvalidar2"), 1)  ' "Conexion En Aplication"
            ' The hidden field carries the identifier into the browser; BtnAlta_Click and
            ' DatosEmpresa_DeleteCommand read it back from there to pass it on.
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim SelvotoAux As ClassSelvoto = New ClassSelvoto
        Dim CEmpresas As String = ""
        Dim OpcionPermiso As Integer
        ' Maps opcion to the permission code checked by Permiso. Options 2 and 7 share a code, as
        ' do 3 and 6. An opcion outside 1 to 9 leaves OpcionPermiso at 0.
        Select Case Request.Item("opcion")
            Case 1
                OpcionPermiso = 73
            Case 2, 7
                OpcionPermiso = 75
            Case 3, 6
                OpcionPermiso = 77
            Case 4
                OpcionPermiso = 79
            Case 5
                OpcionPermiso = 99
            Case 8
                OpcionPermiso = 150
            Case 9
                OpcionPermiso = 133
        End Select
        EscribirENBitacora("Comienza Validacion del Usuario...")
        ' Permiso returns 0 for an error, -1 for no privilege, 1 for allowed and 2 for suspended.
        ' For any other value none of the branches run and the load goes on without setting a
        ' title.
        Select Case SelvotoAux.Permiso(Application("Conexion"), Session("idenvalidar"), OpcionPermiso)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje4") = ""
                ' Each denied option saves its own texts in Session and redirects to
                ' selvoto_operacion with mensaje=1. An opcion outside 1 to 9 sets only mensaje1
                ' and mensaje4 and does not redirect.
                Select Case Request.Item("opcion")
                    Case 1
                        Session("mensaje2") = "Privilegio Denegado: Factura Contado"
                        Session("mensaje3") = "Opcion: Facturacion Contado"
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                    Case 2
                        Session("mensaje2") = "Privilegio Denegado: Factura Deposito"
                        Session("mensaje3") = "Opcion: Facturacion Debito"
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                    Case 3
                        Session("mensaje2") = "Privilegio Denegado: Factura Credito"
                        Session("mensaje3") = "Opcion: Facturacion Credito"
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                    Case 4
                        Session("mensaje2") = "Privilegio Denegado: Factura Rapida"
                        Session("mensaje3") = "Opcion: Facturacion Rapida"
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                    Case 5
                        Session("mensaje2") = "Privilegio Denegado: Factura Tickets"
                        Session("mensaje3") = "Opcion: Facturacion Rapida " + Session("idenvalidar")
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                    Case 6
                        Session("mensaje2") = "Privilegio Denegado: Factura Credito Tickets"
                        Session("mensaje3") = "Opcion: Facturacion Credito"
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                    Case 7
                        Session("mensaje2") = "Privilegio Denegado: Factura Debito"
                        Session("mensaje3") = "Opcion: Facturacion Debito"
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                    Case 8
                        Session("mensaje2") = "Privilegio Denegado: Factura PV"
                        Session("mensaje3") = "Opcion: Facturacion Rapida"
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                    Case 9
                        Session("mensaje2") = "Privilegio Denegado: Factura Vales "
                        Session("mensaje3") = "Opcion: Facturar Vales"
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                End Select
            ' Allowed: the options that can include sporadic companies (4, 5, 8, 9) show BtnAlta
            ' and the Esporadicos check box. The others (1, 2, 3, 6, 7) hide both.
            Case 1
                LUsuario.Text = SelvotoAux.SobreNombre
                Select Case Request.Item("opcion")
                    Case 1
                        Titulo.Text = "Selección de Empresas para Facturacion Contado"
                        CEmpresas = "0,1,2"
                        BtnAlta.Visible = False
                        Esporadicos.Visible = False
                    Case 2
                        Titulo.Text = "Selección de Empresas para Facturacion Deposito"
                        CEmpresas = "1"
                        BtnAlta.Visible = False
                        Esporadicos.Visible = False
                    Case 3
                        Titulo.Text = "Selección de Empresas para Facturacion Credito"
                        CEmpresas = "2"
                        BtnAlta.Visible = False
                        Esporadicos.Visible = False
                    Case 4
                        Titulo.Text = "Selección de Empresas para Facturacion Rapida"
                        CEmpresas = "0,1,2,3"
                        BtnAlta.Visible = True
                        Esporadicos.Visible = True
                        ' The box is checked only on the first load, so the user's own choice
                        ' survives later postbacks.
                        If Page.IsPostBack = False Then
                            Esporadicos.Checked = True
                        End If
                    Case 5
                        Titulo.Text = "Selección de Empresas para Facturacion Tickets"
                        CEmpresas = "0,1,2,3"
                        BtnAlta.Visible = True
                        Esporadicos.Visible = True
                        If Page.IsPostBack = False Then
                            Esporadicos.Checked = True
                        End If
                    Case 6
                        Titulo.Text = "Selección de Empresas para Facturacion Credito Tickets"
                        CEmpresas = "2"
                        BtnAlta.Visible = False
                        Esporadicos.Visible = False

                    Case 7
                        Titulo.Text = "Selección de Empresas para Facturacion Debito PrePagada"
                        CEmpresas = "1"
                        BtnAlta.Visible = False
                        Esporadicos.Visible = False
                    Case 8
                        Titulo.Text = "Selección de Empresas para Facturacion PV"
                        CEmpresas = "0,1,2,3"
                        BtnAlta.Visible = True
                        Esporadicos.Visible = True
                        If Page.IsPostBack = False Then
                            Esporadicos.Checked = True
                        End If
                    Case 9
                        Titulo.Text = "Selección de Empresas para Facturacion de Vales"
                        CEmpresas = "0,1,2,3"
                        BtnAlta.Visible = True
                        Esporadicos.Visible = True
                        If Page.IsPostBack = False Then
                            Esporadicos.Checked = True
                        End If
                End Select
            ' A suspended user is sent to the message page with texts that tell them to contact
            ' the administrator.
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        EscribirENBitacora("Termina Validacion del Usuario...")

        ' DoDataBind reads Session("CBusqueda") directly, so the box is filled from that session
        ' value only to show the user the saved search.
        If Not Page.IsPostBack Then
            If Session("CBusqueda") <> "" Then
                CBusqueda.Text = Session("CBusqueda")
            End If
            EscribirENBitacora("Comenzamos a llenar el DataGrid...")
            DoDataBind()
            EscribirENBitacora("Terminando de llenar el DataGrid...")
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');")

            ' The movement number is kept in CNumMov so that DatosEmpresa_EditCommand can pass it
            ' on for option 5 after postbacks.
            CNumMov.Text = Request.Item("NumMov")
            VerificarSerieElectronica()
        End If
        EscribirENBitacora("Pagina Cargada...")
    End Sub


    ''' <summary>
    ''' Compares the next electronic folio of the current series with the series' own invoice
    ''' counter and shows a warning when they differ. A connection failure goes to the error page.
    ''' Query errors leave lblMensaje as it was.
    ''' </summary>
    Protected Overloads Sub VerificarSerieElectronica()
        Dim cnBD As SqlConnection
        Dim cmdBd As New SqlCommand()
        Dim drBD As SqlClient.SqlDataReader = Nothing
        Dim Result As String = ""
        Dim _Base As String
        Dim Com As String
        _Base = Application("Conexion")
        Try
            cnBD = New SqlConnection(_Base)
            cnBD.Open()
            cmdBd.Connection = cnBD

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' NumFacturaE is the highest NumFacturaE in TFoliosFacturasElectronicas for the series
            ' code plus one, or 1 if there are none. NumFactura is NumFacturaSerie. Str pads
            ' numbers with spaces, so LTrim/RTrim join the text parts without gaps. Only rows with
            ' SerieElectronica = 1 match.
            Com = "Select FacturaE = LTrim(RTrim(SerieBF)) + LTrim(RTrim(str(isnull((Select MAX(NumFacturaE) From TFoliosFacturasElectronicas Where SerieE = LTRIM(RTRIM(TSeriesFact.SerieBF))), 0) + 1))), NumFacturaE = isnull((Select MAX(NumFacturaE) From TFoliosFacturasElectronicas Where SerieE = LTRIM(RTRIM(TSeriesFact.SerieBF))), 0) + 1, Factura = LTrim(RTrim(Descripcion)) + LTrim(RTrim(Str(NumFacturaSerie))), NumFactura = NumFacturaSerie From TSeriesFact Where SerieElectronica = 1 and NumSerie = @NumSerie"
            cmdBd.CommandTimeout = TimeOutCommand
            cmdBd.CommandText = Com
            ' The series number comes from Session("NumSerie1"), which must be set before this
            ' page loads; ToString fails if it is missing.
            cmdBd.Parameters.AddWithValue("@NumSerie", Session("NumSerie1").ToString)
            drBD = cmdBd.ExecuteReader()
            If drBD.Read() Then
                ' Example: NumFacturaSerie 120 and a highest folio of 119 give 120 and 120, so
                ' there is no warning. A highest folio of 117 gives 118, which differs from 120,
                ' so the warning shows both references.
                If drBD.Item("NumFactura") <> drBD.Item("NumFacturaE") Then
                    lblMensaje.Text = "Esta Facturando Electronicamente y el RefID es diferente a el Folio Electronico." & "<br />" & "Verifique que se este Ejecutando el Programa de Facturacion Electronica en el Servidor" & "<br />" & "Si este en Ejecucion, le Recomendamos Sincronizarlo en el Programa de Facturacion Electronica" & "<br />" & "RefID:" + drBD.Item("Factura") + " Folio Electronico:" + drBD.Item("FacturaE")
                Else
                    lblMensaje.Text = ""
                End If
            Else
                lblMensaje.Text = ""
            End If
        Catch ex As Exception
        Finally
            cnBD.Close()
            cnBD = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the grid from ClassEmpresas.BuscarEmpresas using the saved search, the type list
    ''' and the detailed-search flag. It then styles each row and turns its buttons on or off by the
    ''' values in its hidden cells.
    ''' </summary>
    Protected Overloads Sub DoDataBind()
        Try
            Dim Datos As ClassEmpresas = New ClassEmpresas
            Dim Fila As Integer
            Dim TipoEmpresa As String = ""
            ' The company types follow the same option grouping as the permission codes. Options
            ' 4, 5, 8 and 9 add type 3 only while Esporadicos is checked.
            Select Case Request.Item("opcion")
                Case 1
                    TipoEmpresa = "0,1,2"
                Case 2, 7
                    TipoEmpresa = "1"
                Case 3, 6
                    TipoEmpresa = "2"
                Case 4, 5, 8, 9
                    If Esporadicos.Checked = True Then
                        TipoEmpresa = "0,1, 2, 3"
                    Else
                        TipoEmpresa = "0, 1, 2"
                    End If
            End Select
            ' The search text is read from Session, not from the CBusqueda box, so a new search
            ' must be stored there first, as BtnBuscar_Click does.
            DatosEmpresa.DataSource = Datos.BuscarEmpresas(Session("CBusqueda"), TipoEmpresa, BusquedaDetallada.Checked)
            DatosEmpresa.DataBind()
            For Fila = 0 To DatosEmpresa.Items.Count - 1
                ' Cell 1 holds a status: "0" gives white text on red, "2" gives red text on white,
                ' and any other value keeps the grid's style.
                If DatosEmpresa.Items(Fila).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(Fila).BackColor = Drawing.Color.Red
                    DatosEmpresa.Items(Fila).ForeColor = Drawing.Color.White
                ElseIf DatosEmpresa.Items(Fila).Cells(1).Text = "2" Then
                    DatosEmpresa.Items(Fila).BackColor = Drawing.Color.White
                    DatosEmpresa.Items(Fila).ForeColor = Drawing.Color.Red
                End If
                ' Cell 8 holds the company type. Only type "3" rows keep the modify button in cell
                ' 4 enabled, the same rule that DatosEmpresa_DeleteCommand checks.
                If DatosEmpresa.Items(Fila).Cells(8).Text <> "3" Then
                    DatosEmpresa.Items(Fila).Cells(4).Enabled = False 'deshabilita boton de modificar empresa
                Else
                    DatosEmpresa.Items(Fila).Cells(4).Enabled = True
                End If
                ' Example: if cell 9 reads " no ", Trim and ToUpper give "NO", which is not "SI",
                ' so cell 5 turns red and cell 7 is disabled. A row marked "SI" keeps cell 7 as
                ' the grid set it.
                If DatosEmpresa.Items(Fila).Cells(9).Text.ToUpper.Trim <> "SI" Then
                    DatosEmpresa.Items(Fila).Cells(5).ForeColor = Drawing.Color.Red
                    DatosEmpresa.Items(Fila).Cells(7).Enabled = False
                End If
            Next

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2" + "&err=-1" + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
    End Sub

    ''' <summary>
    ''' The grid's data is not kept between postbacks, so after changing the page index the data
    ''' must be bound again or the grid would be empty.
    ''' </summary>
    Private Sub DatosEmpresa_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEmpresa.PageIndexChanged
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        DoDataBind()
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        Dim TipoEmpresa As String = ""
        Dim CNumEmpresa1 As String = ""
        Session("x") = "un valor"
        ' Saving the text here is what makes DoDataBind use it, and it also fills the search box
        ' again on the page's next first load.
        Session("CBusqueda") = CBusqueda.Text
        Select Case Request.Item("opcion")
            Case 1
                TipoEmpresa = "0,1,2"
            Case 2, 7
                TipoEmpresa = "1"
            Case 3, 6
                TipoEmpresa = "2"
            Case 4, 5, 8, 9
                If Esporadicos.Checked = True Then
                    TipoEmpresa = "0, 1, 2, 3"
                Else
                    TipoEmpresa = "0, 1, 2"
                End If
        End Select
        ' Going back to page 0 keeps a smaller result set from being shown at a page index that no
        ' longer exists.
        DatosEmpresa.CurrentPageIndex = 0
        DoDataBind()
    End Sub

    ''' <summary>
    ''' Select command: cell 0 holds the company number, and it goes to the invoicing page for the
    ''' current option. Options 2 and 7 both open factura_deposito, and options 3 and 6 open
    ''' different pages in factura_credito.
    ''' </summary>
    Private Sub DatosEmpresa_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.EditCommand
        ' This is a string comparison: "15" passes because "1" sorts after "0", while "0" and an
        ' empty cell do not pass, so no redirect happens.
        If e.Item.Cells(0).Text > "0" Then
            Select Case Request.Item("opcion")
                Case 1
                    Response.Redirect("/privivan/facturacion/factura_contado/factura_contado.aspx?opcion=" & Request.Item("opcion") & "&NumEmpresa=" & e.Item.Cells(0).Text)
                Case 2
                    Response.Redirect("/privivan/facturacion/factura_deposito/factura_deposito.aspx?opcion=" & Request.Item("opcion") & "&NumEmpresa=" & e.Item.Cells(0).Text)
                Case 3
                    Response.Redirect("/privivan/facturacion/factura_credito/factura_credito.aspx?opcion=" & Request.Item("opcion") & "&NumEmpresa=" & e.Item.Cells(0).Text)
                Case 4
                    Response.Redirect("/privivan/facturacion/factura_rapida/factura_rapida.aspx?opcion=" & Request.Item("opcion") & "&NumEmpresa=" & e.Item.Cells(0).Text)
                Case 5
                    ' Only the tickets option also passes the movement number that was kept in
                    ' CNumMov.
                    Response.Redirect("/privivan/facturacion/factura_tickets/factura_tickets.aspx?opcion=" & Request.Item("opcion") & "&NumEmpresa=" & e.Item.Cells(0).Text & "&NumMov=" & CNumMov.Text)
                Case 6
                    Response.Redirect("/privivan/facturacion/factura_credito/factura_credito_tickets.aspx?opcion=" & Request.Item("opcion") & "&NumEmpresa=" & e.Item.Cells(0).Text)
                Case 7
                    Response.Redirect("/privivan/facturacion/factura_deposito/factura_deposito.aspx?opcion=" & Request.Item("opcion") & "&NumEmpresa=" & e.Item.Cells(0).Text)
                Case 8
                    Response.Redirect("/privivan/facturacion/factura_pv/factura_pv.aspx?opcion=" & Request.Item("opcion") & "&NumEmpresa=" & e.Item.Cells(0).Text)
                Case 9
                    Response.Redirect("/privivan/facturacion/factura_vales/factura_vales.aspx?opcion=" & Request.Item("opcion") & "&NumEmpresa=" & e.Item.Cells(0).Text)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Opens the page for adding a company, passing the option and the identifier from the hidden
    ''' field.
    ''' </summary>
    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Response.Redirect("/privivan/facturacion/alta_empresa_facturacion.aspx?opcion=" & Request.Item("opcion") & "&idenvalidar=" & idenvalidar.Value)
    End Sub

    ''' <summary>
    ''' The delete command is used to edit a company. Only type "3" rows in cell 8 may be edited;
    ''' the others get an alert and stay on this page.
    ''' </summary>
    Private Sub DatosEmpresa_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.DeleteCommand
        If e.Item.Cells(8).Text <> "3" Then
            Mensaje.alert("No se puede Modificar la empresa ya que es una Empresa de Credito o Debito")
        Else
            ' The same string test as in DatosEmpresa_EditCommand decides whether the company
            ' number in cell 0 is used for the redirect.
            If e.Item.Cells(0).Text > "0" Then
                Response.Redirect("/privivan/facturacion/ed_empresa_facturacion.aspx?opcion=" & Request.Item("opcion") & "&NumEmpresa=" & e.Item.Cells(0).Text & "&idenvalidar=" + idenvalidar.Value.ToString)
            End If
        End If

    End Sub

End Class
