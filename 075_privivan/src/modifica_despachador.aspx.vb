Imports System.Data.SqlClient

Partial Public Class modifica_despachador
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTA: el Diseñador de Web Forms requiere la siguiente declaración del marcador de posición.
    'No se debe eliminar o mover.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'No la elimine ni la mueva.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, first and postback alike. It validates the session identifier and
    ''' checks privilege 22, redirecting when either fails. On the first load only, it opens one
    ''' connection and fills the sale-type combo, the dispatcher's fields, the operation-state
    ''' combo, and the authorized and available product lists. It also sets the kiosk panel's
    ''' visibility and the client-side onclick handlers. On postbacks the fields keep their
    ''' view-state values, which BtnAceptar_Click then reads.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Estas lineas de Identificador verifica una sesion valida, si es valida regresa el identificador
        Try
            ' The LID string is derived from the client's remote address and kept in session
            ' before the identifier lookup below runs.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' Mode 1 is used here (the menu entry path), while BtnLeer_Click uses mode 2. The
            ' result replaces the session value and is copied into the hidden idenvalidar field,
            ' which the cancel button and the final redirect in BtnAceptar_Click read back.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1) 'Si viene del menu
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Error text goes through QuitarCambioDeLinea to strip line breaks before it is placed
            ' in the error page query string; code 1100 marks a failed identifier check.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '*********************************************************************************
        CNumDespachador.Text = Request("NumDespachador")

        'Checa Permiso---------------------------------------------------------------------
        Dim Var_ClassSelvoto As New ClassSelvoto
        ' Permiso returns a status for privilege 22. A 0 is a database error, -1 means no
        ' privilege, 1 grants access and fills SobreNombre and NumUsuario, and 2 means the user is
        ' suspended. Any other value matches no case and loading simply continues.
        Select Case Var_ClassSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 22)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ' The three messages travel to selvoto.asp through session, since its query string
                ' only carries the flag mensaje=1.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Modificar Despachador"
                Session("mensaje3") = "Opcion: Editar Despachador"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = Var_ClassSelvoto.SobreNombre
                ' CNumUsuario becomes @NumUsuario in the TBitacora insert of BtnAceptar_Click;
                ' because this check also runs on postback, the value is refreshed before the
                ' click handler executes.
                CNumUsuario.Text = Var_ClassSelvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select
        '----------------------------------------------------------------------------------

        If Not Page.IsPostBack Then
            'Declaraciones---------------------------------------------------------------------
            Dim Var_Conexion As SqlConnection = Nothing
            ' One command is shared by the sale-type query, the dispatcher query and the kiosk
            ' count, so the @NumDesp parameter added later stays on it for every following
            ' statement.
            Dim Var_ConexionComm As New SqlCommand
            ' Connection string kept at application level; BtnAceptar_Click reads the same entry.
            Dim Var_BD As String = Application("Conexion")
            Dim Var_Instruccion As String = ""
            ' Only one reader can be open on this connection at a time, so each reader is closed
            ' before the command executes again.
            Dim Var_Reader As SqlDataReader = Nothing
            Dim Var_Adaptador As SqlDataAdapter = Nothing
            ' A single DataSet accumulates three tables in turn: TTEstadoOper, Productos and
            ' TProductos.
            Dim Var_ds As New DataSet
            '----------------------------------------------------------------------------------

            'Abre la Conexión-----------------------------------------------------------------
            Try
                Var_Conexion = New SqlConnection(Var_BD)
                Var_Conexion.Open()
                Var_ConexionComm.Connection = Var_Conexion
            Catch
                ' Redirect on open failure carries the database and server names from application
                ' state as the reference.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
            End Try
            '----------------------------------------------------------------------------------

            Try
                ' Only sale type 1 and types greater than 3 are offered; types 2 and 3 never
                ' appear in the combo.
                Var_Instruccion = "Select Descripcion, TipoVenta From TTipoVenta Where (TipoVenta = 1) or (TipoVenta > 3) "
                Var_ConexionComm.CommandTimeout = TimeOutCommand
                Var_ConexionComm.CommandText = Var_Instruccion

                'Crea el Reader-------------------------------------------------------------------
                Var_Reader = Var_ConexionComm.ExecuteReader
                '----------------------------------------------------------------------------------

                'Llena el combo
                CTipoVenta.DataSource = Var_Reader
                ' The reader is consumed by DataBind and must be closed before the dispatcher
                ' query reuses the command.
                CTipoVenta.DataBind()
                Var_Reader.Close()
            Catch
                ' If this query fails the combo is hidden, and that Visible flag then decides
                ' whether TipoVenta is read below and written in the update of BtnAceptar_Click.
                CTipoVenta.Visible = False
            Finally

            End Try

            '   Pone los datos del despachador en las distintas cajas de texto
            '-----------------------------------------------------------------------------------------------------------------------------
            Try
                If CTipoVenta.Visible Then
                    ' Variant with the TipoVenta column, used only while the sale-type combo is
                    ' shown.
                    Var_Instruccion = "Select" & vbTab & "Identificador, Nombre, SobreNombre, CreditoMax, CargaMax, Saldo, FechaCaducidad, DiasAutSem, " _
                                    & "DiasAut, HorasAut, EstadoOper, OpcionesKiosco, TipoVenta From TDespachadores " _
                                    & "Where NumDesp = @NumDesp"
                Else
                    ' Same columns without TipoVenta, so the reader below never asks for a missing
                    ' column.
                    Var_Instruccion = "Select" & vbTab & "Identificador, Nombre, SobreNombre, CreditoMax, CargaMax, Saldo, FechaCaducidad, DiasAutSem, " _
                                    & "DiasAut, HorasAut, EstadoOper, OpcionesKiosco From TDespachadores " _
                                    & "Where NumDesp = @NumDesp"

                End If

                ' The dispatcher number comes from the query string through CNumDespachador and is
                ' bound as a parameter rather than concatenated.
                Var_ConexionComm.Parameters.AddWithValue("@NumDesp", CNumDespachador.Text)
                Var_ConexionComm.CommandTimeout = TimeOutCommand
                Var_ConexionComm.CommandText = Var_Instruccion

                'Crea el Reader-------------------------------------------------------------------
                Var_Reader = Var_ConexionComm.ExecuteReader
                '----------------------------------------------------------------------------------

                Var_Reader.Read()
                ' If no row matches, Read returns False and this Item access throws; the outer
                ' Catch then redirects with code 163 and the dispatcher number.
                CIdentificador.Text = Trim(Var_Reader.Item("Identificador"))
                ' The hidden field keeps the identifier as loaded; BtnAceptar_Click re-reads the
                ' stored value from the database for its comparison and uses this field only in
                ' the code 374 error reference.
                CIdentificadorAnt.Value = Trim(Var_Reader.Item("Identificador"))
                CNombre.Text = Trim(Var_Reader.Item("Nombre"))
                CSobreNombre.Text = Trim(Var_Reader.Item("SobreNombre"))
                CCreditoMax.Text = Trim(Var_Reader.Item("CreditoMax"))
                ' Saldo is shown as currency with two decimals for display only; it is never
                ' written back.
                CSaldo.Text = FormatCurrency(Var_Reader.Item("Saldo"), 2)
                ' CargaMax is shown raw because BtnAceptar_Click parses it with the invariant
                ' culture, which expects a period as decimal separator.
                CCargaMax.Text = Var_Reader.Item("CargaMax")
                ' Shown as a short date in the current culture; the update sends it back under SET
                ' DATEFORMAT dmy, so the first number is read as the day.
                CFechaCaducidad.Value = FormatDateTime(CDate(Var_Reader.Item("FechaCaducidad")), DateFormat.ShortDate)
                ' The stored operation state decides below which states the combo offers and which
                ' one is preselected.
                CEstadoOperANT.Text = Trim(Var_Reader.Item("EstadoOper"))

                If CTipoVenta.Visible Then
                    CTipoVentaANT.Text = Trim(Var_Reader.Item("TipoVenta"))
                    ' FindByValue yields Nothing when the stored type is not in the list, and
                    ' IndexOf then returns -1, which leaves the combo with no selection.
                    CTipoVenta.SelectedIndex = CTipoVenta.Items.IndexOf(CTipoVenta.Items.FindByValue(CTipoVentaANT.Text))
                End If

                ' OpcionesKiosco is read as a string of flags where position i drives checkbox
                ' item i-1; positions past the item count are ignored. For example, "1010000000"
                ' with three items checks items 0 and 2 and clears item 1.
                For i As Integer = 1 To 10
                    If ChkOpcionesKiosco.Items.Count >= i Then
                        If Mid(Var_Reader.Item("OpcionesKiosco"), i, 1) = "1" Then
                            ChkOpcionesKiosco.Items(i - 1).Selected = True
                        Else
                            ChkOpcionesKiosco.Items(i - 1).Selected = False
                        End If
                    End If
                Next

                ' The mode is chosen from both masks. An all-zero 31-character monthly mask means
                ' weekly only (7, radio 2). Otherwise an all-zero 7-character weekly mask means
                ' monthly only (31, radio 1). Otherwise both are in use (-1). Example: DiasAut all
                ' zeros and DiasAutSem "1111100" gives weekly mode, keeps "1111100" in the hidden
                ' field and resets the monthly field to zeros.
                If Var_Reader.Item("DiasAut") = "0000000000000000000000000000000" Then
                    BtnDiasAutorizados.Value = "Días Autorizados Semanal"
                    DiasAutorizados.Text = "7"
                    VarDiasAutorizadosSemanal.Value = Var_Reader.Item("DiasAutSem")
                    ' The hidden monthly field is reset to zeros so that saving writes an empty
                    ' monthly mask while weekly mode is in use.
                    VarDiasAutorizadosMensual.Value = "0000000000000000000000000000000"
                    RadioDiasAutorizados2.Checked = True
                Else
                    If Var_Reader.Item("DiasAutSem") = "0000000" Then
                        BtnDiasAutorizados.Value = "Días Autorizados Mensual"
                        DiasAutorizados.Text = "31"
                        VarDiasAutorizadosMensual.Value = Var_Reader.Item("DiasAut")
                        VarDiasAutorizadosSemanal.Value = "0000000"
                        RadioDiasAutorizados1.Checked = True
                        ' Radio 2 is cleared explicitly so only the monthly radio is checked.
                        RadioDiasAutorizados2.Checked = False
                    Else
                        BtnDiasAutorizados.Value = "Días Autorizados Semanal y Mensual"
                        ' The combined mode is marked with -1, and neither radio is changed here.
                        DiasAutorizados.Text = "-1"
                        VarDiasAutorizadosSemanal.Value = Var_Reader.Item("DiasAutSem")
                        VarDiasAutorizadosMensual.Value = Var_Reader.Item("DiasAut")
                    End If
                End If
                ' Client-side handlers call page script functions with panel numbers. Radio 1
                ' relabels the button as monthly and calls QuitarTodos(2), and radio 2 relabels it
                ' as weekly and calls QuitarTodos(4).
                BtnDiasAutorizados.Attributes("onclick") = "cambiar_dias_autorizados(4)"
                RadioDiasAutorizados1.Attributes("onclick") = "document.forma.BtnDiasAutorizados.value = 'Dias Autorizados Mensual';ver('T2',4);QuitarTodos(2);"
                RadioDiasAutorizados2.Attributes("onclick") = "document.forma.BtnDiasAutorizados.value = 'Dias Autorizados Semanal';ver('T2',3);QuitarTodos(4);"
                BtnProductosAutorizados.Attributes("onclick") = "ver('T2',5)"
                BtnHorasAutorizadas.Attributes("onclick") = "ver('T2',6)"
                ' Authorized hours pass through a hidden field and are written back unchanged as
                ' @HorasAut unless client script edits them.
                VarHorasAutorizadas.Value = Var_Reader.Item("HorasAut")
                '-------------------------
                Var_Reader.Close()
                'Pone los datos o valores default en los combos correspondientes dependiendo del identificador traido
                'Estado de Operacion--------------------------------------------------------------------------------
                If CEstadoOperANT.Text = "1" Then
                    ' When the stored state is 1, every state is listed and the combo is disabled
                    ' so it cannot be changed. Otherwise state 1 is left out of the list, so it
                    ' cannot be chosen.
                    Var_Instruccion = "Select * From TTEstadoOper "
                    CEstadoOper.Enabled = False
                Else
                    Var_Instruccion = "Select * From TTEstadoOper Where EstadoOper not in (1) "
                End If

                Try
                    ' The adapter gets the already open connection, so Fill leaves it open for the
                    ' queries that follow.
                    Var_Adaptador = New SqlDataAdapter(Var_Instruccion, Var_Conexion)
                    Var_Adaptador.Fill(Var_ds, "TTEstadoOper")
                    CEstadoOper.DataSource = Var_ds.Tables("TTEstadoOper").DefaultView
                    CEstadoOper.DataBind()
                    ' Preselects the stored state; state 1 only exists in the list when it came
                    ' from the unfiltered query.
                    CEstadoOper.SelectedIndex = CEstadoOper.Items.IndexOf(CEstadoOper.Items.FindByValue(CEstadoOperANT.Text))
                Catch
                    ' Code 22 reports a failure loading the operation states, with the query text
                    ' attached.
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=22&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
                End Try

            Catch
                ' Any failure while loading the dispatcher closes the connection and redirects
                ' with code 163 and the dispatcher number.
                Var_Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=163&ref=" + CNumDespachador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
            End Try
            '----------------------------------------------------------------------------------------------------------------------------
            Try
                ' Authorized products are those with a TProductosAut row of TipoRegistro 'D' for
                ' this dispatcher.
                Var_Instruccion = "Select Producto, Descripcion From TProductos Where Producto in (Select Producto From TProductosAut Where NumRegistro = @NumDesp and TipoRegistro = 'D')"

                Var_Adaptador = New SqlDataAdapter(Var_Instruccion, Var_Conexion)
                ' The new adapter has its own select command, so @NumDesp must be added to it
                ' separately.
                Var_Adaptador.SelectCommand.Parameters.AddWithValue("@NumDesp", CNumDespachador.Text)
                Var_Adaptador.Fill(Var_ds, "Productos")
                ProductosAut.DataTextField = "Descripcion"
                ProductosAut.DataValueField = "Producto"
                ProductosAut.DataSource = Var_ds.Tables("Productos").DefaultView
                ProductosAut.DataBind()
            Catch
                Var_Conexion.Close()
                ' Code 170 reports a failure loading the authorized products; this error page link
                ' goes back two steps instead of one.
                Response.Redirect(Application("PaginaError") + "?back=-2&err=170&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
            Finally
                Var_Reader.Close()
            End Try

            '------------------
            Try
                ' The kiosk panel is shown only when at least one kiosk has NumEs greater than 0.
                ' Errors are swallowed, leaving the panel at its markup default.
                Var_Instruccion = "Select Count(*) as Cuantos From TKioscosSelvoto Where NumEs > 0 "
                Var_ConexionComm.CommandTimeout = TimeOutCommand
                Var_ConexionComm.CommandText = Var_Instruccion
                ' The shared command still carries @NumDesp, which this query simply ignores.
                Var_Reader = Var_ConexionComm.ExecuteReader
                Var_Reader.Read()
                If CInt(Var_Reader.Item("Cuantos")) > 0 Then
                    PanelKiosco.Visible = True
                End If
            Catch
            Finally
                Var_Reader.Close()
            End Try
            '-------------------
            'Llena el combo
            'Productos Disponibles------------------------------------------------------------------------------
            Try
                ' Available products are those with Producto greater than 0 that are not
                ' authorized for this dispatcher, so the two lists never share an item.
                Var_Instruccion = "Select Producto, RTrim(Descripcion) as Descripcion From TProductos Where Producto > 0 " _
                                & "and Producto not in(Select Producto From TProductos Where " _
                                & "Producto in (Select Producto From TProductosAut Where NumRegistro = @NumDesp and TipoRegistro = 'D'))"
                ' The adapter from the authorized-products query is reused by changing only its
                ' text, so its @NumDesp parameter carries over.
                Var_Adaptador.SelectCommand.CommandText = Var_Instruccion
                Var_Adaptador.Fill(Var_ds, "TProductos")
                ProductosDisp.DataTextField = "Descripcion"
                ProductosDisp.DataValueField = "Producto"
                ProductosDisp.DataSource = Var_ds.Tables("TProductos").DefaultView
                ProductosDisp.DataBind()
            Catch
                Var_Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=28&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
            End Try
            ' Closed here after the last query; the error paths above close it before redirecting.
            Var_Conexion.Close()
            '-----------------------------------------------------------------------------------------------------------
            LSemana2.Text = "Dias Autorizados Semanal"
            ' Labels for the weekly, monthly and hours panels are set only on first load and then
            ' persist through view state.
            LMes2.Text = "Dias Autorizados Mensual"
            LHoras1.Text = "Horas Autorizadas"

            CNumDespachador.Text = Request("NumDespachador")

            ' Cancel navigates on the client with the current hidden idenvalidar value and opcion
            ' 22, the same privilege checked above.
            BtnCancelar.Attributes("onclick") = "location='/privivan/despachadores/listar_despachadores.aspx?opcion=22&idenvalidar='+document.forma.idenvalidar.value;"
        End If
    End Sub

    ''' <summary>
    ''' Saves the edited dispatcher inside one transaction. It reads the stored identifier,
    ''' reassigns identifiers if it changed, updates the dispatcher row, syncs authorized products,
    ''' logs to TBitacora, commits and then redirects. All statements share one command whose
    ''' parameters accumulate, so each name is added once and later statements reuse earlier ones.
    ''' Every failure rolls back, closes the connection and redirects to the error page with its own
    ''' code.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        'Declaraciones
        Dim Var_Conexion As SqlConnection = Nothing
        Dim Var_ConexionComm As New SqlCommand
        Dim Var_BD As String = Application("Conexion")
        Dim Var_Instruccion As String = ""
        Dim Var_IdentificadorAnt As String = ""
        Dim Var_i As Integer
        Dim Var_ProductosAut As Array
        ' The transaction is attached to the shared command, so every statement below runs inside
        ' it and is undone by any Rollback.
        Dim Var_Transaction As SqlTransaction = Nothing
        Dim Var_DR As SqlDataReader = Nothing
        ' Built from the checkboxes in the same layout Page_Load parses.
        Dim Var_OpcionesKioscoTodos As String = ""

        'Abre la Conexión
        Try
            Var_Conexion = New SqlConnection(Var_BD)
            Var_Conexion.Open()
            Var_Transaction = Var_Conexion.BeginTransaction
            Var_ConexionComm.Connection = Var_Conexion
            Var_ConexionComm.Transaction = Var_Transaction
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Builds a 10-character flag string with one position per checkbox; positions without a
        ' checkbox get "0". For example, three items with the first and third checked give
        ' "1010000000".
        For Var_i = 1 To 10
            If ChkOpcionesKiosco.Items.Count >= Var_i Then
                If ChkOpcionesKiosco.Items(Var_i - 1).Selected Then
                    Var_OpcionesKioscoTodos = Var_OpcionesKioscoTodos & "1"
                Else
                    Var_OpcionesKioscoTodos = Var_OpcionesKioscoTodos & "0"
                End If
            Else
                Var_OpcionesKioscoTodos = Var_OpcionesKioscoTodos & "0"
            End If
        Next

        'Obtiene  el identificador anterior del despachador---------------------------------------------------------------------------
        Var_Instruccion = "Select Identificador From TDespachadores Where NumDesp = @NumDesp"

        ' @NumDesp and @Identificador are added once here and reused by the identifier updates,
        ' the dispatcher update, the product sync and the log insert.
        Var_ConexionComm.Parameters.AddWithValue("@NumDesp", CNumDespachador.Text)
        Var_ConexionComm.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
        Var_ConexionComm.CommandTimeout = TimeOutCommand
        Var_ConexionComm.CommandText = Var_Instruccion
        ' Reads the currently stored identifier so the change check does not depend on the hidden
        ' field posted by the client.
        Var_DR = Var_ConexionComm.ExecuteReader
        Var_DR.Read()

        Try
            ' No row means the dispatcher no longer exists; Item throws and the redirect with code
            ' 163 says it was probably deleted.
            Var_IdentificadorAnt = Var_DR.Item("Identificador")
        Catch
            Var_DR.Close()
            Var_Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=163&ref=" + CNumDespachador.Text + "&ref2=Probablemente haya sido Borrado&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
        End Try

        Var_DR.Close()

        ' Identifier assignments are touched only when the text box differs from the stored value;
        ' otherwise the update below rewrites the same identifier.
        If Var_IdentificadorAnt <> CIdentificador.Text Then
            'Revisa que encuentre el identificador en la gasolinera----------------------------------------------------
            Try
                ' The new identifier must exist with TLocalizacionId of 1 or less; when no row is
                ' found, Item throws and code 359 is returned before anything has been written.
                Var_Instruccion = "Select * From TIdentificadores Where TLocalizacionId<=1 and Identificador=@Identificador"
                Var_ConexionComm.CommandTimeout = TimeOutCommand
                Var_ConexionComm.CommandText = Var_Instruccion
                Var_DR = Var_ConexionComm.ExecuteReader
                Var_DR.Read()
                Var_Instruccion = Var_DR.Item("Identificador")
                Var_DR.Close()
            Catch
                Var_Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=359&ref=" + CIdentificador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
            End Try
            '-----------------------------------------------------------------------------------------------------------
            'Actualiza Identificadores Nuevo
            '                                       1         2            3                   4
            '   Pone identificadores en estado:     Asignado, Por Asignar, Despachado en Linea, Despachado en Local
            '----------------------------------------------------------------------------------------------------
            Try
                Var_ConexionComm.CommandTimeout = TimeOutCommand
                ' The new identifier is assigned to this dispatcher with TLocalizacionId 4, the
                ' last state in the legend above.
                Var_ConexionComm.CommandText = "Update TIdentificadores set NumProp = @NumDesp, TLocalizacionId = 4 " _
                                             & "Where Identificador = @Identificador and Identificador <> '0000000000000000'"
                Var_ConexionComm.ExecuteNonQuery()
            Catch
                Var_Transaction.Rollback()
                Var_Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=372&ref=" + CIdentificador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
            End Try
            '-------------------------------------------------------------------------------
            '-------------------------------------------------------------------------------
            'Actualiza Identificadores Anterior
            '                                       1         2            3                   4
            '   Pone identificadores en estado:     Asignado, Por Asignar, Despachado en Linea, Despachado en Local
            '----------------------------------------------------------------------------------------------------
            Try
                Var_ConexionComm.CommandTimeout = TimeOutCommand
                ' The previous identifier is trimmed before binding and released back to NumProp 0
                ' and TLocalizacionId 0.
                Var_ConexionComm.Parameters.AddWithValue("@IdentificadorAnt", Trim(Var_IdentificadorAnt))
                Var_ConexionComm.CommandText = "Update TIdentificadores set NumProp = 0, TLocalizacionId = 0 Where Identificador = @IdentificadorAnt and Identificador <> '0000000000000000'"
                Var_ConexionComm.ExecuteNonQuery()
            Catch
                Var_Transaction.Rollback()
                Var_Conexion.Close()
                ' The error reference uses the hidden previous identifier and the CLocalizacion
                ' field.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=374&ref=" + CIdentificadorAnt.Value + "&ref2=" + CLocalizacion.Value + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
            End Try
            '-------------------------------------------------------------------------------
        End If

        'Actualiza Despachador
        '----------------------------------------------------------------------------------------------------
        Try
            ' The remaining update values are added to the same command that already holds
            ' @NumDesp and @Identificador.
            Var_ConexionComm.Parameters.AddWithValue("@Nombre", CNombre.Text)
            Var_ConexionComm.Parameters.AddWithValue("@SobreNombre", CSobreNombre.Text)
            ' Both limits are parsed with the invariant culture, so "1500.50" becomes 1500.5; text
            ' that cannot be parsed throws, which rolls back with code 243.
            Var_ConexionComm.Parameters.AddWithValue("@CargaMax", Decimal.Parse(CCargaMax.Text, System.Globalization.CultureInfo.InvariantCulture))
            Var_ConexionComm.Parameters.AddWithValue("@CreditoMax", Decimal.Parse(CCreditoMax.Text, System.Globalization.CultureInfo.InvariantCulture))
            Var_ConexionComm.Parameters.AddWithValue("@EstadoOper", CEstadoOper.SelectedItem.Value.ToString)
            ' The date is sent as text; the SET DATEFORMAT dmy at the start of the batch makes the
            ' server read its first number as the day.
            Var_ConexionComm.Parameters.AddWithValue("@FechaCaducidad", CFechaCaducidad.Value)
            Var_ConexionComm.Parameters.AddWithValue("@DiasAutSem", VarDiasAutorizadosSemanal.Value.ToString)
            Var_ConexionComm.Parameters.AddWithValue("@DiasAut", VarDiasAutorizadosMensual.Value.ToString)
            Var_ConexionComm.Parameters.AddWithValue("@HorasAut", VarHorasAutorizadas.Value.ToString)
            Var_ConexionComm.Parameters.AddWithValue("@OpcionesKiosco", Var_OpcionesKioscoTodos)
            ' TipoVenta is written only when the combo was shown, matching the column choice made
            ' in Page_Load.
            If CTipoVenta.Visible Then
                Var_ConexionComm.Parameters.AddWithValue("@TipoVenta", CTipoVenta.SelectedItem.Value.ToString)
                Var_Instruccion = "Set DateFormat dmy " _
                                  & "Update TDespachadores set  Identificador = @Identificador, Nombre = @Nombre, " _
                                  & "SobreNombre = @SobreNombre, " _
                                  & "CargaMax= @CargaMax, " _
                                  & "CreditoMax = @CreditoMax, EstadoOper = @EstadoOper, " _
                                  & "FechaCaducidad = @FechaCaducidad, " _
                                  & "DiasAutSem = @DiasAutSem, " _
                                  & "DiasAut = @DiasAut, " _
                                  & "HorasAut = @HorasAut, " _
                                  & "OpcionesKiosco = @OpcionesKiosco, TipoVenta = @TipoVenta" _
                                  & " Where NumDesp = @NumDesp"
            Else
                Var_Instruccion = "Set DateFormat dmy " _
                                  & "Update TDespachadores set  Identificador = @Identificador, Nombre = @Nombre, " _
                                  & "SobreNombre = @SobreNombre, " _
                                  & "CargaMax= @CargaMax, " _
                                  & "CreditoMax = @CreditoMax, EstadoOper = @EstadoOper, " _
                                  & "FechaCaducidad = @FechaCaducidad, " _
                                  & "DiasAutSem = @DiasAutSem, " _
                                  & "DiasAut = @DiasAut, " _
                                  & "HorasAut = @HorasAut, " _
                                  & "OpcionesKiosco = @OpcionesKiosco" _
                                  & " Where NumDesp = @NumDesp"

            End If
            Var_ConexionComm.CommandTimeout = TimeOutCommand
            Var_ConexionComm.CommandText = Var_Instruccion
            Var_ConexionComm.ExecuteNonQuery()
        Catch
            Var_Transaction.Rollback()
            Var_Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=243&ref=" + CNumDespachador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
        End Try
        'Actualiza la tabla de productos autorizados para las terminales activas
        'Let's first insert the products that are authorized
        Dim Var_ProductosAutStr, Var_ProductosAntArr As String
        Dim Var_ParametrosProd As String = ""
        ' The authorized list gets one comma between entries, and the stored list gets a comma
        ' after each entry.
        Var_ProductosAutStr = New String("")
        Var_ProductosAntArr = New String("")

        ' The posted selections arrive as one comma-separated value and are split into product
        ' codes.
        If Request("ProductosAut") <> "" Then
            Var_ProductosAut = Split(Request("ProductosAut"), ",") 'Guardando los nuevos productos que autorice
        Else
            ' An empty array stands for no selection, which leads to deleting every authorized
            ' product below.
            Var_ProductosAut = Array.CreateInstance(GetType(Int32), 0)
        End If

        Var_Instruccion = "Select Producto From TProductosAut Where TipoRegistro = 'D' and NumRegistro = @NumDesp"
        Var_ConexionComm.CommandTimeout = TimeOutCommand
        Var_ConexionComm.CommandText = Var_Instruccion
        Var_DR = Var_ConexionComm.ExecuteReader
        While Var_DR.Read
            ' Producto is read as a 16-bit integer, and each code is followed by a comma.
            Var_ProductosAntArr = Var_ProductosAntArr & Var_DR.GetInt16(0).ToString & ","
        End While
        ' The leading comma wraps every code in commas, so the stored codes 3 and 7 become
        ' ",3,7,".
        Var_ProductosAntArr = "," & Var_ProductosAntArr
        Var_DR.Close()
        If Var_ProductosAut.Length <> 0 Then
            For Var_i = 0 To Var_ProductosAut.Length - 1
                ' Each posted code gets its own parameter @Producto0, @Producto1 and so on, even
                ' when it is not inserted, because the delete below lists them all.
                Var_ConexionComm.Parameters.AddWithValue("@Producto" & Var_i, Var_ProductosAut.GetValue(Var_i).ToString)
                ' Searching for the code wrapped in commas keeps 1 from matching 12. Example:
                ' posted 7 and 9 against ",3,7," inserts only 9.
                If InStr(Var_ProductosAntArr, "," & Var_ProductosAut(Var_i).ToString & ",") = 0 Then
                    Try
                        Var_ConexionComm.CommandTimeout = TimeOutCommand
                        ' The values follow column order: 'D' as TipoRegistro, the dispatcher
                        ' number and the product.
                        Var_ConexionComm.CommandText = "Insert Into TProductosAut Values ('D',@NumDesp,@Producto" & Var_i & ")"
                        Var_ConexionComm.ExecuteNonQuery()
                    Catch
                        Var_Transaction.Rollback()
                        Var_Conexion.Close()
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=1190&ref=" + Var_ProductosAut.GetValue(Var_i).ToString + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
                    End Try
                End If
                If Var_ProductosAutStr <> "" Then
                    Var_ProductosAutStr = Var_ProductosAutStr & ","
                End If
                Var_ProductosAutStr = Var_ProductosAutStr & Var_ProductosAut.GetValue(Var_i).ToString
                If Var_ParametrosProd <> "" Then
                    Var_ParametrosProd = Var_ParametrosProd & ","
                End If
                ' The parameter list becomes "@Producto0,@Producto1" and so on for the Not In
                ' clause below.
                Var_ParametrosProd = Var_ParametrosProd & "@Producto" & Var_i
            Next
        End If
        ' With nothing posted, every authorized product of this dispatcher is deleted.
        If Var_ProductosAut.Length = 0 Then
            Try
                Var_ConexionComm.CommandTimeout = TimeOutCommand
                Var_ConexionComm.CommandText = "Delete TProductosAut Where TipoRegistro = 'D' and NumRegistro = @NumDesp"
                Var_ConexionComm.ExecuteNonQuery()
            Catch
                Var_Transaction.Rollback()
                Var_Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=209&ref=1&ref2=" + CNumDespachador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
            End Try
        Else
            Try
                Var_ConexionComm.CommandTimeout = TimeOutCommand
                ' Rows not in the posted list are deleted. Continuing the example, 3 is removed, 7
                ' is kept and 9 was inserted above.
                Var_ConexionComm.CommandText = "Delete TProductosAut Where TipoRegistro = 'D' and Producto Not In (" & Var_ParametrosProd & ") and NumRegistro = @NumDesp"
                Var_ConexionComm.ExecuteNonQuery()
            Catch
                Var_Transaction.Rollback()
                Var_Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=209&ref=" + Var_ProductosAutStr + "&ref2=" + CNumDespachador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
            End Try
        End If
        ' The reader was already closed after building the stored list.
        Var_DR.Close()
        '----------------------------------------------------------------------------------
        'Actualiza la tabla de Bitacora

        Try
            Var_Instruccion = "Insert Into TBitacora (NumUsuario, NumDespachador, Descripcion) " _
                            & "Values (@NumUsuario,@NumDesp,@Descripcion)"
            Var_ConexionComm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The name is cut to 38 characters, so with the 22-character prefix the description is
            ' at most 60 characters.
            Var_ConexionComm.Parameters.AddWithValue("@Descripcion", "Modif de Despachador: " & Left(CNombre.Text, 38))

            Var_ConexionComm.CommandTimeout = TimeOutCommand
            Var_ConexionComm.CommandText = Var_Instruccion
            Var_ConexionComm.ExecuteNonQuery()
        Catch
            Var_Transaction.Rollback()
            Var_Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Modificar Despachador: " + CNombre.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
        End Try
        '----------------------------------------------------------------------------------

        Try
            ' The commit makes every change above permanent at once. If it fails, the transaction
            ' is rolled back with code 148, and the Finally closes the connection in both cases.
            Var_Transaction.Commit()
        Catch
            Var_Transaction.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=148&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Var_Instruccion))
        Finally
            'Let me close the Conection
            Var_Conexion.Close()
            Var_Conexion = Nothing
        End Try

        'Direccion de la pagina cuando acaba---------------------
        Select Case Request("tipo")
            ' Callers passing tipo 3 return to the identifiers catalog; all others return to the
            ' dispatcher list with the validated session identifier and this dispatcher's number.
            Case "3"    '3 - Del catalogo de Gasolinera
                Response.Redirect("/privivan/gasolinera/consultas/identificadores/identificadores.aspx")
            Case Else
                Response.Redirect("/privivan/despachadores/listar_despachadores.aspx?opcion=22&idenvalidar=" & idenvalidar.Value & "&NumDespachador=" & CNumDespachador.Text)
        End Select

    End Sub

    ''' <summary>
    ''' Reads an identifier in mode 2, using the posted idenvalidar hidden field and idenvalidar2,
    ''' and puts it into the text box. Nothing is saved until BtnAceptar_Click, which then treats it
    ''' as a changed identifier.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        'Llama la lectura de Identificadores y regresa el que sea-
        Try
            CIdentificador.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '---------------------------------------------------------
    End Sub
End Class
