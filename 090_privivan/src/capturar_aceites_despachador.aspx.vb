Imports System.Web.UI.WebControls

Public Class capturar_aceites_despachador
    Inherits System.Web.UI.Page

    Protected WithEvents Mensaje As BunnyBear.msgBox
    ''' <summary>
    ''' Hidden field filled in Page_Load with the identifier also kept in Session("idenvalidar"), so
    ''' the rendered form carries the same value.
    ''' </summary>
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents CTotal As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDineroAUX As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' CCantidadAlmacenes, CCantidadOriginal and CCantidad all start from the same rounded money
    ''' total of the first money grid.
    ''' </summary>
    Protected WithEvents CCantidadAlmacenes As System.Web.UI.WebControls.TextBox
    Protected WithEvents CCantidadOriginal As System.Web.UI.WebControls.TextBox
    Protected WithEvents CCantidadOriginal2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents CMontoInicial As System.Web.UI.WebControls.TextBox
    Protected WithEvents CMontoInicial2 As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Second-grid counterpart: CCantidadAlmacenes2, CCantidadOriginal2 and CCantidad2 start from
    ''' the rounded total of the second money grid.
    ''' </summary>
    Protected WithEvents CCantidadAlmacenes2 As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Keeps the cash amount read on the first load, next to CEfectivo, which the browser shows as
    ''' read-only.
    ''' </summary>
    Protected WithEvents CEfectivoANT As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CEfectivoANT2 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtTotalContado As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Running total of the CMonto boxes of the first product grid; Page_Load adds each amount to
    ''' whatever text the box already holds.
    ''' </summary>
    Protected WithEvents txtTotalAceites As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' CNumDespachador and CNumCorteTurno are copied from the query string on the first load, and
    ''' every query and stored procedure call on this page uses them as its key.
    ''' </summary>
    Protected WithEvents CNumDespachador As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumCorteTurno As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' User number returned by the permission check, written to TBitacora by both money-saving
    ''' methods.
    ''' </summary>
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTotalCredito As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTotalDebito As System.Web.UI.WebControls.TextBox
    Protected WithEvents CTotalContado As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDespachadores As System.Web.UI.WebControls.TextBox
    Protected WithEvents CRAS As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Holds one character of the station options; RecibirAceites compares it with "0" to choose
    ''' which stored procedure to call.
    ''' </summary>
    Protected WithEvents CManejoExhibidores As System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents LDescripcion As System.Web.UI.WebControls.Label
    Protected WithEvents LFecha As System.Web.UI.WebControls.Label
    Protected WithEvents LNombre As System.Web.UI.WebControls.Label
    Protected WithEvents LFechaIni As System.Web.UI.WebControls.Label
    Protected WithEvents LSobreNombre As System.Web.UI.WebControls.Label
    Protected WithEvents LFechaFin As System.Web.UI.WebControls.Label
    Protected WithEvents LVentasBasadasTicket As System.Web.UI.WebControls.Label
    Protected WithEvents LVentasEmpresas As System.Web.UI.WebControls.Label
    Protected WithEvents LExhibidorProductos As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Exhibitor number read back from the product grid or set to 1; RecibirAceites passes it to
    ''' the stored procedure when CManejoExhibidores is "0".
    ''' </summary>
    Protected WithEvents LNumExhibidorProductos As System.Web.UI.WebControls.Label
    Protected WithEvents LinkReporte As System.Web.UI.WebControls.HyperLink
    ''' <summary>
    ''' Shown only when the user holds both the money and the product permissions and the RAS check
    ''' on the first load passes; BtnRecibir_Click reads its visibility.
    ''' </summary>
    Protected WithEvents CambiarRAS As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DatosDetallesProductos As System.Web.UI.WebControls.DataGrid
    Protected WithEvents DatosDetallesDinero As System.Web.UI.WebControls.DataGrid
    Protected WithEvents CEfectivo As System.Web.UI.WebControls.TextBox
    Protected WithEvents CCantidad As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDiferencia As System.Web.UI.WebControls.TextBox
    Protected WithEvents Comparevalidator1 As System.Web.UI.WebControls.CompareValidator
    Protected WithEvents BtnRecibir As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancela As System.Web.UI.WebControls.Button
    Protected WithEvents Completo As System.Web.UI.HtmlControls.HtmlTableRow
    ''' <summary>
    ''' Made visible on the first load when the RAS sum differs from the row count; BtnRecibir_Click
    ''' reads it to choose the redirect.
    ''' </summary>
    Protected WithEvents LMensaje As System.Web.UI.WebControls.Label
    Protected WithEvents DatosDetallesProductos2 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents DatosDetallesDinero2 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents CEfectivo2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents CCantidad2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents CDiferencia2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Comparevalidator2 As System.Web.UI.WebControls.CompareValidator
    Protected WithEvents BtnRecibir2 As System.Web.UI.WebControls.Button
    Protected WithEvents BtnEspere2 As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancela2 As System.Web.UI.WebControls.Button
    Protected WithEvents Simplificados As System.Web.UI.HtmlControls.HtmlTableRow
    ''' <summary>
    ''' Page_Load hides rows 5 and 6 of this table by index, so reordering its rows in the markup
    ''' changes what gets hidden.
    ''' </summary>
    Protected WithEvents T1 As System.Web.UI.HtmlControls.HtmlTable
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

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
    ''' Runs on every request: it refreshes the session identifier and re-checks the three
    ''' permissions first; only the first request loads the shift header, the sales totals and the
    ''' four grids over one SQL connection, and on postbacks the click handlers read the grids as
    ''' posted back.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página

        Const cBusquedaDinero As Integer = 116 'Variable con el cual saber si tiene que ver el corte de dinero
        Const cBusquedaProducto As Integer = 118 'Variable con el cual saber si tiene que ver el corte de productos

        Dim ConCorteDinero As Boolean
        Dim ConCorteProductos As Boolean

        ' Any failure while computing the identifier sends the user to the error page with code
        ' 1100; Response.Redirect ends the request, so nothing below runs.
        Try
            ' The LID string is derived from the client's REMOTE_ADDR and kept in the session.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables.Item("REMOTE_ADDR"))
            ' The result is stored in the session and then in the hidden field idenvalidar; the
            ' posted idenvalidar2 value is one of its inputs.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Se verifica si tiene permiso el usuario para editar el corte de turno
        Dim Privilegios As New ClassSelvoto

        ' Edit permission gates the whole page: results 0, -1 and 2 redirect away, and 1 continues
        ' and fills the nickname and the user number later used in the log entry.
        Select Case Privilegios.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0 'No hay conexion
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'No tiene privilegios
                ' The three session messages are read by the operation page that the redirect
                ' opens with mensaje=1.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Editar Corte de Turno"
                Session("mensaje3") = "Opcion: Corte de Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 'Tiene privilegios para ver
                LUsuario.Text = Privilegios.SobreNombre
                CNumUsuario.Text = Privilegios.NumUsuario
            Case 2 'usuario suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        'Se verifica si tiene permiso el usuario para ver el corte de dinero
        Select Case Privilegios.Permiso(Application("Conexion"), Session("idenvalidar"), cBusquedaDinero)
            Case 0 'No hay conexion
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'No tiene privilegios
                ConCorteDinero = False
            Case 1 'Tiene privilegios para ver
                ConCorteDinero = True
        End Select

        'Se verifica si tiene permiso el usuario para ver el corte de productos
        Select Case Privilegios.Permiso(Application("Conexion"), Session("idenvalidar"), cBusquedaProducto)
            Case 0 'No hay conexion
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'No tiene privilegios
                ConCorteProductos = False
            Case 1 'Tiene privilegios para ver
                ConCorteProductos = True
        End Select

        If (ConCorteProductos) = True Then
            LinkReporte.Visible = True
        Else
            LinkReporte.Visible = False
        End If

        ' With both permissions CambiarRAS shows; with only one, the table row of the missing side
        ' is hidden by index (row 6 when only products are allowed, row 5 when only money is
        ' allowed); with neither, no row is hidden here.
        If ConCorteProductos = True And ConCorteDinero = True Then
            CambiarRAS.Visible = True
        Else
            CambiarRAS.Visible = False
            If ConCorteProductos = True Then
                T1.Rows(6).Visible = False
            Else
                If ConCorteDinero = True Then
                    T1.Rows(5).Visible = False
                End If
            End If
        End If

        ' Everything below runs only on the first request; on postback the controls keep their
        ' posted values and no grid is queried again.
        If Not (Page.IsPostBack) Then
            ' Client-side swap: clicking BtnRecibir2 hides it and shows BtnEspere2 before the form
            ' posts.
            BtnRecibir2.Attributes.Add("onclick", "this.style.display = 'none';document.forma.BtnEspere2.style.display='inline';")

            CNumCorteTurno.Text = Request("NumCorteTurno")
            CNumDespachador.Text = Request("NumDespachador")
            ' The report link carries the same two keys, so the report opens on this shift and
            ' dispatcher.
            LinkReporte.NavigateUrl = "reporte_movimientos_corte.aspx?NumCorteTurno=" & CNumCorteTurno.Text & "&NumDespachador=" & CNumDespachador.Text

            Dim ConexionAsp As SqlClient.SqlConnection = Nothing
            Dim Comando As New SqlClient.SqlCommand
            Dim I As Integer
            Dim DatosConexion As SqlClient.SqlDataReader = Nothing
            Dim CadenaSQL As String = ""
            Dim Conex As String = Application("Conexion")
            ' One connection and one command serve all seven reads below; the connection is closed
            ' only in the Finally of the last read.
            Try
                ConexionAsp = New SqlClient.SqlConnection(Conex)
                ConexionAsp.Open()
                Comando.Connection = ConexionAsp
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            ' Parameters are added once and stay on the command for every later query, and each
            ' query text refers to them by these names.
            Comando.Parameters.AddWithValue("@pNumCorteTurno", CNumCorteTurno.Text)
            Comando.Parameters.AddWithValue("@pNumDespachador", CNumDespachador.Text)

            Try
                ' Takes the 11th character of OpcionesEstacion from the first row returned for
                ' NumEs > 0; with no row, Read returns False, reading the column throws, and the
                ' catch redirects.
                CadenaSQL = "Select SubString(OpcionesEstacion, 11, 1) as Opcion From TEstaciones Where NumEs > 0 "
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = CadenaSQL
                DatosConexion = Comando.ExecuteReader
                DatosConexion.Read()
                CManejoExhibidores.Text = DatosConexion.Item("Opcion")
                ' Each reader must be closed before the next ExecuteReader, because the connection
                ' allows one open reader at a time.
                DatosConexion.Close()
            Catch ex2 As Exception
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
            End Try

            Try
                ' Folds all detail rows of this shift and dispatcher into one header row: the
                ' latest Fecha as 16 characters, the earliest start, the latest end, RAS as the
                ' sum of R and Cuantos as the row count; only the first group is read.
                CadenaSQL = "Select 	Descripcion, Fecha = Convert(Char(16), Max(Fecha), 21), Nombre, SobreNombre, FechaInicial = Min(FechaInicial), FechaFinal = Max(FechaFinal), ISNULL(Sum(R), 0) as RAS, ISNULL(Count(*), 0) as Cuantos " & _
                            "From TCortesTurnoPC, TCortesTurnoDetallesDesp, TDespachadores " & _
                            "Where 	TCortesTurnoPC.NumCorteTurno = TCortesTurnoDetallesDesp.NumCorteTurno and TCortesTurnoDetallesDesp.NumDespachador = TDespachadores.NumDesp and " & _
                            "TCortesTurnoDetallesDesp.NumCorteTurno = @pNumCorteTurno and TCortesTurnoDetallesDesp.NumDespachador = @pNumDespachador " & _
                            "Group By Descripcion, Nombre, SobreNombre "
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = CadenaSQL
                DatosConexion = Comando.ExecuteReader
                DatosConexion.Read()
                ' For example, Descripcion "Turno A " with shift 25 becomes "Turno A(25)"; this
                ' text is also written to TBitacora when saving.
                LDescripcion.Text = Trim(DatosConexion.Item("Descripcion")) & "(" & CNumCorteTurno.Text & ")"
                LFecha.Text = DatosConexion.Item("Fecha")
                LNombre.Text = DatosConexion.Item("Nombre")
                LSobreNombre.Text = DatosConexion.Item("SobreNombre")
                LFechaIni.Text = DatosConexion.Item("FechaInicial")
                LFechaFin.Text = DatosConexion.Item("FechaFinal")
                ' Warns when R does not add up to the number of rows: three rows with R values 1,
                ' 1 and 0 give RAS 2 against Cuantos 3, so LMensaje shows and CambiarRAS hides;
                ' with zero rows nothing changes.
                If DatosConexion.Item("RAS") <> DatosConexion.Item("Cuantos") And (DatosConexion.Item("Cuantos") > 0) Then
                    LMensaje.Visible = True
                    CambiarRAS.Visible = False
                End If
                DatosConexion.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
            End Try

            'Para Averiguar cuanto se vendio a empresas
            Try
                ' Company sales are credit plus debit, each summed with NULL taken as 0, so a
                ' dispatcher with no rows shows 0 formatted as currency.
                CadenaSQL = "Select isnull(Sum(VentaCredito), 0) + isnull(Sum(VentaDebito), 0) as VentaEmpresas From TCortesTurnoDetallesDesp " & _
                            "Where NumCorteTurno = @pNumCorteTurno And NumDespachador = @pNumDespachador"

                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = CadenaSQL
                DatosConexion = Comando.ExecuteReader
                DatosConexion.Read()
                LVentasEmpresas.Text = FormatCurrency(DatosConexion.Item("VentaEmpresas"), 2)
                DatosConexion.Close()
            Catch ex3 As Exception
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
            End Try

            Try
                ' Ticket-based sales are the TMovs amounts for this shift and dispatcher whose
                ' NumFactura is negative.
                CadenaSQL = "Select isnull(Sum(Monto), 0) as VentasBasadasTicket From TMovs Where	NumCorteTurno = @pNumCorteTurno" & _
                            " and NumDespachador = @pNumDespachador and NumFactura < 0  "
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = CadenaSQL
                DatosConexion = Comando.ExecuteReader
                DatosConexion.Read()
                LVentasBasadasTicket.Text = FormatCurrency(DatosConexion.Item("VentasBasadasTicket"), 2)
                DatosConexion.Close()
            Catch ex As Exception
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
            End Try


            'Proceso para Productos
            Dim TMonto As Double

            Try

                ' T-SQL batch: picks the exhibitor from this dispatcher's type 2 and 3 movements,
                ' falling back to 1 when none match, and looks up its description. It then lists
                ' every inventory product (Tipo not 1, ManejoInventario 1) with its shift volume
                ' and amount, both 0 when the left join finds no detail row, plus its stock for
                ' that exhibitor. Str(x, 12, 2) trimmed yields text such as "150.50".
                CadenaSQL = "Declare @NumExhibidorProductos int, @ExhibidorProductos varchar(30), @NumCorteTurno int, @NumDespachador int " & _
                            "Set @NumCorteTurno = @pNumCorteTurno " & _
                            "Set @NumDespachador = @pNumDespachador  " & _
                            "Select @NumExhibidorProductos = isnull(NumKioscoSelvoto, 1) From TMovs " & _
                            " Where NumCorteTurno = @NumCorteTurno and TipoMov in (2,3) and NumDespachador = @NumDespachador and NumKioscoSelvoto > 0  " & _
                            "if @NumExhibidorProductos is null Set @NumExhibidorProductos = 1 " & _
                            "Select @ExhibidorProductos = Descripcion From TExhibidoresProductos Where NumExhibidorProductos = @NumExhibidorProductos " & _
                            "Select	" & _
                            "TProductos.Producto, TProductos.Precio,  isnull(Volumen, 0) as Volumen,  LTrim(RTrim(Str(isnull(VentaTotal, 0), 12, 2))) as Monto,  " & _
                            "Codigo, Descripcion,   dbo.fn_ExistenciaProducto(TProductos.Producto, GetDate(), 0, 0, @NumExhibidorProductos) as Existencia, @NumExhibidorProductos as NumExhibidorProductos, @ExhibidorProductos as ExhibidorProductos From 	TProductos " & _
                            "Left Outer Join  " & _
                            "TCortesTurnoDetallesDesp on " & _
                            "TCortesTurnoDetallesDesp.Producto = TProductos.Producto and  " & _
                            "TCortesTurnoDetallesDesp.NumCorteTurno = @NumCorteTurno and  " & _
                            "TCortesTurnoDetallesDesp.NumDespachador = @NumDespachador  " & _
                            "Where 	TProductos.Producto > 0 and  " & _
                            "TProductos.Tipo <> 1 and  " & _
                            "TProductos.ManejoInventario = 1 " & _
                            "Order By TProductos.Descripcion"

                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = CadenaSQL
                DatosConexion = Comando.ExecuteReader

                ' The reader is bound directly; the template controls CMonto, CCCantidadProductos
                ' and ValidadorCantidad are then found by id in each item.
                DatosDetallesProductos.DataSource = DatosConexion
                DatosDetallesProductos.DataBind()

                ' Adds each row's CMonto to the current text of txtTotalAceites; for example, a
                ' starting text of 0 and amounts 10.50 and 4.00 leave 14.5.
                For I = 0 To DatosDetallesProductos.Items.Count - 1
                    txtTotalAceites.Text = (CDbl(txtTotalAceites.Text) + CDbl((CType(DatosDetallesProductos.Items(I).FindControl("CMonto"), TextBox)).Text)).ToString
                Next

                ' The exhibitor number and description are the same on every row, so they are read
                ' from cells 8 and 9 of the first item; an empty grid makes Items(0) throw and the
                ' defaults below apply, the same number 1 the SQL falls back to.
                Try
                    LNumExhibidorProductos.Text = DatosDetallesProductos.Items(0).Cells(8).Text
                    LExhibidorProductos.Text = DatosDetallesProductos.Items(0).Cells(9).Text
                Catch ex As Exception
                    LNumExhibidorProductos.Text = "1"
                    LExhibidorProductos.Text = "Almacen General"
                End Try

                ' Closed only after the labels are read, since the grid was bound straight from
                ' this reader.
                DatosConexion.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
            End Try

            ' Second pass over the same items: TMonto sums CMonto through implicit
            ' string-to-Double conversion, and each quantity box gets the client handler that
            ' recalculates its amount.
            For I = 0 To DatosDetallesProductos.Items.Count - 1
                TMonto = TMonto + (CType(DatosDetallesProductos.Items(I).FindControl("CMonto"), TextBox)).Text
                CType(DatosDetallesProductos.Items(I).FindControl("CCCantidadProductos"), TextBox).Attributes.Add("onkeyup", "ActualizarMonto(this)")

                ' Cell 1 sets the validator ceiling. If it is not numeric, the row turns red, the
                ' box is locked and capped at its current quantity. If it is zero or less, the row
                ' turns silver and is capped the same way. Otherwise the cap is cell 1 plus the
                ' current quantity, so 5 and 3 give 8.
                If Not (IsNumeric(DatosDetallesProductos.Items(I).Cells(1).Text)) Then
                    DatosDetallesProductos.Items(I).BackColor = System.Drawing.Color.Red
                    CType(DatosDetallesProductos.Items(I).FindControl("CCCantidadProductos"), TextBox).Enabled = False
                    CType(DatosDetallesProductos.Items(I).FindControl("ValidadorCantidad"), RangeValidator).MaximumValue = CType(DatosDetallesProductos.Items(I).FindControl("CCCantidadProductos"), TextBox).Text
                Else
                    If CDbl(DatosDetallesProductos.Items(I).Cells(1).Text) <= 0 Then
                        DatosDetallesProductos.Items(I).BackColor = System.Drawing.Color.Silver
                        CType(DatosDetallesProductos.Items(I).FindControl("ValidadorCantidad"), RangeValidator).MaximumValue = CType(DatosDetallesProductos.Items(I).FindControl("CCCantidadProductos"), TextBox).Text
                    Else
                        CType(DatosDetallesProductos.Items(I).FindControl("ValidadorCantidad"), RangeValidator).MaximumValue = CDbl(DatosDetallesProductos.Items(I).Cells(1).Text) + CDbl(CType(DatosDetallesProductos.Items(I).FindControl("CCCantidadProductos"), TextBox).Text)
                    End If
                End If
            Next

            ' Rounded to two decimals, so 14.499 becomes 14.5.
            CMontoInicial.Text = Math.Round(TMonto, 2).ToString


            'Se busca los objetos en Dinero
            Dim TMontoD As Double

            Try
                ' Lists every money concept in TDetallesCortesTurno with the amount stored for
                ' this shift and dispatcher, or 0 when there is none; with no ORDER BY, the server
                ' decides the item order, including which row becomes item 0.
                CadenaSQL = "	Select TDetallesCortesTurno.NumDetalleCorteTurno, isnull(Monto, 0) as Monto, Descripcion From TDetallesCortesTurno " & _
                            "Left Outer Join TCortesTurnoDetalles on TCortesTurnoDetalles.NumDetalleCorteTurno = TDetallesCortesTurno.NumDetalleCorteTurno " & _
                            "and TCortesTurnoDetalles.NumCorteTurno = @pNumCorteTurno and TCortesTurnoDetalles.NumDespachador = @pNumDespachador"

                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = CadenaSQL
                DatosConexion = Comando.ExecuteReader

                DatosDetallesDinero.DataSource = DatosConexion
                DatosDetallesDinero.DataBind()
                DatosConexion.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
            End Try

            ' TMontoD adds each box before it is reformatted; txtTotalContado is rewritten on
            ' every pass, so after the loop it holds the full total.
            For I = 0 To DatosDetallesDinero.Items.Count - 1
                TMontoD = TMontoD + (CType(DatosDetallesDinero.Items(I).FindControl("CCCantidadDinero"), TextBox)).Text
                txtTotalContado.Text = TMontoD.ToString
                CType(DatosDetallesDinero.Items(I).FindControl("CCCantidadDinero"), TextBox).Attributes.Add("onkeyup", "SumaCantidades()")

                ' FormatNumber gives two decimals with group separators, which Replace strips:
                ' under comma grouping, 1234.5 becomes "1,234.50" and then "1234.50".
                CType(DatosDetallesDinero.Items(I).FindControl("CCCantidadDinero"), TextBox).Text = FormatNumber(CType(DatosDetallesDinero.Items(I).FindControl("CCCantidadDinero"), TextBox).Text, 2).Replace(",", "")
                ' Item 0 is hidden and its amount moves into CEfectivo; the ReadOnly attribute is
                ' only rendered to the browser, and CEfectivoANT keeps the starting value.
                If I = 0 Then
                    DatosDetallesDinero.Items(I).Visible = False
                    CEfectivo.Text = CDbl(CType(DatosDetallesDinero.Items(I).FindControl("CCCantidadDinero"), TextBox).Text)
                    CEfectivo.Attributes.Add("ReadOnly", True)
                    CEfectivoANT.Value = CEfectivo.Text
                End If
            Next
            ' The three boxes start equal to the rounded total of all money items, item 0
            ' included.
            CCantidadOriginal.Text = Math.Round(TMontoD, 2).ToString
            CCantidad.Text = Math.Round(TMontoD, 2).ToString
            CCantidadAlmacenes.Text = Math.Round(TMontoD, 2).ToString

            'Para almacenes no contados
            Try
                ' Same product list as the first grid, but built from the VolumenR and MontoR
                ' columns, ordered by Codigo instead of Descripcion, and without exhibitor or
                ' stock columns.
                CadenaSQL = "	Select TProductos.Producto, TProductos.Precio, isnull(VolumenR, 0) as Volumen, LTrim(RTrim(Str(isnull(MontoR, 0), 12, 2))) as Monto, Codigo, Descripcion " & _
                            "From 	TProductos " & _
                            "Left Outer Join TCortesTurnoDetallesDesp on " & _
                            "TCortesTurnoDetallesDesp.Producto = TProductos.Producto and TCortesTurnoDetallesDesp.NumCorteTurno = @pNumCorteTurno and TCortesTurnoDetallesDesp.NumDespachador = @pNumDespachador " & _
                            "Where 	TProductos.Producto > 0 and TProductos.Tipo <> 1 and TProductos.ManejoInventario = 1  " & _
                            "Order By TProductos.Codigo"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = CadenaSQL
                DatosConexion = Comando.ExecuteReader

                DatosDetallesProductos2.DataSource = DatosConexion
                DatosDetallesProductos2.DataBind()
                DatosConexion.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
            End Try

            ' TMonto still holds the first grid's sum, so it is reset before the second grid is
            ' totalled.
            TMonto = 0
            For I = 0 To DatosDetallesProductos2.Items.Count - 1
                TMonto = TMonto + CType(DatosDetallesProductos2.Items(I).FindControl("CMonto2"), TextBox).Text
                CType(DatosDetallesProductos2.Items(I).FindControl("CCCantidadProductos2"), TextBox).Attributes.Add("onkeyup", "ActualizarMonto2(this)")
            Next

            CMontoInicial2.Text = Math.Round(TMonto, 2).ToString

            'Se busca los objetos en Dinero Almacenes No contados
            Try
                ' Same money concepts as the first money grid, read from MontoR.
                CadenaSQL = "	Select TDetallesCortesTurno.NumDetalleCorteTurno, isnull(MontoR, 0) as Monto, Descripcion From TDetallesCortesTurno " & _
                            "Left Outer Join TCortesTurnoDetalles on TCortesTurnoDetalles.NumDetalleCorteTurno = TDetallesCortesTurno.NumDetalleCorteTurno " & _
                            "and TCortesTurnoDetalles.NumCorteTurno = @pNumCorteTurno and TCortesTurnoDetalles.NumDespachador = @pNumDespachador"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = CadenaSQL
                DatosConexion = Comando.ExecuteReader

                DatosDetallesDinero2.DataSource = DatosConexion
                DatosDetallesDinero2.DataBind()
                DatosConexion.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
            Finally
                ConexionAsp.Close()
                ConexionAsp = Nothing
            End Try

            ' Mirrors the first money loop without reformatting the boxes or marking CEfectivo2
            ' read-only; item 0 again supplies the cash amount and is hidden.
            TMontoD = 0
            For I = 0 To DatosDetallesDinero2.Items.Count - 1
                TMontoD = TMontoD + (CType(DatosDetallesDinero2.Items(I).FindControl("CCCantidadDinero2"), TextBox)).Text
                CType(DatosDetallesDinero2.Items(I).FindControl("CCCantidadDinero2"), TextBox).Attributes.Add("onkeyup", "SumaCantidades2()")

                If I = 0 Then
                    DatosDetallesDinero2.Items(I).Visible = False
                    CEfectivo2.Text = CDbl(CType(DatosDetallesDinero2.Items(I).FindControl("CCCantidadDinero2"), TextBox).Text)
                    CEfectivoANT2.Value = CEfectivo2.Text
                End If
            Next
            CCantidadOriginal2.Text = Math.Round(TMontoD, 2).ToString
            CCantidad2.Text = Math.Round(TMontoD, 2).ToString
            CCantidadAlmacenes2.Text = Math.Round(TMontoD, 2).ToString
        End If
    End Sub

    ''' <summary>
    ''' Saves products, then money, each in its own transaction, so a money failure redirects to the
    ''' error page after the product changes have already been committed.
    ''' </summary>
    Private Sub BtnRecibir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRecibir.Click
        ' Disabled before saving; either redirect below ends the request.
        BtnRecibir.Enabled = False
        RecibirAceites()
        RecibirDinero()

        ' Page_Load has already run for this postback and reset CambiarRAS from the two
        ' permissions, so Mensaje=1 is added only when both permissions hold and LMensaje is
        ' hidden.
        If LMensaje.Visible = False And CambiarRAS.Visible = True Then
            Response.Redirect("/privivan/gasolinera/administracion/corteturno/capturar_aceites.aspx?NumCorteTurno=" & CNumCorteTurno.Text & "&Mensaje=1")
        Else
            Response.Redirect("/privivan/gasolinera/administracion/corteturno/capturar_aceites.aspx?NumCorteTurno=" & CNumCorteTurno.Text)
        End If
    End Sub

    ''' <summary>
    ''' Sends each changed quantity of the first product grid to a stored procedure inside one
    ''' transaction and commits once after the loop.
    ''' </summary>
    Protected Sub RecibirAceites()

        'Se actualiza el producto,precio, medidas y costo
        Dim ConexionAsp As SqlClient.SqlConnection = Nothing
        Dim Comando As New SqlClient.SqlCommand
        Dim I As Integer
        Dim DatosConexion As SqlClient.SqlDataReader = Nothing
        Dim CadenaSQL As String = ""
        Dim TRAN As SqlClient.SqlTransaction = Nothing

        Dim Conex As String = Application("Conexion")
        Try
            ConexionAsp = New SqlClient.SqlConnection(Conex)
            ConexionAsp.Open()
            ' The command is tied to the transaction, so every ExecuteNonQuery below belongs to
            ' TRAN.
            TRAN = ConexionAsp.BeginTransaction
            Comando.Connection = ConexionAsp
            Comando.Transaction = TRAN
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        For I = 0 To DatosDetallesProductos.Items.Count - 1
            ' Only rows whose quantity text differs from cell 7, compared trimmed and upper-cased,
            ' are sent: "3" against "3" is skipped, while "3.0" against "3" counts as a change
            ' because the comparison is textual.
            If (CType(DatosDetallesProductos.Items(I).FindControl("CCCantidadProductos"), TextBox).Text.Trim.ToUpper <> DatosDetallesProductos.Items(I).Cells(7).Text.Trim.ToUpper) Then
                Try
                    ' The command is reused for each row, so its parameters are cleared first.
                    Comando.Parameters.Clear()
                    Comando.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
                    Comando.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)
                    Comando.Parameters.AddWithValue("@Producto", DatosDetallesProductos.Items(I).Cells(0).Text)
                    Comando.Parameters.AddWithValue("@Cantidad", (CType(DatosDetallesProductos.Items(I).FindControl("CCCantidadProductos"), TextBox)).Text)
                    ' With CManejoExhibidores at "0", the exhibitor number from
                    ' LNumExhibidorProductos goes to ActualizaCorteTurnoDetallesDesp; any other
                    ' value calls the Exhi variant with four arguments.
                    If CManejoExhibidores.Text = "0" Then
                        Comando.Parameters.AddWithValue("@NumExhibidorProductos", LNumExhibidorProductos.Text)
                        CadenaSQL = "Exec dbo.ActualizaCorteTurnoDetallesDesp @NumCorteTurno, @NumDespachador, @Producto, @Cantidad, @NumExhibidorProductos"
                    Else
                        CadenaSQL = "Exec dbo.ActualizaCorteTurnoDetallesDespExhi @NumCorteTurno, @NumDespachador, @Producto, @Cantidad"
                    End If
                    Comando.CommandTimeout = TimeOutCommand
                    Comando.CommandText = CadenaSQL
                    Comando.ExecuteNonQuery()
                Catch
                    ' A failed row rolls back every row already sent in this transaction before
                    ' the redirect ends the request.
                    TRAN.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
                End Try
            End If
        Next

        Try
            ' One commit covers all changed rows.
            TRAN.Commit()
        Catch
            TRAN.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
        End Try


        ConexionAsp.Close()
        ConexionAsp = Nothing

    End Sub
    ''' <summary>
    ''' Writes every item of the first money grid, then the cash amount under detail number 1, then
    ''' a TBitacora log entry, all in one transaction committed at the end.
    ''' </summary>
    Protected Sub RecibirDinero()

        Dim ConexionAsp As SqlClient.SqlConnection = Nothing
        Dim Comando As New SqlClient.SqlCommand
        Dim I As Integer
        Dim DatosConexion As SqlClient.SqlDataReader = Nothing
        Dim CadenaSQL As String = ""
        Dim TRAN As SqlClient.SqlTransaction = Nothing

        Dim Conex As String = Application("Conexion")
        Try
            ConexionAsp = New SqlClient.SqlConnection(Conex)
            ConexionAsp.Open()
            TRAN = ConexionAsp.BeginTransaction
            Comando.Connection = ConexionAsp
            Comando.Transaction = TRAN
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' No change check here: every item is sent, including the hidden item 0.
        For I = 0 To DatosDetallesDinero.Items.Count - 1
            Try
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
                Comando.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)
                Comando.Parameters.AddWithValue("@NumDetalleCorteTurno", DatosDetallesDinero.Items(I).Cells(0).Text)
                Comando.Parameters.AddWithValue("@Monto", (CType(DatosDetallesDinero.Items(I).FindControl("CCCantidadDinero"), TextBox)).Text)
                CadenaSQL = "Exec dbo.ActualizaDetalleCorteTurnoPC @NumCorteTurno, @NumDespachador, @NumDetalleCorteTurno, @Monto"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = CadenaSQL
                Comando.ExecuteNonQuery()
            Catch
                TRAN.Rollback()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=ERROR AL RECIBIR EL DINERO&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
            End Try

        Next
        'Datos Efectivo
        Try
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
            Comando.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)
            Comando.Parameters.AddWithValue("@Monto", CEfectivo.Text)
            ' Runs after the loop, so for detail 1 the value in CEfectivo is the last one written
            ' in this transaction.
            CadenaSQL = "Exec dbo.ActualizaDetalleCorteTurnoPC @NumCorteTurno, @NumDespachador, 1, @Monto"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = CadenaSQL
            Comando.ExecuteNonQuery()
        Catch
            TRAN.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=ERROR AL RECIBIR EL DINERO, EFECTIVO&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
        End Try

        Try
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The log text uses LDescripcion, giving for example "Edicion Corte de Turno: Turno
            ' A(25)".
            Comando.Parameters.AddWithValue("@Descripcion", "Edicion Corte de Turno: " & LDescripcion.Text)
            CadenaSQL = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = CadenaSQL
            Comando.ExecuteNonQuery()
        Catch
            TRAN.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
        End Try

        Try
            ' The amounts and the log entry are committed together here; any earlier failure
            ' rolled them all back.
            TRAN.Commit()
        Catch
            TRAN.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
        End Try

        ConexionAsp.Close()
        ConexionAsp = Nothing

    End Sub
    ''' <summary>
    ''' Sends the quantities of the second product grid through ActualizaCorteTurnoDetallesDesp2
    ''' without a transaction, so each call stands alone and rows sent before a failure stay saved.
    ''' </summary>
    Protected Sub RecibirAceites2()

        'Se actualiza el producto,precio, medidas y costo
        Dim ConexionAsp As SqlClient.SqlConnection = Nothing
        Dim Comando As New SqlClient.SqlCommand
        Dim I As Integer
        Dim DatosConexion As SqlClient.SqlDataReader = Nothing
        Dim CadenaSQL As String = ""

        Dim Conex As String = Application("Conexion")
        Try
            ConexionAsp = New SqlClient.SqlConnection(Conex)
            ConexionAsp.Open()
            Comando.Connection = ConexionAsp
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        For I = 0 To DatosDetallesProductos2.Items.Count - 1
            Try
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
                Comando.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)
                Comando.Parameters.AddWithValue("@Producto", DatosDetallesProductos2.Items(I).Cells(0).Text)
                Comando.Parameters.AddWithValue("@Cantidad", (CType(DatosDetallesProductos2.Items(I).FindControl("CCCantidadProductos2"), TextBox)).Text)
                ' Unlike RecibirAceites, there is no change check, so unchanged rows are sent too.
                CadenaSQL = "Exec dbo.ActualizaCorteTurnoDetallesDesp2 @NumCorteTurno, @NumDespachador, @Producto, @Cantidad"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = CadenaSQL
                Comando.ExecuteNonQuery()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
            End Try
        Next

        ConexionAsp.Close()
        ConexionAsp = Nothing

    End Sub
    ''' <summary>
    ''' Writes amounts from the second money grid, the CEfectivo2 cash amount under detail 1 and a
    ''' log entry, all through plain statements with no transaction, so each one stands alone.
    ''' </summary>
    Protected Sub RecibirDinero2()

        Dim ConexionAsp As SqlClient.SqlConnection = Nothing
        Dim Comando As New SqlClient.SqlCommand
        Dim I As Integer
        Dim DatosConexion As SqlClient.SqlDataReader = Nothing
        Dim CadenaSQL As String = ""

        Dim Conex As String = Application("Conexion")
        Try
            ConexionAsp = New SqlClient.SqlConnection(Conex)
            ConexionAsp.Open()
            Comando.Connection = ConexionAsp
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        For I = 0 To DatosDetallesDinero.Items.Count - 1
            Try
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
                Comando.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)
                Comando.Parameters.AddWithValue("@NumDetalleCorteTurno", DatosDetallesDinero2.Items(I).Cells(0).Text)
                Comando.Parameters.AddWithValue("@Monto", (CType(DatosDetallesDinero2.Items(I).FindControl("CCCantidadDinero2"), TextBox)).Text)
                CadenaSQL = "Exec dbo.ActualizaDetalleCorteTurnoPC2 @NumCorteTurno, @NumDespachador, @NumDetalleCorteTurno, @Monto"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = CadenaSQL
                Comando.ExecuteNonQuery()
            Catch
                ' On failure the connection is closed before the redirect ends the request.
                ConexionAsp.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=ERROR AL RECIBIR EL DINERO&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
            End Try
        Next
        Try
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
            Comando.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)
            Comando.Parameters.AddWithValue("@Monto", CEfectivo2.Text)
            ' Runs after the loop, so for detail 1 the value in CEfectivo2 is the last one
            ' written.
            CadenaSQL = "Exec dbo.ActualizaDetalleCorteTurnoPC2 @NumCorteTurno, @NumDespachador, 1, @Monto"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = CadenaSQL
            Comando.ExecuteNonQuery()
        Catch
            ConexionAsp.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=ERROR AL RECIBIR EL DINERO, EFECTIVO&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
        End Try
        Try
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' Hyphens around the description set this log entry apart from the one RecibirDinero
            ' writes, for example "Edicion Corte de Turno: -Turno A(25)-".
            Comando.Parameters.AddWithValue("@Descripcion", "Edicion Corte de Turno: -" & LDescripcion.Text & "-")
            CadenaSQL = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = CadenaSQL
            Comando.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, CadenaSQL))
        End Try
        ConexionAsp.Close()
        ConexionAsp = Nothing

    End Sub

    ''' <summary>
    ''' Returns to capturar_aceites for the same shift without saving anything.
    ''' </summary>
    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/capturar_aceites.aspx?NumCorteTurno=" & CNumCorteTurno.Text)
    End Sub
    ''' <summary>
    ''' Saves the second grids' products, then money; unlike BtnRecibir_Click, the redirect never
    ''' adds Mensaje=1.
    ''' </summary>
    Private Sub BtnRecibir2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRecibir2.Click
        RecibirAceites2()
        RecibirDinero2()

        Response.Redirect("/privivan/gasolinera/administracion/corteturno/capturar_aceites.aspx?NumCorteTurno=" & CNumCorteTurno.Text)
    End Sub
    ''' <summary>
    ''' Same return as BtnCancela_Click, with nothing saved.
    ''' </summary>
    Private Sub BtnCancela2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela2.Click
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/capturar_aceites.aspx?NumCorteTurno=" & CNumCorteTurno.Text)
    End Sub
End Class
