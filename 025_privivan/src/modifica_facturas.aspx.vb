Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web.UI

Partial Public Class modifica_facturas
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
    ''' Runs on every request, postbacks included: it refreshes the session identifiers and checks
    ''' permission 81 before any event handler can act. The first Try stores the identifier from
    ''' Identificador in Session("idenvalidar") and copies it into a hidden field so that it travels
    ''' with the page. Any failure sends the user to the error page named in
    ''' Application("PaginaError").
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Session("adaptador") is a copy of Session("IDSession"). Both queries on first load
            ' use it to find this workstation's row in TEstacionesTrabajo by its Identificador
            ' column.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim rad As New ClassSelvoto
        ' Permiso answers with a code. 0 and -1 send the user to the error page, 2 sends them to
        ' the operations page with a suspension message, and 1 shows the user's nickname and
        ' number. Any other value matches no case, and the page carries on without a redirect.
        Select Case rad.Permiso(Application("Conexion"), Session("idenvalidar"), 81)
            Case 0  'No existe permiso o hay un error
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'No tiene el Privilegio
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Modificacion de Facturas"
                Session("mensaje3") = "Opcion: Cancelar Facturas"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = rad.SobreNombre
                CNumUsuario.Text = rad.NumUsuario
            Case 2  'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' The series list and the IVA rate are loaded only on the first request. Later postbacks,
        ' such as the search and change buttons, read CNumSerie and CIVA as they stand on the
        ' page.
        If Not Page.IsPostBack Then    'si es la primera vez que se carga la forma
            Dim Comando As System.Data.SqlClient.SqlCommand
            Dim Conn As System.Data.SqlClient.SqlConnection = Nothing
            Comando = New System.Data.SqlClient.SqlCommand
            Dim DReader As System.Data.SqlClient.SqlDataReader = Nothing
            Dim Consulta As String = ""
            Dim CadenaConexion As String = Application("Conexion")

            ' crear Conexion y command
            Try
                Conn = New System.Data.SqlClient.SqlConnection(CadenaConexion) 'Se le manda la cadena de conexion
                Conn.Open()     ' Abriendo la conexion
                Comando.Connection = Conn   'Relacionando la conexion con el command
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Consultar las Series de Facturas que maneja
            ' esta Estacion de Trabajo Actual
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Try
                ' Fills the series drop-down with every series in TSeriesFact that belongs to this
                ' workstation. Each entry's text is the description joined to its current invoice
                ' counter, and its value is NumSerie, which BtnBuscar_Click later passes to
                ' BuscaFact.
                Consulta = "Select NumSerie, Descripcion = Descripcion+Str(NumFacturaSerie) From TSeriesFact Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = '" & adaptador.Value.ToString & "')"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = Consulta
                DReader = Comando.ExecuteReader     'Relacionando el DataReader al command
                CNumSerie.DataTextField = "Descripcion"
                CNumSerie.DataValueField = "NumSerie"
                CNumSerie.DataSource = DReader
                CNumSerie.DataBind()
            Catch
                Conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=19&ref=" + adaptador.Value.ToString + "&error=" + QuitarCambioDeLinea(Err.Description, Consulta))
            Finally
                ' The reader is closed here so the same command and connection can run the next
                ' query. If the reader was never opened it stays Nothing, and the check avoids
                ' calling Close on it.
                If DReader IsNot Nothing Then DReader.Close()
            End Try
            Try
                ' Picks the series recorded as NumSerie1 for this workstation, together with the
                ' IVA of the station that owns it. Only the first row is read. If no row comes
                ' back, reading the columns throws and the Catch sends the user to the error page.
                Consulta = "Select NumSerie, NumFacturaSerie, IVA = (Select IVA From TEstaciones Where NumEs = TSeriesFact.NumEs)  From TSeriesFact " & _
                ("Where NumSerie in (Select NumSerie1 From TEstacionesTrabajo Where Identificador = '" + Session("adaptador") + "')")
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = Consulta
                DReader = Comando.ExecuteReader     'Relacionando el DataReader al command
                DReader.Read()
                ' FindByValue returns Nothing when the series is not in the list. IndexOf then
                ' gives -1, which leaves no item selected rather than throwing.
                CNumSerie.SelectedIndex = CNumSerie.Items.IndexOf(CNumSerie.Items.FindByValue(DReader("NumSerie")))
                ' CIVA holds the tax percentage. BuscaFact later uses it to split totals, so it
                ' must be filled before any search runs.
                CIVA.Text = DReader("IVA")
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=19&ref=" + adaptador.Value.ToString + "&error=" + QuitarCambioDeLinea(Err.Description, Consulta))
            Finally
                DReader.Close()
                Conn.Close()
                Conn = Nothing
            End Try
            ' Pressing a key in either text box calls the client function submitbuscar with the
            ' name of the button to trigger. This lets the folio box and the search box act
            ' through their buttons.
            CNumFacturaNuevo.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnCambiarFolio');")
            CBusquedaFact.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');")
        End If

    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        ' An empty box does nothing. Text that is not a whole number makes CInt throw, and nothing
        ' in this handler catches that.
        If CBusquedaFact.Text <> "" Then
            BuscaFact(CInt(CBusquedaFact.Text), CInt(CNumSerie.SelectedItem.Value))
        End If
    End Sub


    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub



    ''' <summary>
    ''' Loads one invoice, chosen by number and series, into the labels and opens its detail panel.
    ''' It then decides whether the folio may be changed by checking the permission that matches the
    ''' invoice type. Bandera records the outcome: "0" not found, "1" found, "2" found and a
    ''' permission answer given, "" credit invoice without permission.
    ''' </summary>
    Protected Sub BuscaFact(ByVal NumFactura As Integer, ByVal NumSerie As Integer)
        Dim Comando As System.Data.SqlClient.SqlCommand
        Dim Conn As System.Data.SqlClient.SqlConnection = Nothing
        Comando = New System.Data.SqlClient.SqlCommand
        Dim DReader As System.Data.SqlClient.SqlDataReader = Nothing
        Dim CadenaConexion As String = Application("Conexion")
        Dim Consulta As String = ""
        Try
            Conn = New System.Data.SqlClient.SqlConnection(CadenaConexion) 'Se le manda la cadena de conexion
            Conn.Open()     ' Abriendo la conexion
            Comando.Connection = Conn   'Relacionando la conexion con el command
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' Company name, address, city with state description, and RFC all come from TEmpresas
            ' through subqueries on the invoice's NumEmpresa. The rest comes straight from
            ' TFacturas.
            Consulta = "Select 	RazonSocial = (Select RazonSocial From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " & _
            "Direccion = (Select Direccion+ ' Col.:' +Colonia From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " & _
            "Ciudad = (Select Ciudad + (Select Descripcion From TEstados Where Estado = TEmpresas.Estado) From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), " & _
            "RFC = (Select RFC From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), Fecha_Emision, Monto, NumFactura, NumSerie, TipoFactura From TFacturas Where NumFactura = " & NumFactura.ToString() & " and NumSerie = " & NumSerie.ToString()
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Consulta
            DReader = Comando.ExecuteReader     'Relacionando el DataReader al command
            ' The result of Read is not checked. When no invoice matches, the first column access
            ' throws, and the outer Catch shows PanelNo instead of Panel.
            DReader.Read()
            LRazonSocial.Text = DReader("RazonSocial")
            LDireccion.Text = DReader("Direccion")
            LCiudad.Text = DReader("Ciudad")
            LRFC.Text = DReader("RFC")
            LFecha_Emision.Text = DReader("Fecha_Emision")
            LNumFactura.Text = DReader("NumFactura")

            ' The old number and series are kept in their own controls, because
            ' BtnCambiarFolio_Click uses them as the key of the rows it renumbers. The suggested
            ' new folio is the old one plus one, so 250 becomes 251.
            CNumFacturaAnt.Text = DReader("NumFactura")
            CNumFacturaNuevo.Text = (CInt(DReader("NumFactura")) + 1).ToString()
            CNumSerieAnt.Text = DReader("NumSerie")
            CTipoFactura.Text = DReader("TipoFactura")
            LTotal.Text = DReader("Monto")
            LSubtotal.Text = LTotal.Text / (1 + (CIVA.Text / 100))
            LIVA.Text = LTotal.Text - LSubtotal.Text
            ' Formatting happens only after both derived values are computed. The division above
            ' needs the plain numeric text, not currency strings.
            LTotal.Text = FormatCurrency(LTotal.Text, 2)
            LSubtotal.Text = FormatCurrency(LSubtotal.Text, 2)
            LIVA.Text = FormatCurrency(LIVA.Text, 2)
            DReader.Close()
            Panel.Visible = True
            PanelNo.Visible = False
            Bandera.Value = "1"
            Try
                ' The item query is built only when CIVA holds nothing but digits. Otherwise Exit
                ' Try skips binding the item grid, while the rest of the method still runs.
                If Not System.Text.RegularExpressions.Regex.IsMatch(CIVA.Text, "^[0-9]*$") Then Exit Try
                ' The 100.0 forces decimal division in SQL. With 16/100 the server would do
                ' integer division and return 0, so prices would not be reduced by the tax.
                Consulta = "Select Cantidad = Volumen, Descripcion, Precio = Precio/(1 + " & CIVA.Text & "/100.0), " & _
                "Monto = Monto/(1 + " & CIVA.Text & "/100.0) From TArticulosFactura Where NumFactura = " & NumFactura.ToString() & " and NumSerie = " & NumSerie.ToString()
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = Consulta
                DReader = Comando.ExecuteReader     'Relacionando el DataReader al command
                DatosFactura.DataSource = DReader
                DatosFactura.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" + "&error=" + QuitarCambioDeLinea(Err.Description, Consulta))
            End Try
            ' The invoice type selects which permission is checked: 75 for type "1", 77 for types
            ' "2" and "4". For any other type, the change button keeps whatever Enabled state it
            ' had and Bandera stays "1".
            Select Case CTipoFactura.Text
                Case "1" 'Es Factura de Contado
                    Dim rad As New ClassSelvoto
                    Select Case rad.Permiso(Application("Conexion"), Session("idenvalidar"), 75)
                        Case 0  ' Error al buscar Permiso o Error General
                            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
                        Case -1 ' No tiene Permiso
                            Mensaje.alert("Este Usuario no puede modificar esta Factura ya que es una Factura de Debito")
                            BtnCambiarFolio.Enabled = False
                            Bandera.Value = "2"
                        Case 1
                            Mensaje.alert("Esta Factura es de Debito, si es modificada puediera ser que tenga Problemas para localizarla despues")
                            BtnCambiarFolio.Enabled = True
                            Bandera.Value = "2"
                    End Select
                Case "2", "4"   'Es MB, o MB-Externa
                    Dim rad As New ClassSelvoto
                    Select Case rad.Permiso(Application("Conexion"), Session("idenvalidar"), 77)
                        Case 0  ' Error al buscar Permiso o Error General
                            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
                        Case -1 ' No tiene Permiso
                            Mensaje.alert("Este Usuario no puede modificar esta Factura ya que es una Factura de Credito")
                            BtnCambiarFolio.Enabled = False
                            Bandera.Value = ""
                        Case 1
                            Mensaje.alert("Esta Factura es de Credito, si es modificada puediera ser que tenga Problemas para localizarla despues")
                            BtnCambiarFolio.Enabled = True
                            Bandera.Value = "2"
                    End Select

            End Select
        Catch
            ' This handler runs for any failure in the lookup, including an invoice that does not
            ' exist. It hides the detail panel, shows the not-found panel, and resets Bandera to
            ' "0".
            Panel.Visible = False
            PanelNo.Visible = True
            Bandera.Value = "0"
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers an invoice by running three updates, on TFacturas, TArticulosFactura and TMovs,
    ''' inside one transaction. An invoice, its items and its movements therefore either all move to
    ''' the new folio or none do. Each failure rolls back through Deshacer before redirecting to the
    ''' error page.
    ''' </summary>
    Private Sub BtnCambiarFolio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCambiarFolio.Click
        Dim Comando As System.Data.SqlClient.SqlCommand
        Dim Conn As System.Data.SqlClient.SqlConnection = Nothing
        Comando = New System.Data.SqlClient.SqlCommand
        Dim Transaction As System.Data.SqlClient.SqlTransaction = Nothing
        Dim CadenaConexion As String = Application("Conexion")
        Dim Consulta As String = ""
        Try
            Conn = New System.Data.SqlClient.SqlConnection(CadenaConexion) 'Se le manda la cadena de conexion
            Conn.Open()     ' Abriendo la conexion
            Transaction = Conn.BeginTransaction()
            Comando.Connection = Conn   'Relacionando la conexion con el command
            ' A SqlCommand that runs on a connection with an open transaction must carry that
            ' transaction. Without it, ExecuteNonQuery throws.
            Comando.Transaction = Transaction
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' Actualizar el Numero de Factura en Todas las Tablas del Sistema
        Try
            ' The three parameters are added only once. All three updates reuse them because they
            ' run on the same Comando, so every table is keyed by the same old number and series.
            Comando.Parameters.AddWithValue("@NumFacturaNuevo", CInt(CNumFacturaNuevo.Text))
            Comando.Parameters.AddWithValue("@NumFacturaAnt", CInt(CNumFacturaAnt.Text))
            Comando.Parameters.AddWithValue("@NumSerieAnt", CInt(CNumSerieAnt.Text))
            Consulta = "Update TFacturas Set NumFactura = @NumFacturaNuevo Where NumFactura = @NumFacturaAnt and NumSerie = @NumSerieAnt"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Consulta
            Comando.ExecuteNonQuery()
        Catch
            Deshacer(Transaction, Conn)
            ' Any failure of this first update is reported to the user as a duplicate of the new
            ' folio number. The real error text is passed along in the error parameter.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=El No. de Factura Nuevo que quiere asignar ya Existe, por esta razon no puede ser modificado&error=" + QuitarCambioDeLinea(Err.Description, Consulta))
        End Try
        Try
            Consulta = "Update TArticulosFactura Set NumFactura = @NumFacturaNuevo Where NumFactura = @NumFacturaAnt and NumSerie = @NumSerieAnt"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Consulta
            Comando.ExecuteNonQuery()
        Catch
            Deshacer(Transaction, Conn)
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" + "&error=" + QuitarCambioDeLinea(Err.Description, Consulta))
        End Try
        Try
            Consulta = "Update TMovs Set NumFactura = @NumFacturaNuevo Where NumFactura = @NumFacturaAnt and NumSerie = @NumSerieAnt"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = Consulta
            Comando.ExecuteNonQuery()
        Catch
            Deshacer(Transaction, Conn)
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" + "&error=" + QuitarCambioDeLinea(Err.Description, Consulta))
        End Try
        Try
            ' Nothing is saved until this commit. If it fails, the rollback discards all three
            ' updates.
            Transaction.Commit()
        Catch
            Transaction.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" + "&error=" + QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
        ' After a successful change, the search box is cleared and both panels are hidden. The
        ' user has to search again to see the invoice under its new number.
        CBusquedaFact.Text = ""
        Bandera.Value = "0"
        Panel.Visible = False
        PanelNo.Visible = False
    End Sub

    ''' <summary>
    ''' Rolls back, then closes the connection. Errors from Rollback are swallowed, for example when
    ''' the transaction no longer exists, so the connection is closed in every case.
    ''' </summary>
    Private Sub Deshacer(ByVal Transaction As System.Data.SqlClient.SqlTransaction, ByVal Conn As System.Data.SqlClient.SqlConnection)
        Try
            Transaction.Rollback()
        Catch
        End Try
        Conn.Close()
    End Sub

End Class
