' Edits an invoice print layout: its header settings and where each invoice element is printed, by
' row, column, width and alignment. Page_Load resolves the session identifier, checks privilege
' 91, finds this workstation's station and the VAT rate, and binds the layout only on the first
' request. DoDataBind loads the header from TTFormatoFactura and a grid of every element in
' TElementosFact joined to its position in this layout. BtnAceptar_Click writes the header and
' positions in one transaction, logs the change, then renders a preview invoice from an existing
' folio. The grid handlers and the add and duplicate buttons act on the same format number, held
' in CNumFormatoFactura.
Imports System.IO.StreamReader
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient
Partial Class formato_factura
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
    ''' Page_Load runs on every request, postbacks included, so the identifier, permission, station
    ''' and VAT steps repeat before any button handler runs; only the grid binding is limited to the
    ''' first request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Obtener Cadena LID
            Session.Item("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables.Item("REMOTE_ADDR"))
            'Obtener Identificador
            Session.Item("idenvalidar") = ObtenerIdentificador(Application.Item("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request.Item("idenvalidar2"), 1)
            ' Copied into a hidden field so BtnCancelar_Click can send it back to the format list
            ' in its query string.
            idenvalidar.Value = Session.Item("idenvalidar")
        Catch
            ' Any failure here sends the user to the configured error page with code 1100;
            ' Response.Redirect ends the request, so the later steps do not run.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
            '1100 Identificador
        End Try
        Try
            'Obtener Identificador Adaptador
            Session.Item("adaptador") = Session("IDSession")
            ' The adaptador value is the session ID; it is the key used below to find this
            ' workstation's station, and BtnCancelar_Click passes it on from this hidden field.
            adaptador.Value = Session.Item("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
            '1100 Identificador
        End Try

        ' The format number is read from the request on every load; every query and update on the
        ' page is keyed by this text.
        Me.CNumFormatoFactura.Text = Request.Item("NumFormatoFactura")
        'FORCE LOGIN
        Dim rdc As New ClassSelvoto
        ' Permiso returns a status for privilege 91: 0 is a database failure, -1 a missing
        ' privilege, 1 granted and 2 a suspended user. Any other value matches no case and the
        ' page continues without filling the user fields.
        Select Case rdc.Permiso(Application("Conexion"), Session("idenvalidar"), 91) '91 Formato Factura
            Case 0
                ' The error page receives the database and server names in ref so the connection
                ' failure can be shown with them.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))   'Error de Conexion con la BD
            Case -1
                ' The four session messages are set before the redirect with mensaje=1 so the
                ' configuration page has them on arrival.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Formato Factura"
                Session("mensaje3") = "Opcion: Configuracion de Estacion"
                Session("mensaje4") = "" : Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                ' Only the granted case fills the user label and CNumUsuario; the log insert in
                ' BtnAceptar_Click reads CNumUsuario.
                Me.LUsuario.Text = rdc.SobreNombre
                Me.CNumUsuario.Text = CStr(rdc.NumUsuario)
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = "" : Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        'Obtener Estacion
        Dim cnSQL As SqlConnection = Nothing
        Dim cmdSQL As New SqlCommand
        Dim lector As SqlDataReader = Nothing
        Dim sentenciaSQL As String = ""
        Dim cadcon As String = Application.Item("Conexion")
        Try
            cnSQL = New SqlConnection(cadcon)
            cnSQL.Open()
            cmdSQL.Connection = cnSQL
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))   'Error de Conexion con la BD
        End Try
        Try
            ' Finds the station through the workstation row whose Identificador equals the
            ' adaptador session value; the outer query only confirms that station also exists in
            ' TEstaciones.
            sentenciaSQL = "Select NumEs From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
            cmdSQL.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
            cmdSQL.CommandTimeout = TimeOutCommand : cmdSQL.CommandText = sentenciaSQL : lector = cmdSQL.ExecuteReader
            ' When no row matches, Read returns False and reading NumEs throws, so the catch sends
            ' the user to register the workstation instead of to the error page. CNumEs later
            ' limits the header update to this station.
            lector.Read()
            Me.CNumEs.Text = lector.Item("NumEs")
            lector.Close()
        Catch
            Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")   'Configurar Estacion de Trabajo
        Finally
            ' Finally runs even when the catch redirects, so the connection is closed on both
            ' paths.
            cnSQL.Close()
            cnSQL = Nothing
        End Try
        'Fin de Obtener Estacion

        'Obtener Valor IVA
        Me.CIVA.Text = DameIVA(Application("Conexion"), Now)
        ' A negative rate from DameIVA marks failure; the same text is later passed through CDbl
        ' as the VAT rate for the preview invoice.
        If CInt(Me.CIVA.Text) < 0 Then Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        'Fin de Obtener Valor IVA

        If Not Page.IsPostBack Then
            ' Binding only on the first request keeps what the user typed in the grid; rebinding
            ' on a postback would reload the rows from the database before BtnAceptar_Click reads
            ' them.
            DoDataBind()
        End If
    End Sub
    ''' <summary>
    ''' Fills the header controls and the element grid from the database; the edit, cancel and
    ''' update grid handlers also call it to redraw after changing EditItemIndex.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim cnSQL As SqlConnection = Nothing
        Dim cmdSQL As New SqlCommand
        Dim drdtSQL As SqlDataAdapter = Nothing
        Dim dstSQL As DataSet
        Dim I As Integer
        Dim lector As SqlDataReader = Nothing
        Dim sentenciaSQL As String
        Dim cadcon As String = Application.Item("Conexion")
        sentenciaSQL = ""
        Try
            cnSQL = New SqlConnection(cadcon)
            cnSQL.Open()
            cmdSQL.Connection = cnSQL
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))   'Error de Conexion con la BD
        End Try
        Try
            'Carga los Datos Principales del Formato
            sentenciaSQL = "Select Descripcion, NumArtFact, TamanoFact, Inicio, RenglonesTickets, ClavePemex, IVADesglosado, AjustarVolumen From TTFormatoFactura Where NumFormatoFactura = @NumFormatoFactura"
            cmdSQL.Parameters.AddWithValue("@NumFormatoFactura", Me.CNumFormatoFactura.Text)
            cmdSQL.CommandTimeout = TimeOutCommand : cmdSQL.CommandText = sentenciaSQL : lector = cmdSQL.ExecuteReader
            lector.Read()
            Me.CFormatoFactura.Text = Trim(lector.Item("Descripcion"))
            Me.CNumArtFact.Text = Trim(lector.Item("NumArtFact"))
            Me.CTamanoFact.Text = Trim(lector.Item("TamanoFact"))
            Me.CInicio.Text = Trim(lector.Item("Inicio"))
            Me.CRenglonesTickets.Text = Trim(lector.Item("RenglonesTickets"))
            ' The three flags are stored as 1 or 0; any value other than 1 leaves the box
            ' unchecked.
            If lector.Item("ClavePemex") = 1 Then Me.ChkClavePemex.Checked = True Else Me.ChkClavePemex.Checked = False
            If lector.Item("IVADesglosado") = 1 Then Me.ChkIVADesglosado.Checked = True Else Me.ChkIVADesglosado.Checked = False
            If lector.Item("AjustarVolumen") = 1 Then Me.ChkAjustarVolumen.Checked = True Else Me.ChkAjustarVolumen.Checked = False

            lector.Close()
        Catch
            cnSQL.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))   '-1 Error en Select
        End Try

        'Carga Elementos de Formato
        Try
            ' The format filter sits in the ON clause, so the LEFT OUTER JOIN keeps every element
            ' and fills position columns only where this format has a TPosFactura row. Esta is 0
            ' for placed elements and 1 for unplaced ones, so placed elements list first by row
            ' and column, then the rest by description.
            sentenciaSQL = "SELECT TElementosFact.NumElementoFact, TElementosFact.Descripcion, TElementosFact.Tipo, Renglon, Columna, Tamano, Alineacion, Esta = Case When Renglon is null then 1 else 0 End " & _
                    "FROM         TElementosFact LEFT OUTER JOIN TPosFactura ON TElementosFact.NumElementoFact = TPosFactura.NumElementoFact and TPosFactura.NumFormatoFactura = @NumFormatoFactura Order By Esta, Renglon, Columna, Descripcion"

            drdtSQL = New SqlDataAdapter(sentenciaSQL, cnSQL)
            drdtSQL.SelectCommand.Parameters.AddWithValue("@NumFormatoFactura", Me.CNumFormatoFactura.Text)
            dstSQL = New DataSet() : drdtSQL.Fill(dstSQL, "TElementosFact")
            Me.DatosElementosFact.DataSource = dstSQL.Tables("TElementosFact").DefaultView : Me.DatosElementosFact.DataBind()
            ' Sets each row's alignment drop-down from cell 8: a value of 1 selects the first item
            ' and 2 the second; any other number leaves the drop-down as it is.
            For I = 0 To Me.DatosElementosFact.Items.Count - 1
                Try
                    ' For an unplaced element the cell holds no number, so comparing it with 1
                    ' throws; the catch then shows the row as unused, with zero row, column and
                    ' width, the second alignment item and the add box cleared.
                    If (Me.DatosElementosFact.Items(I).Cells(8).Text = 1) Then
                        CType(Me.DatosElementosFact.Items(I).FindControl("CAlineacion"), DropDownList).SelectedIndex = 0
                    Else
                        If (Me.DatosElementosFact.Items(I).Cells(8).Text = 2) Then
                            CType(Me.DatosElementosFact.Items(I).FindControl("CAlineacion"), DropDownList).SelectedIndex = 1
                        End If
                    End If
                Catch ex As Exception
                    'Ocurre un Error cuando no tiene valor, por lo tanto es derecha
                    CType(Me.DatosElementosFact.Items(I).FindControl("CAlineacion"), DropDownList).SelectedIndex = 1
                    CType(Me.DatosElementosFact.Items(I).FindControl("CRenglon"), TextBox).Text = 0
                    CType(Me.DatosElementosFact.Items(I).FindControl("CColumna"), TextBox).Text = 0
                    CType(Me.DatosElementosFact.Items(I).FindControl("CTamano"), TextBox).Text = 0
                    CType(Me.DatosElementosFact.Items(I).FindControl("ChkAgregarElemento"), CheckBox).Checked = False
                End Try
                ' Cell 2 is cleared for each row whose cell 9 is not 3, the type
                ' BtnAgregarElementoFact_Click gives new elements, so only those rows keep that
                ' column's text.
                If Me.DatosElementosFact.Items(I).Cells(9).Text <> 3 Then
                    Me.DatosElementosFact.Items(I).Cells(2).Text = ""
                End If
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))   '-1 Error en Select
        Finally
            cnSQL.Close()
            cnSQL = Nothing
        End Try
        'Elementos de Formato
    End Sub
    ''' <summary>
    ''' Saves the whole layout in one transaction: the header update, an insert or update of each
    ''' checked element's position, deletion of positions for unchecked elements, and a log row.
    ''' Each failing step rolls back, closes the connection and redirects. After the commit it
    ''' builds a preview invoice from an existing folio of the format's series.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim cnSQL As SqlConnection = Nothing
        Dim cmdSQL As New SqlCommand
        Dim lector As SqlDataReader = Nothing
        Dim sentenciaSQL As String = ""
        Dim cadcon As String = Application.Item("Conexion")
        Dim I As Integer
        Dim AjustarVolumen As Integer
        Dim IVADesglosado As Integer
        Dim ClavePemex As Integer
        Dim Renglon As Integer
        Dim Columna As Integer
        Dim Tamano As Integer
        Dim Alineacion As Integer
        Dim Elementos As String = ""
        Dim ValoresElementos As New List(Of String)
        Dim FolioNumSerie As Integer
        Dim FolioNumFactura As Integer
        'Inicio de la Transacción
        Dim transaccion As SqlTransaction = Nothing
        Try
            cnSQL = New SqlConnection(cadcon)
            cnSQL.Open()
            ' Every later command goes through cmdSQL and so shares this transaction; nothing is
            ' kept unless all steps reach the commit.
            transaccion = cnSQL.BeginTransaction
            cmdSQL.Connection = cnSQL
            cmdSQL.Transaction = transaccion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))   'Error de Conexion con la BD
        End Try
        'Modificar Formato de Factura
        If Me.ChkClavePemex.Checked = True Then
            ClavePemex = 1
        Else
            ClavePemex = 0
        End If
        ' IVADesglosado carries the breakdown checkbox, and AjustarVolumen the volume checkbox.
        ' Both are stored as 1 or 0.
        If Me.ChkIVADesglosado.Checked = True Then
            IVADesglosado = 1
        Else
            IVADesglosado = 0
        End If
        If Me.ChkAjustarVolumen.Checked = True Then
            AjustarVolumen = 1
        Else
            AjustarVolumen = 0
        End If
        ' A blank start value is saved as 27.
        If Me.CInicio.Text = "" Then Me.CInicio.Text = "27"
        Try
            ' The three flags are written into the statement text as 0 or 1 and the other fields
            ' go as parameters; the NumEs condition means the update touches no row when the
            ' format belongs to a station other than CNumEs.
            sentenciaSQL = "Update TTFormatoFactura Set   Descripcion = @Descripcion, NumArtFact = @NumArtFact, TamanoFact = @TamanoFact, Inicio = @Inicio , ClavePemex = '" & ClavePemex.ToString & "' , IVADesglosado = " & IVADesglosado.ToString & ", AjustarVolumen = " & AjustarVolumen.ToString & ", RenglonesTickets = @RenglonesTickets Where NumFormatoFactura = @NumFormatoFactura and NumEs = @NumEs"
            cmdSQL.Parameters.Clear()
            cmdSQL.Parameters.AddWithValue("@Descripcion", Me.CFormatoFactura.Text)
            cmdSQL.Parameters.AddWithValue("@NumArtFact", Me.CNumArtFact.Text)
            cmdSQL.Parameters.AddWithValue("@TamanoFact", Me.CTamanoFact.Text)
            cmdSQL.Parameters.AddWithValue("@Inicio", Me.CInicio.Text)
            cmdSQL.Parameters.AddWithValue("@RenglonesTickets", Me.CRenglonesTickets.Text)
            cmdSQL.Parameters.AddWithValue("@NumFormatoFactura", Me.CNumFormatoFactura.Text)
            cmdSQL.Parameters.AddWithValue("@NumEs", Me.CNumEs.Text)

            cmdSQL.CommandTimeout = TimeOutCommand : cmdSQL.CommandText = sentenciaSQL : cmdSQL.ExecuteNonQuery()
        Catch
            transaccion.Rollback()
            cnSQL.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=130&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))
        End Try
        'Fin de Modificar Formato de Factura
        'Modificar Elementos Agregados
        For I = 0 To Me.DatosElementosFact.Items.Count - 1
            ' Only checked rows are saved; unchecked rows are collected below for deletion.
            If CType(Me.DatosElementosFact.Items(I).FindControl("ChkAgregarElemento"), CheckBox).Checked = True Then
                Try
                    ' The text boxes convert to Integer implicitly, so a non-numeric entry throws
                    ' here, falls into the update attempt, throws again there and rolls the whole
                    ' save back.
                    Renglon = CType(Me.DatosElementosFact.Items(I).FindControl("CRenglon"), TextBox).Text
                    Columna = CType(Me.DatosElementosFact.Items(I).FindControl("CColumna"), TextBox).Text
                    Tamano = CType(Me.DatosElementosFact.Items(I).FindControl("CTamano"), TextBox).Text
                    Alineacion = CType(Me.DatosElementosFact.Items(I).FindControl("CAlineacion"), DropDownList).SelectedItem.Value

                    ' Tries to add a position row for the element; any failure of this insert is
                    ' retried as an update of the same element and format.
                    sentenciaSQL = "Insert Into TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion) values (@NumFormatoFactura,@NumElementoFact," & Renglon.ToString & "," & Columna.ToString & "," & Tamano.ToString & "," & Alineacion.ToString & ")"
                    cmdSQL.Parameters.Clear()
                    cmdSQL.Parameters.AddWithValue("@NumFormatoFactura", Me.CNumFormatoFactura.Text)
                    cmdSQL.Parameters.AddWithValue("@NumElementoFact", Me.DatosElementosFact.Items(I).Cells(0).Text)

                    cmdSQL.CommandTimeout = TimeOutCommand : cmdSQL.CommandText = sentenciaSQL : cmdSQL.ExecuteNonQuery()
                Catch
                    Try
                        Renglon = CType(Me.DatosElementosFact.Items(I).FindControl("CRenglon"), TextBox).Text
                        Columna = CType(Me.DatosElementosFact.Items(I).FindControl("CColumna"), TextBox).Text
                        Tamano = CType(Me.DatosElementosFact.Items(I).FindControl("CTamano"), TextBox).Text
                        Alineacion = CType(Me.DatosElementosFact.Items(I).FindControl("CAlineacion"), DropDownList).SelectedItem.Value
                        sentenciaSQL = "Update TPosFactura set Renglon = " & Renglon.ToString & ", Columna = " & Columna.ToString & ", Tamano  = " & Tamano.ToString & ", Alineacion = " & Alineacion.ToString & " Where NumElementoFact = @NumElementoFact and NumFormatoFactura = @NumFormatoFactura"
                        cmdSQL.Parameters.Clear()
                        cmdSQL.Parameters.AddWithValue("@NumElementoFact", Me.DatosElementosFact.Items(I).Cells(0).Text)
                        cmdSQL.Parameters.AddWithValue("@NumFormatoFactura", Me.CNumFormatoFactura.Text)

                        cmdSQL.CommandTimeout = TimeOutCommand : cmdSQL.CommandText = sentenciaSQL : cmdSQL.ExecuteNonQuery()
                    Catch
                        transaccion.Rollback()
                        cnSQL.Close()
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))   '-1 Error en Insert
                    End Try
                End Try
            Else
                ' Builds one placeholder per unchecked row. Example: with unchecked elements 5 and
                ' 7, Elementos becomes "@E0,@E1" and ValoresElementos holds "5" and "7", matched
                ' by index when the parameters are added.
                If Elementos <> "" Then
                    Elementos &= ","
                End If
                Elementos &= "@E" & ValoresElementos.Count.ToString
                ValoresElementos.Add(Me.DatosElementosFact.Items(I).Cells(0).Text)
            End If
        Next
        ' When every row is checked the list stays empty and no delete is sent, since an empty IN
        ' list is not valid SQL.
        If Elementos <> "" Then
            Try
                ' Removes this format's position rows for the unchecked elements; elements that
                ' had no position are unaffected.
                sentenciaSQL = "Delete From TPosFactura Where NumElementoFact in (" & Elementos & ") and NumFormatoFactura = @NumFormatoFactura"
                cmdSQL.Parameters.Clear()
                For I = 0 To ValoresElementos.Count - 1
                    cmdSQL.Parameters.AddWithValue("@E" & I.ToString, ValoresElementos(I))
                Next
                cmdSQL.Parameters.AddWithValue("@NumFormatoFactura", Me.CNumFormatoFactura.Text)
                cmdSQL.CommandTimeout = TimeOutCommand : cmdSQL.CommandText = sentenciaSQL : cmdSQL.ExecuteNonQuery()
            Catch
                transaccion.Rollback()
                cnSQL.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))
            End Try
        End If
        'Fin de Modificar Elementos Agregados
        'Inicio de Bitacora
        Try
            ' The logged text is 'Modif Formato Factura: ' (23 characters) joined with the
            ' description cut to 31, at most 54 characters.
            sentenciaSQL = "Insert Into TBitacora (NumUsuario, NumFormatoFactura, Descripcion) Values (@NumUsuario,@NumFormatoFactura,'Modif Formato Factura: ' + @Descripcion)"
            cmdSQL.Parameters.Clear()
            cmdSQL.Parameters.AddWithValue("@NumUsuario", Me.CNumUsuario.Text)
            cmdSQL.Parameters.AddWithValue("@NumFormatoFactura", Me.CNumFormatoFactura.Text)
            cmdSQL.Parameters.AddWithValue("@Descripcion", Left(Me.CFormatoFactura.Text, 31))
            cmdSQL.CommandTimeout = TimeOutCommand : cmdSQL.CommandText = sentenciaSQL : cmdSQL.ExecuteNonQuery()
        Catch
            transaccion.Rollback()
            cnSQL.Close()
            ' Limite de Caracteres 40
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Modificacion de Formato de Factura: " + Me.CFormatoFactura.Text + "&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))
        End Try
        'Fin de Bitacora
        'Obtener Numeros de Serie y Factura
        Try
            ' Picks one invoice that is numbered, not cancelled and has a company, from the first
            ' series linked to this format, as data for the preview. With no Order By, which row
            ' Top 1 returns is up to the server.
            sentenciaSQL = "Select Top 1 NumFactura, NumSerie From TFacturas Where NumFactura > 0 and Cancelada = 0 and NumEmpresa > 0 and NumSerie = (Select Top 1 NumSerie From TSeriesFact Where NumFormatoFactura = @NumFormatoFactura)"
            cmdSQL.Parameters.Clear()
            cmdSQL.Parameters.AddWithValue("@NumFormatoFactura", Me.CNumFormatoFactura.Text)
            cmdSQL.CommandTimeout = TimeOutCommand : cmdSQL.CommandText = sentenciaSQL : lector = cmdSQL.ExecuteReader
            ' With no matching invoice, reading a column throws and the empty catch leaves both
            ' folio numbers at 0; the save still commits.
            lector.Read()
            FolioNumFactura = lector.Item("NumFactura")
            FolioNumSerie = lector.Item("NumSerie")
        Catch
        Finally
            If lector IsNot Nothing Then lector.Close()
        End Try
        'Fin de Obtener Numeros de serie y Factura
        Try
            ' A commit failure rolls back and redirects with code 140; Finally closes the
            ' connection either way.
            transaccion.Commit()
        Catch
            transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=140&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))
        Finally
            cnSQL.Close()
            cnSQL = Nothing
        End Try
        'Fin de Transacción Oficial
        If IsNumeric(FolioNumFactura) And IsNumeric(FolioNumSerie) Then
            Dim Resultado As String
            Dim filen As String
            ' ImprimirFactura renders the layout with the chosen folio, the VAT rate from
            ' Page_Load and the current time; its string result is either a status code or the
            ' invoice text.
            Resultado = ImprimirFactura(cadcon, FolioNumFactura, FolioNumSerie, CDbl(Me.CIVA.Text), Now, False, Application("BD_FEC"), False, False)
            'Regresar Resultado
            Try
                ' "0" and "1" are status codes sent to the error page; anything else is treated as
                ' invoice text and written to FacturaPrevia.txt in the invoices folder.
                Select Case Resultado
                    Case "0"    'Error en Conexión
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))   'Error de Conexion con la BD

                    Case "1"    'Error al Generar Formato de Factura
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=911&ref=en el select case&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))   '911 Error en la Operacion
                    Case Else
                        filen = Server.MapPath(Application("FolderFacturas") + "FacturaPrevia.txt")
                        GenerarArchivoFactura(filen, "FacturaPrevia", Resultado, "0")
                End Select
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=911&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))   '911 Error en la Operacion
            End Try
            'Fin de Regresar Resultado
            Dim PartesResultado As Array = Split(Resultado, ":")
            ' A result such as "Error:Renglon 3" marks overlapping text; the alert shows the part
            ' between the first and second colon, here "Renglon 3", and the page stays. Such a
            ' result was already written to the preview file by the Case Else branch. Any other
            ' result sends the user to the format list with MostrarFactura=1.
            If PartesResultado(0) = "Error" Then
                'Se está empalmando alguna cadena
                Mensaje.alert("ERROR, se esta empalmando una o varias cadenas de texto. Error en: " + PartesResultado(1))
            Else
                Response.Redirect("/privivan/facturacion/formatos/formatos.aspx" & "?MostrarFactura=1")
            End If
        End If
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Returns to the format list with both hidden identifiers in the query string.
        Response.Redirect("/privivan/facturacion/formatos/formatos.aspx" & "?idenvalidar=" & Me.idenvalidar.Value & "&adaptador=" & Me.adaptador.Value)
    End Sub
    Private Sub DatosElementosFact_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosElementosFact.EditCommand
        ' Puts the clicked row into edit mode and rebinds so its edit template appears; the rebind
        ' reloads every row from the database, so unsaved grid entries are lost.
        Me.DatosElementosFact.EditItemIndex = e.Item.ItemIndex
        DoDataBind()
    End Sub

    Private Sub DatosElementosFact_CancelCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosElementosFact.CancelCommand
        'Cancelar Edición
        Me.DatosElementosFact.EditItemIndex = -1
        ' Rebinding redraws the row in its normal template.
        DoDataBind()
    End Sub

    Private Sub DatosElementosFact_UpdateCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosElementosFact.UpdateCommand
        Dim cnSQL As SqlConnection = Nothing
        Dim cmdSQL As New SqlCommand
        Dim sentenciaSQL As String
        Dim cadcon As String = Application.Item("Conexion")
        sentenciaSQL = ""
        Try
            cnSQL = New SqlConnection(cadcon)
            cnSQL.Open()
            cmdSQL.Connection = cnSQL
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))  'Error de Conexion con la BD
        End Try
        Try
            ' Only the description changes, and TElementosFact has no format column here, so the
            ' new name shows in every format that uses the element.
            sentenciaSQL = "Update TElementosFact Set Descripcion = @Descripcion Where NumElementoFact = @NumElementoFact"
            cmdSQL.Parameters.AddWithValue("@Descripcion", Trim(CType(e.Item.FindControl("CDescripcion"), TextBox).Text))
            ' Cell 0 holds the element number, the same cell BtnAceptar_Click uses as
            ' NumElementoFact.
            cmdSQL.Parameters.AddWithValue("@NumElementoFact", e.Item.Cells(0).Text)
            cmdSQL.CommandTimeout = TimeOutCommand : cmdSQL.CommandText = sentenciaSQL : cmdSQL.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))   '-1 Error en Update
        Finally
            cnSQL.Close()
            cnSQL = Nothing
        End Try
        ' Leaves edit mode after the save and rebinds to show the new description.
        Me.DatosElementosFact.EditItemIndex = -1
        DoDataBind()
    End Sub

    Protected Sub BtnAgregarElementoFact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAgregarElementoFact.Click
        Dim cnSQL As SqlConnection = Nothing
        Dim cmdSQL As New SqlCommand
        Dim sentenciaSQL As String
        Dim cadcon As String = Application.Item("Conexion")
        sentenciaSQL = ""
        Try
            cnSQL = New SqlConnection(cadcon)
            cnSQL.Open()
            cmdSQL.Connection = cnSQL
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))  'Error de Conexion con la BD
        End Try
        Try
            ' Numbers new elements above 100: the largest number over 100 plus 1, or 101 when none
            ' exists. Example: with 101 to 105 present the new element is 106. Its type is 3, the
            ' value DoDataBind checks to keep the row's cell-2 text.
            sentenciaSQL = "Declare @NumElementoFact int " & _
        "Select @NumElementoFact = isnull(Max(NumElementoFact), 100) From TElementosFact Where NumElementoFact > 100 " & _
        "Set @NumElementoFact = @NumElementoFact + 1 " & _
        "Insert Into TElementosFact (NumElementoFact, Descripcion, Tipo) Values (@NumElementoFact, @Descripcion, 3)"
            cmdSQL.Parameters.AddWithValue("@Descripcion", Me.CElementoFact.Text)
            cmdSQL.CommandTimeout = TimeOutCommand : cmdSQL.CommandText = sentenciaSQL : cmdSQL.ExecuteNonQuery()
        Catch ex As Exception
            cnSQL.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))   '-1 Error en Insert
        End Try
        cnSQL.Close() : cnSQL = Nothing
        ' Reloads the page with the format number so the new element appears in the grid,
        ' unplaced.
        Response.Redirect("/privivan/facturacion/formatos/formato_factura.aspx" & "?NumFormatoFactura=" & Me.CNumFormatoFactura.Text)
    End Sub

    Protected Sub BtnDuplicarFormato_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDuplicarFormato.Click
        Dim cnSQL As SqlConnection = Nothing
        Dim cmdSQL As New SqlCommand
        Dim sentenciaSQL As String
        Dim cadcon As String = Application.Item("Conexion")
        sentenciaSQL = ""
        Try
            cnSQL = New SqlConnection(cadcon)
            cnSQL.Open()
            cmdSQL.Connection = cnSQL
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))  'Error de Conexion con la BD
        End Try
        Try
            ' Copies the header row with a description made of the first 15 characters, trimmed,
            ' plus COPIA: "Factura Estacion Norte" becomes "Factura EstacioCOPIA". @@identity then
            ' gives the new format number, and every position row of the source is copied to it,
            ' all in one batch with no transaction.
            sentenciaSQL = "Insert Into TTFormatoFactura (Descripcion, NumEs, NumArtFact, TamanoFact, Inicio, RenglonesTickets, ClavePemex, IVADesglosado, AjustarVolumen)" & _
                " Select Descripcion = LTrim(RTrim(SUBSTRING(Descripcion, 1, 15))) +'COPIA', NumEs, NumArtFact, TamanoFact, Inicio, RenglonesTickets, ClavePemex, IVADesglosado, AjustarVolumen From TTFormatoFactura Where NumFormatoFactura = @NumFormatoFactura " & _
                "Declare @NumFormatoFacturaNuevo int Select @NumFormatoFacturaNuevo = @@identity " & _
                "Insert Into TPosFactura (NumFormatoFactura, NumElementoFact, Renglon, Columna, Tamano, Alineacion)" & _
                " Select NumFormatoFactura = @NumFormatoFacturaNuevo, NumElementoFact, Renglon, Columna, Tamano, Alineacion" & _
                " From TPosFactura Where NumFormatoFactura = @NumFormatoFactura"
            cmdSQL.Parameters.AddWithValue("@NumFormatoFactura", Me.CNumFormatoFactura.Text)
            cmdSQL.CommandTimeout = TimeOutCommand : cmdSQL.CommandText = sentenciaSQL : cmdSQL.ExecuteNonQuery()
            ' The statement text is set to OK only after the batch succeeds; the catch redirects,
            ' so the alert below reports the result of this batch.
            sentenciaSQL = "OK"
        Catch ex As Exception
            cnSQL.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, sentenciaSQL))   '-1 Error en Insert
        End Try
        cnSQL.Close() : cnSQL = Nothing

        If sentenciaSQL = "OK" Then
            Mensaje.alert("Formato Duplicado")
        Else
            Mensaje.alert("Error al Duplicar Formato")
        End If
    End Sub

End Class
