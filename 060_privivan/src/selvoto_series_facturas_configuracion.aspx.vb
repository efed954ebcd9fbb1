' Lists, adds, edits and deletes the invoice series (TSeriesFact rows) of the station linked to
' the current workstation, and writes a TBitacora log row after each change. Page_Load first runs
' the identifier and permission checks. It then resolves the station number into CNumEs from the
' session's workstation identifier, and the listing and insert queries depend on that value.
' DoDataBind is the shared refresh path: every grid handler and the add handler run their SQL, set
' or reset EditItemIndex, then call it to reload the grid. Edit selections pass from the edit
' handler to DoDataBind through the aux text boxes CFormatoAux and CSerieElectronicaAux.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Public Class series_facturas_configuracion
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    Protected WithEvents Mensaje As Global.BunnyBear.msgBox
    ''' <summary>
    ''' Page_Load writes the session's validation identifier here on every request so the page
    ''' carries it back to the browser.
    ''' </summary>
    Protected WithEvents idenvalidar As HtmlInputHidden
    Protected WithEvents idenvalidar2 As HtmlInputHidden
    ''' <summary>
    ''' Receives the session's IDSession, which Page_Load also stores as Session("adaptador") for
    ''' the workstation lookup.
    ''' </summary>
    Protected WithEvents adaptador As HtmlInputHidden
    Protected WithEvents opcion As HtmlInputHidden
    Protected WithEvents Titulo As Label
    Protected WithEvents CNumEs As TextBox
    ''' <summary>
    ''' Filled by the permission check with the user number, which every TBitacora row stores as
    ''' NumUsuario.
    ''' </summary>
    Protected WithEvents CNumUsuario As TextBox
    ''' <summary>
    ''' Keeps the edited row's cell 8 text from DatosSeries_EditCommand until DoDataBind uses it to
    ''' preselect the row's format list.
    ''' </summary>
    Protected WithEvents CFormatoAux As TextBox
    ''' <summary>
    ''' Keeps the edited row's cell 10 text from DatosSeries_EditCommand until DoDataBind uses it to
    ''' preselect the row's electronic list.
    ''' </summary>
    Protected WithEvents CSerieElectronicaAux As TextBox
    ''' <summary>
    ''' Set by DatosSeries_DeleteCommand from the row's labels and used only in the deletion log
    ''' text and its error reference.
    ''' </summary>
    Protected WithEvents CSerie As TextBox
    Protected WithEvents LUsuario As Label
    Protected WithEvents LRazonSocialES As Label
    Protected WithEvents CSerieNueva As TextBox
    Protected WithEvents RESerie As RegularExpressionValidator
    Protected WithEvents CSerieElectronica As DropDownList
    Protected WithEvents LSerieBF As Label
    Protected WithEvents CSerieBF As TextBox
    Protected WithEvents CNumFacturaNueva As TextBox
    Protected WithEvents VFacturaNueva As RequiredFieldValidator
    Protected WithEvents REFacturaNueva As RangeValidator
    Protected WithEvents LMetodoFacturacionE As Label
    Protected WithEvents CMetodoFacturacionE As DropDownList
    Protected WithEvents BtnAlta As Button
    Protected WithEvents DatosSeries As DataGrid
    Protected WithEvents forma As HtmlForm

    ''' <summary>
    ''' Returns Context.Profile cast to DefaultProfile so callers get typed members.
    ''' </summary>
    Protected Shadows ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Returns Context.ApplicationInstance cast to the application's global type.
    ''' </summary>
    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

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
    ''' Runs on every request, first load or postback: security checks, then the station lookup.
    ''' Only on the first request does it trim the lists and bind the grid.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Inicio Codigo de Seguridad
        Try
            ' Both identifier calls share one Try, so a failure in either one goes to the error
            ' page with code 1100 and the error text passed through Codificar.QuitarCambioDeLinea.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is computed from the stored session values plus the posted
            ' idenvalidar2 field, then copied into the idenvalidar field for the next post.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Session("adaptador") must be set before the station query below, which sends it as
            ' @Identificador.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Usuario As New ClassSelvoto
        ' Four permission numbers are tried in turn. For each check, 0 redirects to the error page
        ' with the database and server names, and 1 accepts the user and shows the nickname and
        ' number. A result of 2 stores suspended-user messages and redirects to the configuration
        ' page, and -1 moves on to the next number. A -1 on the last check stores the no-privilege
        ' messages instead. For example, results -1, -1, 1 stop at the third check and accept the
        ' user.
        Select Case (Usuario.Permiso(Application("Conexion"), Session("idenvalidar"), 73))
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Select Case (Usuario.Permiso(Application("Conexion"), Session("idenvalidar"), 75))
                    Case 0
                        Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                    Case -1
                        Select Case (Usuario.Permiso(Application("Conexion"), Session("idenvalidar"), 77))
                            Case 0
                                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                            Case -1
                                Select Case (Usuario.Permiso(Application("Conexion"), Session("idenvalidar"), 79))
                                    Case 0
                                        Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
                                    Case -1
                                        ' Reached only when all four checks returned -1.
                                        Session("mensaje1") = "Usuario no tiene Privilegios"
                                        Session("mensaje2") = "Privilegio Denegado: Series de Facturas"
                                        Session("mensaje3") = "Opcion: Facturacion de Contado, Debito, Credito, Rapida"
                                        Session("mensaje4") = ""
                                        ' Response.Redirect with one argument ends the request, so
                                        ' the station lookup below does not run for a rejected
                                        ' user.
                                        Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
                                    Case 1
                                        LUsuario.Text = Usuario.SobreNombre
                                        CNumUsuario.Text = Usuario.NumUsuario
                                    Case 2
                                        Session("mensaje1") = "Usuario Suspendido"
                                        Session("mensaje2") = "Pongase en Contacto con"
                                        Session("mensaje3") = "el Administrador del Sistema"
                                        Session("mensaje4") = ""
                                        Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
                                End Select
                            Case 1
                                LUsuario.Text = Usuario.SobreNombre
                                CNumUsuario.Text = Usuario.NumUsuario
                            Case 2
                                Session("mensaje1") = "Usuario Suspendido"
                                Session("mensaje2") = "Pongase en Contacto con"
                                Session("mensaje3") = "el Administrador del Sistema"
                                Session("mensaje4") = ""
                                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
                        End Select
                    Case 1
                        LUsuario.Text = Usuario.SobreNombre
                        CNumUsuario.Text = Usuario.NumUsuario
                    Case 2
                        Session("mensaje1") = "Usuario Suspendido"
                        Session("mensaje2") = "Pongase en Contacto con"
                        Session("mensaje3") = "el Administrador del Sistema"
                        Session("mensaje4") = ""
                        Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
                End Select
            Case 1
                LUsuario.Text = Usuario.SobreNombre
                CNumUsuario.Text = Usuario.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        'Fin Codigo de Seguridad

        Dim MiConexion As SqlConnection = Nothing
        Dim MiComando As New SqlCommand
        Dim Lector As SqlDataReader = Nothing
        Dim MiSQL As String = ""
        ' Each handler opens its own connection from Application("Conexion") and closes it before
        ' finishing.
        Dim StrConn As String = Application("Conexion")

        'Abrimos las conexiones a la base de datos
        Try
            MiConexion = New SqlConnection(StrConn)
            MiConexion.Open()
            MiComando.Connection = MiConexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The subquery maps the workstation identifier to its station. If no workstation row
            ' matches, Read returns False, reading the item throws, and the catch sends the user
            ' to register a workstation.
            MiSQL = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
            MiComando.CommandTimeout = TimeOutCommand
            MiComando.CommandText = MiSQL
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString())
            Lector = MiComando.ExecuteReader
            Lector.Read()
            CNumEs.Text = Lector.Item("NumEs")
            LRazonSocialES.Text = Lector.Item("RazonSocial")
            Lector.Close()
        Catch
            ' The reader and connection are closed here because the redirect ends the request
            ' before the Close at the end of the method.
            If Lector IsNot Nothing Then Lector.Close()
            If MiConexion IsNot Nothing Then MiConexion.Close()
            Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
        End Try

        ' List trimming and the first bind happen once; later postbacks keep the lists as they
        ' were left.
        If Not Page.IsPostBack Then

            'No mostrar la factura electronica si no esta habilitada
            If Session("FacturacionElectronica") = "0" Then
                ' When the session flag is "0", removes the item whose text is "SI", leaving new
                ' series to be created as non-electronic only.
                CSerieElectronica.Items.RemoveAt(CSerieElectronica.Items.IndexOf(CSerieElectronica.Items.FindByText("SI")))
            End If

            ' When the session method matches this value, removes one named option from the method
            ' list.
            If Session("MetodoFacturacionE") = "BUZONFISCAL" Then
                CMetodoFacturacionE.Items.RemoveAt(CMetodoFacturacionE.Items.IndexOf(CMetodoFacturacionE.Items.FindByText("CADISA")))
            End If

            ' First load binds the grid with no row in edit mode.
            Me.DoDataBind(False, 0)

        End If
        MiConexion.Close()
        MiConexion = Nothing
    End Sub

#Region "Acceso a Datos"

    ''' <summary>
    ''' Reloads the grid with the station's series. When Editar is True, it also prepares the
    ''' drop-down lists of the row at NumItemEditar. After every load it locks cells in rows whose
    ''' cell 9 count is positive. Callers set DatosSeries.EditItemIndex before calling, so the edit
    ''' row is rendered with its editing controls.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Editar As Boolean, ByVal NumItemEditar As Integer)

        Dim MiConexion As SqlConnection = Nothing
        Dim MiComando As New SqlCommand
        Dim MiAdaptador As SqlDataAdapter = Nothing
        Dim MiData As DataSet
        Dim I As Integer
        Dim Lector As SqlDataReader = Nothing
        Dim MiSQL As String
        Dim StrConn As String = Application("Conexion")

        MiSQL = ""
        Try
            MiConexion = New SqlConnection(StrConn)
            MiConexion.Open()
            MiComando.Connection = MiConexion

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Display text is built in SQL. SerieElectronica becomes NO when the stored flag is 0;
            ' otherwise it becomes SI followed by the quoted BF series and the method, so SerieBF
            ' A and method M give SI 'A' M. FormatoFactura shows NO APLICA for flag 1 instead of
            ' looking up the format description. Facturas counts the TFacturas rows that use the
            ' series.
            MiSQL = "Select NumSerie, NumEs, LTrim(RTrim(Descripcion)) as Descripcion, NumFacturaSerie, NumFormatoFactura, " & _
                    "SerieElectronica=Case When SerieElectronica = 0 then 'NO' else 'SI '''+LTrim(RTrim(SerieBF))+''' '+LTrim(RTrim(MetodoFacturacionE))+'' end, " & _
                    "SE = SerieElectronica, SerieBF = LTrim(RTrim(SerieBF)), " & _
                    "FormatoFactura=Case When SerieElectronica = 1 then 'NO APLICA' else (Select Descripcion From TTFormatoFactura Where NumFormatoFactura = TSeriesFact.NumFormatoFactura) end , " & _
                    "Facturas=(Select Count(*) From TFacturas Where NumSerie = TSeriesFact.NumSerie) " & _
                    "From TSeriesFact Where NumEs = @NumEs Order by Descripcion, NumFacturaSerie"
            MiAdaptador = New SqlDataAdapter(MiSQL, MiConexion)
            MiAdaptador.SelectCommand.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            MiData = New DataSet()
            MiAdaptador.Fill(MiData, "TSeriesFact")

            ' Binding the default view keeps the SQL order. Paging follows the CurrentPageIndex
            ' set by the page-change handler.
            DatosSeries.DataSource = MiData.Tables("TSeriesFact").DefaultView
            DatosSeries.DataBind()

        Catch
            'Si surge un error al capturar los datos se envia un mensaje de error
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        Finally
            'Cerramos la conexión a la base de datos
            MiConexion.Close()
            MiConexion = Nothing
        End Try

        ' The edit row's electronic list is filled from the items of the page-level
        ' CSerieElectronica list, so any trimming done on first load carries over.
        If Editar Then
            Try
                For I = 0 To CSerieElectronica.Items.Count - 1
                    CType(DatosSeries.Items(NumItemEditar).FindControl("CSerieElectronicaGrid"), DropDownList).Items.Add(CSerieElectronica.Items(I))
                Next

                ' When cell 10 of the edited row reads "1", that row's format list is disabled.
                If DatosSeries.Items(NumItemEditar).Cells(10).Text = "1" Then
                    CType(DatosSeries.Items(NumItemEditar).FindControl("CFormatoGrid"), DropDownList).Enabled = False
                End If

            Catch
                'Si surge un error al capturar los datos se envia un mensaje de error
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
            End Try

            ' Preselects the values saved by the edit handler. When FindByValue returns Nothing,
            ' IndexOf gives -1 and the list is left with no selection.
            CType(DatosSeries.Items(NumItemEditar).FindControl("CFormatoGrid"), DropDownList).SelectedIndex = CType(DatosSeries.Items(NumItemEditar).FindControl("CFormatoGrid"), DropDownList).Items.IndexOf(CType(DatosSeries.Items(NumItemEditar).FindControl("CFormatoGrid"), DropDownList).Items.FindByValue(CFormatoAux.Text))
            CType(DatosSeries.Items(NumItemEditar).FindControl("CSerieElectronicaGrid"), DropDownList).SelectedIndex = CType(DatosSeries.Items(NumItemEditar).FindControl("CSerieElectronicaGrid"), DropDownList).Items.IndexOf(CType(DatosSeries.Items(NumItemEditar).FindControl("CSerieElectronicaGrid"), DropDownList).Items.FindByValue(CSerieElectronicaAux.Text))
        End If

        ' In each row with a positive number in cell 9, cell 7 is disabled, and so is cell 6 when
        ' cell 10 is "1". For example, cell 9 "3" with cell 10 "1" disables both cells, while "0"
        ' disables neither. Text that CInt cannot parse goes to the Catch, which disables only
        ' cell 7.
        For I = 0 To DatosSeries.Items.Count - 1

            Try
                If CInt(DatosSeries.Items(I).Cells(9).Text) > 0 Then
                    DatosSeries.Items(I).Cells(7).Enabled = False
                    If DatosSeries.Items(I).Cells(10).Text = "1" Then
                        DatosSeries.Items(I).Cells(6).Enabled = False
                    End If
                End If
            Catch
                DatosSeries.Items(I).Cells(7).Enabled = False
            End Try
        Next

    End Sub

#End Region

#Region "Captura de Eventos del DataGrid"

    ''' <summary>
    ''' Moves to the chosen page and reloads with no row prepared for editing.
    ''' </summary>
    Private Sub DatosSeries_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosSeries.PageIndexChanged
        DatosSeries.CurrentPageIndex = e.NewPageIndex
        Me.DoDataBind(False, 0)
    End Sub

    ''' <summary>
    ''' Puts the clicked row in edit mode. Cells 8 and 10 are copied to the aux boxes before
    ''' DoDataBind because binding recreates the row controls, and DoDataBind reads these boxes to
    ''' set the selections.
    ''' </summary>
    Private Sub DatosSeries_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosSeries.EditCommand
        DatosSeries.EditItemIndex = e.Item.ItemIndex
        CFormatoAux.Text = e.Item.Cells(8).Text
        CSerieElectronicaAux.Text = e.Item.Cells(10).Text
        Me.DoDataBind(True, e.Item.ItemIndex)

        ' Repeats the format lock after binding, using the clicked row's cell 10, so it acts on
        ' the newly created edit controls.
        If e.Item.Cells(10).Text = "1" Then
            CType(DatosSeries.Items(DatosSeries.EditItemIndex).FindControl("CFormatoGrid"), DropDownList).Enabled = False
        End If

        Try
        Catch

        End Try

    End Sub

    Private Sub DatosSeries_CancelCommand(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosSeries.CancelCommand
        ' -1 leaves no row in edit mode.
        DatosSeries.EditItemIndex = -1
        Me.DoDataBind(False, 0)
    End Sub

    ''' <summary>
    ''' Saves the edited row and logs the change, then leaves edit mode and reloads the grid.
    ''' </summary>
    Private Sub DatosSeries_UpdateCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosSeries.UpdateCommand
        'Sea declara e instancia un objeto de comando de SqlServer
        Dim MiConexion As SqlConnection = Nothing
        Dim MiComando As New SqlCommand

        'Se declara la variable StrConn igualándola a la cadena de conexión definida 
        Dim StrConn As String = Application("Conexion")

        'Se declara la variable MiSQL que almacenara la sentencia en SQL 
        Dim MiSQL As String = ""

        'Abrimos las conexiones a la base de datos
        Try
            MiConexion = New SqlConnection(StrConn)
            MiConexion.Open()
            MiComando.Connection = MiConexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' Writes only the description, electronic flag, BF series and next number; the format
            ' and method keep their stored values. The row is matched on the series number read
            ' from cell 0.
            MiSQL = "Update TSeriesFact Set Descripcion = @Descripcion," & _
                    "SerieElectronica = @SerieElectronica," & _
                    "SerieBF          = @SerieBF," & _
                    "NumFacturaSerie = @NumFacturaSerie Where NumSerie = @NumSerie"
            MiComando.Parameters.Clear()
            ' Text values are trimmed, but the next number is sent exactly as typed.
            MiComando.Parameters.AddWithValue("@Descripcion", Trim(CType(e.Item.FindControl("CDescripcion"), TextBox).Text))
            MiComando.Parameters.AddWithValue("@SerieElectronica", Trim(CType(e.Item.FindControl("CSerieElectronicaGrid"), DropDownList).SelectedItem.Value))
            MiComando.Parameters.AddWithValue("@SerieBF", Trim(CType(e.Item.FindControl("CSerieBF"), TextBox).Text))
            MiComando.Parameters.AddWithValue("@NumFacturaSerie", CType(e.Item.FindControl("CNumFacturaSerie"), TextBox).Text)
            MiComando.Parameters.AddWithValue("@NumSerie", e.Item.Cells(0).Text)
            MiComando.CommandTimeout = TimeOutCommand
            MiComando.CommandText = MiSQL
            MiComando.ExecuteNonQuery()
        Catch
            MiConexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=116&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try

        Try
            MiSQL = "Insert Into TBitacora (NumUsuario, NumSerie, Descripcion) Values (@NumUsuario, @NumSerie, @Descripcion)"
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            MiComando.Parameters.AddWithValue("@NumSerie", e.Item.Cells(0).Text)
            ' The log text joins the description and number with no separator, so A and 100 give
            ' "Actualizacion de Serie: A100".
            MiComando.Parameters.AddWithValue("@Descripcion", "Actualizacion de Serie: " & CType(e.Item.FindControl("CDescripcion"), TextBox).Text & CType(e.Item.FindControl("CNumFacturaSerie"), TextBox).Text)
            MiComando.CommandTimeout = TimeOutCommand
            MiComando.CommandText = MiSQL
            MiComando.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Actualizacion de Serie: " & CType(e.Item.FindControl("CDescripcion"), TextBox).Text & CType(e.Item.FindControl("CNumFacturaSerie"), TextBox).Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        Finally
            ' Finally also runs when the catch redirects, so the connection is closed on both
            ' paths.
            MiConexion.Close()
            MiConexion = Nothing
        End Try

        DatosSeries.EditItemIndex = -1
        Me.DoDataBind(False, 0)
    End Sub

    Private Sub DatosSeries_DeleteCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosSeries.DeleteCommand
        ' Builds the log label from the row's description and number labels before the row is
        ' deleted; cell 0 is read as the series number.
        CSerie.Text = CType(e.Item.FindControl("LDescripcion"), Label).Text + " " + CType(e.Item.FindControl("LNumFacturaSerie"), Label).Text
        Me.EliminarSerie(CInt(e.Item.Cells(0).Text))
    End Sub

#End Region

#Region "Altas y Bajas"

    ''' <summary>
    ''' Deletes one series by number, logs the deletion using CSerie's text, then leaves edit mode
    ''' and reloads. CSerie must be set first, as DatosSeries_DeleteCommand does.
    ''' </summary>
    Protected Sub EliminarSerie(ByVal NumSerie As Integer)

        Dim MiConexion As SqlConnection = Nothing
        Dim MiComando As New SqlCommand

        Dim StrConn As String = Application("Conexion")
        Dim MiSQL As String = ""


        'Abrimos las conexiones a la base de datos
        Try
            MiConexion = New SqlConnection(StrConn)
            MiConexion.Open()
            MiComando.Connection = MiConexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            MiSQL = "Delete TSeriesFact Where NumSerie = " & NumSerie.ToString
            MiComando.CommandTimeout = TimeOutCommand
            MiComando.CommandText = MiSQL
            MiComando.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=116&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try

        Try
            MiSQL = "Insert Into TBitacora (NumUsuario, NumSerie, Descripcion) Values (@NumUsuario, @NumSerie, @Descripcion)"
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            MiComando.Parameters.AddWithValue("@NumSerie", NumSerie)
            MiComando.Parameters.AddWithValue("@Descripcion", "Eliminacion de Serie: " & CSerie.Text)
            MiComando.CommandTimeout = TimeOutCommand
            MiComando.CommandText = MiSQL
            MiComando.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Eliminacion de Serie: " & CSerie.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        Finally
            MiConexion.Close()
            MiConexion = Nothing
        End Try

        DatosSeries.EditItemIndex = -1
        Me.DoDataBind(False, 0)

    End Sub

    ''' <summary>
    ''' Adds a new series for the station in CNumEs, electronic or not as the Electronica list
    ''' says, with format 0.
    ''' </summary>
    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Dim MiConexion As SqlConnection = Nothing
        Dim MiComando As New SqlCommand
        Dim Lector As SqlDataReader = Nothing
        Dim StrConn As String = Application("Conexion")
        Dim MiSQL As String = ""
        Dim NumSerie As Integer

        'Abrimos las conexiones a la base de datos
        Try
            MiConexion = New SqlConnection(StrConn)
            MiConexion.Open()
            MiComando.Connection = MiConexion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The BF series and method values are sent whichever electronic option is selected.
            MiSQL = "Insert Into TSeriesFact (NumEs, Descripcion, NumFacturaSerie, NumFormatoFactura, SerieElectronica, SerieBF, MetodoFacturacionE) Values (" & _
                    "@NumEs, @Descripcion, @NumFacturaSerie, 0, @SerieElectronica, @SerieBF, @MetodoFacturacionE)"
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@SerieElectronica", CSerieElectronica.SelectedItem.Value)
            MiComando.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            MiComando.Parameters.AddWithValue("@Descripcion", CSerieNueva.Text)
            MiComando.Parameters.AddWithValue("@NumFacturaSerie", CNumFacturaNueva.Text)
            MiComando.Parameters.AddWithValue("@SerieBF", CSerieBF.Text)
            MiComando.Parameters.AddWithValue("@MetodoFacturacionE", CMetodoFacturacionE.SelectedItem.Value.ToString)

            MiComando.CommandTimeout = TimeOutCommand
            MiComando.CommandText = MiSQL
            MiComando.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=116&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try

        Try
            'Obtenemos el identificador NumSerie del registro recien insertado
            MiComando.Parameters.Clear()
            MiComando.CommandTimeout = TimeOutCommand
            ' @@IDENTITY is scoped to the connection, so it runs on the same open connection as
            ' the insert to return the new NumSerie.
            MiComando.CommandText = "Select @@IDENTITY as ident"
            Lector = MiComando.ExecuteReader
            Lector.Read()
            NumSerie = CInt(Lector.Item("ident"))
            Lector.Close()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1001&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        End Try

        Try
            MiSQL = "Insert Into TBitacora (NumUsuario, NumSerie, Descripcion) Values (@NumUsuario, @NumSerie, @Descripcion)"
            MiComando.Parameters.Clear()
            MiComando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            MiComando.Parameters.AddWithValue("@NumSerie", NumSerie)
            ' As in the update log, the description and number are joined with no separator.
            MiComando.Parameters.AddWithValue("@Descripcion", "Alta de Serie: " & CSerieNueva.Text & CNumFacturaNueva.Text)
            MiComando.CommandTimeout = TimeOutCommand
            MiComando.CommandText = MiSQL
            MiComando.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Alta de Serie: " & CSerieNueva.Text & CNumFacturaNueva.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, MiSQL))
        Finally
            MiConexion.Close()
            MiConexion = Nothing
        End Try

        ' Clears any edit row so the reload shows the new series in read mode.
        DatosSeries.EditItemIndex = -1
        Me.DoDataBind(False, 0)
    End Sub

    ''' <summary>
    ''' Returns to the configuration page.
    ''' </summary>
    Private Sub BtnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub

    ''' <summary>
    ''' Shows the BF series and method controls only while "1" is selected; any other value hides
    ''' all four.
    ''' </summary>
    Protected Sub CSerieElectronica_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSerieElectronica.SelectedIndexChanged
        If CSerieElectronica.SelectedItem.Value = "1" Then
            CSerieBF.Visible = True
            LSerieBF.Visible = True
            LMetodoFacturacionE.Visible = True
            CMetodoFacturacionE.Visible = True
        Else
            CSerieBF.Visible = False
            LSerieBF.Visible = False
            LMetodoFacturacionE.Visible = False
            CMetodoFacturacionE.Visible = False
        End If
    End Sub

#End Region
End Class
