Imports System.Data.SqlClient.SqlConnection
Imports System.Data.Sql
Imports System.Data
Imports System.Web.UI.WebControls
Partial Public Class movimientos_visual
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Runs on the page's Init event, before Page_Load. Its only job is to call
    ''' InitializeComponent, the empty method kept for the Web Forms designer.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region


    ''' <summary>
    ''' Runs on every request, whether first load or postback. It refreshes the session identifier
    ''' and checks privilege 101. Only on the first request does it build the default grid and fill
    ''' the three filter lists. A Response.Redirect with one argument ends the request, so a user
    ''' who fails a check never reaches the later steps.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'REFRESCAR IDENTIFICADOR...........................................

        'Obtener Id Desencriptado
        Try
            ' Session("CadenaLID") is computed again from the client's REMOTE_ADDR on every
            ' request, not kept from the first one.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))

            'Refrescar Identificador...............................................
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CType(Application("Conexion"), String), CType(Session("IDSession"), String), CType(Session("idenvalidar"), String), Request("idenvalidar2"), 1)
            ' The refreshed identifier goes into Session and into the idenvalidar control's Value.
            ' This has to happen before the privilege check below, because Permiso.Permiso is
            ' handed Session("idenvalidar").
            idenvalidar.Value = CType(Session("idenvalidar"), String)
        Catch
            ' A failure while getting or refreshing the identifier sends the user to the page
            ' named in Application("PaginaError"), with back=-1 and err=1100. Err.Description
            ' passes through Codificar.QuitarCambioDeLinea before it is put into the query string.
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        ' Request returns Nothing when NumEmpresa is absent, and CInt(Nothing) is 0. A non-numeric
        ' value makes CInt throw InvalidCastException, and no handler in this method catches it.
        Dim NumEmpresa As Integer = CInt(Request("NumEmpresa"))

        ''''''Verificacion de Privilegios'''''''
        Dim Permiso As New ClassSelvoto

        '101 = Permiso de Reimprimir un Ticket a consumidor
        Select Case Permiso.Permiso(CType(Application("Conexion"), String), CType(Session("idenvalidar"), String), 101)
            ' Permiso.Permiso is asked about privilege 101 for the current identifier. A result of
            ' 0 goes to the error page, -1 and 2 go to selvoto_operacion.aspx with messages, and 1
            ' lets the page go on. Any other value matches no Case, so the page also goes on, but
            ' LUsuario is not set.
            Case Is = 0
                ' On a result of 0 the error page gets back=-1 and err=0. The ref parameter
                ' carries the database and server names from Application("BD") and
                ' Application("Servidor").
                Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
            Case Is = -1
                ' The three messages are stored in Session ahead of the redirect, because the
                ' redirect URL itself carries only mensaje=1.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: ReImpresion Tickets"
                Session("mensaje3") = "Opcion: ReImpresión Tickets"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case Is = 1
                ' Only the allowed case shows the user's SobreNombre, read from the ClassSelvoto
                ' instance after its Permiso call.
                LUsuario.Text = Permiso.SobreNombre
            Case Is = 2
                ' Status 2 uses the same redirect target as -1, but with the suspended-user
                ' messages.
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' The default search, the date and hour boxes and the three dropdowns are set up only on
        ' the first GET. Postbacks leave them as posted, so the user's filter choices are not
        ' overwritten before the button handlers run.
        If Not Page.IsPostBack Then
            Dim Sql As String = ""
            ' The batch drops #TMovsConsulta if it already exists on this connection, then copies
            ' the 8 most recent TMovs rows by Fecha into it. Every search batch handed to
            ' DoDataBind must have this shape, a statement that creates #TMovsConsulta, because
            ' DoDataBind then reads that table on the same connection.
            Sql = " if object_id(N'tempdb..#TMovsConsulta') is not null drop table #TMovsConsulta Select Top 8 NumMov, NumMovFact, NumPosCarga, SecDespacho, Volumen, Monto, Fecha, FechaFact, TipoMov, NumEmpresa, NumVehiculo, NumConductor, NumDespachador, NumUsuario, NumFactura, NumSerie, Producto, FechaIni, Precio, NumCentro into #TMovsConsulta From TMovs Order By Fecha Desc  "
            ' Session("Sql") keeps the last search batch so DatosTickets_PageIndexChanged can run
            ' the same search again when the user changes grid page.
            Session("Sql") = Sql
            DoDataBind(Sql)
            ' Both date boxes start at today, formatted by Fechas.FormatoFecha with "ymd".
            ' btnAceptar later formats them again with "dmy" to match the Set Dateformat dmy in
            ' its batch.
            fc_1211920461.Value = Fechas.FormatoFecha(Now(), "ymd")
            fc_1211920532.Value = Fechas.FormatoFecha(Now(), "ymd")
            ' Each hour box gets Fechas.Horas(Now) followed directly by Fechas.Minutos(Now), with
            ' no separator. btnAceptar passes this text on to Fechas.Hora5.
            CHoraInicial.Text = Fechas.Horas(Now()) & Fechas.Minutos(Now())
            CHoraFinal.Text = Fechas.Horas(Now()) & Fechas.Minutos(Now())

            'Registro de variables de Conexion----------------------------------------------------------------
            Dim ConnJMovs As SqlClient.SqlConnection = Nothing
            ' One connection and one command serve all three dropdown queries below. The reader is
            ' reassigned for each query and must be closed before the next ExecuteReader, since a
            ' SqlConnection by default allows only one open reader at a time.
            Dim ComJMovs As New SqlClient.SqlCommand
            Dim JMovs As SqlClient.SqlDataReader = Nothing

            ' Application("Conexion") holds the connection string that every query in this class
            ' uses.
            Dim Conexion As String = Application("Conexion")

            Try
                ' If the open fails, the redirect uses back=-1 with the database and server names,
                ' the same format as every other connection-opening block in this class.
                ConnJMovs = New SqlClient.SqlConnection(Conexion)
                ConnJMovs.Open()
                ComJMovs.Connection = ConnJMovs
            Catch
                Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
            End Try
            '--------------------------------------------------------------------------------------------------

            Try
                ' Loading positions with NumPosCarga 0 or less are left out of the list, which is
                ' ordered by number.
                Sql = "Select NumPosCarga, Descripcion From TPosCarga Where NumPosCarga > 0 Order By NumPosCarga "
                ' Every command in this class takes its timeout from
                ' Global.privivan.Variables.TimeOutCommand.
                ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                ComJMovs.CommandText = Sql
                JMovs = ComJMovs.ExecuteReader

                ' The reader is bound straight to the dropdown, so its rows are consumed in one
                ' forward pass and the reader has nothing left afterwards.
                CNumPosCarga.DataSource = JMovs
                CNumPosCarga.DataBind()
                ' "Todas" is inserted at index 0 with the same text as its value. Because that
                ' value is not numeric, btnAceptar's IsNumeric test treats it as no filter on
                ' NumPosCarga.
                CNumPosCarga.Items.Insert(0, "Todas")
            Catch
            Finally
                ' An error while loading positions is ignored, leaving whatever items were bound.
                ' The reader is closed only if ExecuteReader returned one.
                If JMovs IsNot Nothing Then JMovs.Close()
            End Try

            Try
                ' Dispatchers with NumDesp 0 or less, or with SobreNombre 'BORRADO.', are
                ' excluded. The list is ordered by name rather than by number.
                Sql = "Select NumDesp, SobreNombre From TDespachadores Where NumDesp > 0 and       SobreNombre <> 'BORRADO.' Order By SobreNombre "
                ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                ComJMovs.CommandText = Sql
                JMovs = ComJMovs.ExecuteReader

                CNumDespachador.DataSource = JMovs
                CNumDespachador.DataBind()
                CNumDespachador.Items.Insert(0, "Todos")
            Catch
                ' Unlike the positions list, a failure here redirects with back=-2, and the
                ' failing SQL is the second argument to Codificar.QuitarCambioDeLinea.
                Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
            Finally
                ' Closing this reader frees the shared connection for the users query that
                ' follows.
                JMovs.Close()
            End Try

            Try
                ' Users get the same exclusion rule as dispatchers: NumUsuario above 0 and
                ' SobreNombre not 'BORRADO.'.
                Sql = "Select NumUsuario, SobreNombre From TUsuarios Where NumUsuario > 0 and       SobreNombre <> 'BORRADO.' Order By SobreNombre "
                ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                ComJMovs.CommandText = Sql
                JMovs = ComJMovs.ExecuteReader

                CNumUsuario.DataSource = JMovs
                CNumUsuario.DataBind()
                CNumUsuario.Items.Insert(0, "Todos")
            Catch
            Finally
                ' This last Finally closes the reader and then the connection shared by all three
                ' lists. The connection is released whether or not the users query succeeded.
                JMovs.Close()
                ConnJMovs.Close()
                ConnJMovs = Nothing
            End Try


        End If

    End Sub
    ''' <summary>
    ''' Runs a search batch that must create #TMovsConsulta and binds its rows to DatosTickets.
    ''' Then, for each row on the grid page now shown, it appends a hidden popup table to lblTablas
    ''' and puts a hover icon in that row. Page_Load, the paging handler, btnAceptar and
    ''' btnCincoMinutos all call it. Each call opens its own connection and runs the whole batch
    ''' again.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)
        Dim adaptador As SqlClient.SqlDataAdapter
        Dim comando As New SqlClient.SqlCommand
        'Registro de variables de Conexion----------------------------------------------------------------
        Dim Conexion As SqlClient.SqlConnection = Nothing
        ' The connection opened from this string has to stay open from the batch through the read
        ' of the temp table below.
        Dim Conex As String = CType(Application("Conexion"), String)
        Dim i As Integer

        Try
            Conexion = New SqlClient.SqlConnection(Conex)
            ' If the open fails, the redirect ends the request before the batch runs.
            Conexion.Open()
            comando.Connection = Conexion
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        ' The batch runs through ExecuteNonQuery because it only fills #TMovsConsulta. A local
        ' temp table exists only in the session that created it, so the read below must use this
        ' same open connection.
        Try
            comando.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            comando.CommandText = Sql
            comando.ExecuteNonQuery()
        Catch
            ' The connection is closed here because the redirect ends the request, and the later
            ' Finally that would close it is never reached.
            Conexion.Close()
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try

        Try
            ' Reads back every column the batch copied into the temp table, on the connection that
            ' created it.
            Sql = "Select * From #TMovsConsulta "
            adaptador = New SqlClient.SqlDataAdapter(Sql, Conexion)
            Dim grupo_datos As New DataSet
            ' The DataSet table is named TMovs, and its DefaultView becomes the grid's source. The
            ' grid's CurrentPageIndex, set by the paging handler, decides which rows become Items.
            adaptador.Fill(grupo_datos, "TMovs")
            DatosTickets.DataSource = grupo_datos.Tables("TMovs").DefaultView
            DatosTickets.DataBind()
        Catch
            ' A failure while reading or binding redirects with the SQL text. The Finally still
            ' closes the connection, because Finally blocks run while the ThreadAbortException
            ' raised by the redirect unwinds the call.
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        ' lblTablas is emptied so popups from an earlier binding do not pile up. The loop then
        ' appends one table per row of the current page.
        Me.lblTablas.Text = ""

        ' Items holds only the rows of the page now shown. So i runs from 0 to the page's row
        ' count minus 1, and the popup ids T0, T1 and so on are unique within one response.
        For i = 0 To Me.DatosTickets.Items.Count - 1
            ' The cell indexes are fixed grid column positions: 1 NumPosCarga, 2 NumMov, 3 Monto,
            ' 4 Volumen, 7 TipoMov, then 8 to 14 NumVehiculo, NumConductor, NumDespachador,
            ' NumUsuario, NumFactura, NumCentro and NumSerie. Each cell must hold text that CType
            ' can convert, or the loop throws. Moving a grid column shifts what each line reads.
            Dim NumPosCarga As Integer = CType(Me.DatosTickets.Items(i).Cells(1).Text, Integer)


            ' NumMov is the TMovs key each Dame function queries. The calls below read Cells(2)
            ' again instead of this variable, so both refer to the same column.
            Dim NumMov As Integer = CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer)
            Dim Monto As Double = CType(Me.DatosTickets.Items(i).Cells(3).Text, Double)
            Dim Volumen As Double = CType(Me.DatosTickets.Items(i).Cells(4).Text, Double)
            Dim TipoMov As String = Me.DatosTickets.Items(i).Cells(7).Text
            Dim NumVehiculo As Integer = CType(Me.DatosTickets.Items(i).Cells(8).Text, Integer)
            Dim NumConductor As Integer = CType(Me.DatosTickets.Items(i).Cells(9).Text, Integer)
            Dim NumDespachador As Integer = CType(Me.DatosTickets.Items(i).Cells(10).Text, Integer)
            Dim NumUsuario As Integer = CType(Me.DatosTickets.Items(i).Cells(11).Text, Integer)
            Dim NumFactura As Integer = CType(Me.DatosTickets.Items(i).Cells(12).Text, Integer)
            Dim NumCentro As Integer = CType(Me.DatosTickets.Items(i).Cells(13).Text, Integer)
            Dim NumSerie As Integer = CType(Me.DatosTickets.Items(i).Cells(14).Text, Integer)
            ' Facturado and Asignado both start False. Asignado is not changed anywhere in this
            ' loop, so the product sale popup built from here never includes its "Asignado a"
            ' block.
            Dim Facturado As Boolean = False
            Dim Asignado As Boolean = False


            ' Only a positive NumFactura marks the sale as invoiced. For example, NumFactura -3
            ' and 0 both leave Facturado False, while 15 sets it True.
            If NumFactura < 0 Then
                Facturado = False
            ElseIf NumFactura > 0 Then
                Facturado = True
            End If

            ' Img is the icon file name under /privivan/design/iconosmovs/. It stays empty for
            ' TipoMov 4, 6, 13 and any value with no Case. Such a row gets an img tag pointing
            ' only at the folder and no popup table.
            Dim Img As String = ""

            ' The TipoMov text picks both the Dame function that builds the popup and the row's
            ' icon. Every branch appends its table to lblTablas after two vbCr characters.
            Select Case Me.DatosTickets.Items(i).Cells(7).Text
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''TipoMov
                ''''''''''Cargos Abonos'''''''''''''''''''''''''
                Case Is = "0" ''Abono A Empresa
                    ' For type 0, NumUsuario 0 gives the company version, showing the company's
                    ' RazonSocial. Any other NumUsuario gives the dispatcher version, showing the
                    ' dispatcher's SobreNombre.
                    If NumUsuario = 0 Then
                        Img = "Correccion.gif"
                        Me.lblTablas.Text &= vbCr & vbCr & DameAbono(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                    Else
                        Img = "Correccion.gif"
                        Me.lblTablas.Text &= vbCr & vbCr & DameAbonoDesp(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                    End If
                ' Type 1 splits on NumUsuario exactly as type 0 does, but calls the charge
                ' builders.
                Case Is = "1" ''Cargo A Empresa
                    If NumUsuario = 0 Then
                        Img = "Correccion.gif"
                        Me.lblTablas.Text &= vbCr & vbCr & DameCargo(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                    Else
                        Img = "Correccion.gif"
                        Me.lblTablas.Text &= vbCr & vbCr & DameCargoDesp(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                    End If
                Case Is = "2" 'VentaContado
                    ' NumCentro above 3, for example 4, selects the product sale popup. 3 or less,
                    ' including 0, selects the plain cash sale popup.
                    If NumCentro > 3 Then
                        'Venta de Productos (Aceite)
                        Img = "VentaContadoAceite.gif"
                        ' Facturado and the always-False Asignado are passed on. That function
                        ' decides from them, not from the data, which extra blocks to add.
                        Me.lblTablas.Text &= vbCr & vbCr & DameTablaVentaContadoAceite(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), Facturado, Asignado, i)
                    Else
                        Img = "VentaContado.gif"
                        Me.lblTablas.Text &= vbCr & vbCr & DameTablaVentaContado(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), Facturado, i)
                    End If
                ' The four Ifs below are not chained with ElseIf, but their NumSerie, NumConductor
                ' and NumDespachador ranges never overlap, so at most one fires. A credit sale
                ' matching none gets no popup and an empty Img. For example, NumConductor 2,
                ' NumDespachador 0 and NumSerie 3 matches none.
                Case Is = "3" 'VentaCredito

                    ' NumConductor above 0 with NumSerie from 5 to 8 (for example 6) is shown as a
                    ' credit sale to a vehicle.
                    If NumConductor > 0 And NumSerie > 4 And NumSerie < 9 Then
                        'VenCreVehiculo
                        Img = "VentaCreditoVehiculo.gif"
                        Me.lblTablas.Text &= vbCr & vbCr & DameTablaVentaCreditoVehiculo(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                    End If

                    ' NumDespachador above 0 with NumSerie from 1 to 4 uses the driver credit
                    ' popup.
                    If NumDespachador > 0 And NumSerie > 0 And NumSerie < 5 Then
                        Img = "VentaCreditoConductor.gif"
                        Me.lblTablas.Text &= vbCr & vbCr & DameTablaVentaCreditoConductor(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                    End If

                    ' NumPosCarga 0 together with NumSerie 0 is the manual credit sale case.
                    If NumPosCarga = 0 And NumSerie = 0 Then
                        Img = "VentaManual.gif"
                        Me.lblTablas.Text &= vbCr & vbCr & DameTablaVentaCreditoManual(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                    End If

                    ' A positive NumSerie with NumConductor 0 and NumDespachador 0 is shown as a
                    ' sale to a centre.
                    If NumSerie > 0 And NumConductor = 0 And NumDespachador = 0 Then
                        Img = "VentaCreditoCentro2.gif"
                        Me.lblTablas.Text &= vbCr & vbCr & DameTablaVentaCentro(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                    End If

                ' Type 4 has no branch, so the row keeps an empty Img and gets no popup.
                Case Is = "4"


                ' Type 5 uses DameCorteTurno, which reads only TMovs.
                Case Is = "5" 'CorteTurno
                    Img = "CorteTurno.gif"
                    Me.lblTablas.Text &= vbCr & vbCr & DameCorteTurno(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)

                ' Types 6 and 13 are handled like 4: no icon file and no popup.
                Case Is = "6"
                Case Is = "7" 'Pago Facturas
                    Img = "Pago.gif"
                    Me.lblTablas.Text &= vbCr & vbCr & DamePagoFactura(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                ' Type 8 uses the cancellation builder, which runs the same invoice join as the
                ' payment builder.
                Case Is = "8" 'Cancelación de Pagos Factura
                    Img = "CancPago.gif"
                    Me.lblTablas.Text &= vbCr & vbCr & DameCancPagoFactura(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                Case Is = "9" 'Pago Facturas de Contado
                    Img = "PagoFacturaContado.gif"
                    Me.lblTablas.Text &= vbCr & vbCr & DameFacturaContado(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                ' Type 10 reuses the type 9 builder and then swaps its title and icon path by text
                ' replacement. The search strings must match DameFacturaContado's markup exactly,
                ' or the popup keeps the type 9 title or icon.
                Case Is = "10" 'Cancelación de Pagos Factura de Contado
                    Img = "CancPagoFacturaContado.gif"
                    Me.lblTablas.Text &= vbCr & vbCr & DameFacturaContado(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i).Replace("<strong>Pago Factura Contado</strong>", "<strong>Cancelacion de Pago Factura Contado</strong>").Replace("/PagoFacturaContado.gif", "/CancPagoFacturaContado.gif")
                ' Types 11 and 12 read only TMovs and take the company from TMovs.NumEmpresa, not
                ' from an invoice.
                Case Is = "11" 'Pago a Cuenta
                    Img = "Pago.gif"
                    Me.lblTablas.Text &= vbCr & vbCr & DamePagoaCuenta(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                Case Is = "12" 'Cancelacion del Pago a la Cuenta
                    Img = "CancPago.gif"
                    Me.lblTablas.Text &= vbCr & vbCr & DameCancPagoaCuenta(CType(Me.DatosTickets.Items(i).Cells(2).Text, Integer), i)
                Case Is = "13"

            End Select
            ' lblImg is found inside each grid item. Its Text holds raw HTML, so the img tag is
            ' rendered as markup.
            Dim lbl As Label = CType(Me.DatosTickets.Items(i).FindControl("lblImg"), Label)

            ' The hover handlers receive T followed by the row index, the same id the Dame
            ' functions give their tables. Hovering the third row of a page therefore calls
            ' mostrar(T2) and quitar(T2) for that row's hidden popup.
            lbl.Text = "<img src='/privivan/design/iconosmovs/" & Img & "' width='50' height='50' " & "onmouseover='mostrar(T" & i.ToString & ")' onmouseout='quitar(T" & i.ToString & ")'>"


        Next

    End Sub

    ''' <summary>
    ''' Builds the hidden popup for a credit to a company. It reads one TMovs row, with the user's
    ''' SobreNombre and the company's RazonSocial looked up by subquery. Like every Dame function,
    ''' it opens and closes its own connection, so a page of n rows makes n extra connections
    ''' besides DoDataBind's.
    ''' </summary>
    Private Function DameAbono(ByVal NumMov As Integer, ByVal i As Integer) As String
        'Para Mostrarlo en la Tabla
        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Fecha As String = ""
        Dim Descripcion As String = ""
        Dim Monto As Double
        Dim RazonSocial As String = ""
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Usuario As String = ""

        ' A failed open redirects and ends the request, so the query below only runs on an open
        ' connection.
        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            ' NumMov is an Integer turned into text with ToString, so only digits and possibly a
            ' minus sign reach the statement. The vbTab is only whitespace inside the SQL.
            Sql = "Select " & vbTab & "Fecha, Descripcion, Monto, " & _
                  "Usuario=(Select SobreNombre From TUsuarios Where " & _
                  "NumUsuario = TMovs.NumUsuario), " & _
                  "RazonSocial = (Select RazonSocial From TEmpresas Where " & _
                  "NumEmpresa = TMovs.NumEmpresa) " & _
                  "From TMovs Where TMovs.NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            ' If no TMovs row has this NumMov, Read returns False, the first column access throws,
            ' and the Catch sends the user to the error page.
            JMovs.Read()

            ' CType throws InvalidCastException on a DBNull value. So a NULL Descripcion, or a
            ' NumEmpresa or NumUsuario with no row in TEmpresas or TUsuarios, also ends on the
            ' error page.
            Fecha = CType(JMovs("Fecha"), String)
            Descripcion = CType(JMovs("Descripcion"), String)
            Monto = CType(JMovs("Monto"), Double)
            RazonSocial = CType(JMovs("RazonSocial"), String)
            Usuario = CType(JMovs("Usuario"), String)
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try


        ' The table gets name and id T{i} and starts hidden with display:none, which is the id the
        ' row icon's hover handlers use. Text values go through Server.HtmlEncode, and Monto goes
        ' through FormatCurrency, which follows the current thread culture.
        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' width='80' valign='center' align='middle'><img src='/privivan/design/iconosmovs/Correccion.gif'><br /></td><td align='middle' colspan='2'><strong>Abono a Empresa</strong></td></tr><tr><td><table><tr><td>Razon Social</td><td>" & Server.HtmlEncode(RazonSocial) & "</td></tr><tr><td>Descripcion</td><td>" & Server.HtmlEncode(Descripcion) & "</td></tr><tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr><tr><td>Usuario</td><td>" & Server.HtmlEncode(Usuario) & "</td></tr><tr><td>Monto</td><td>" & FormatCurrency(Monto) & "</td></tr></table></td></tr></table></td></tr></table></font>"

        ' The reader and connection are closed only after the HTML is built. On the error path the
        ' redirect ends the request before this point.
        CerrarLectura(JMovs, ConnJMovs)
        ' The function returns its result by assigning to its own name.
        DameAbono = respuesta
    End Function


    ''' <summary>
    ''' Runs the same query and builds the same layout as DameAbono. Only the heading differs:
    ''' "Cargo a Empresa".
    ''' </summary>
    Private Function DameCargo(ByVal NumMov As Integer, ByVal i As Integer) As String

        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Fecha As String = ""
        Dim Descripcion As String = ""
        Dim Monto As Double
        Dim RazonSocial As String = ""
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Usuario As String = ""

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            Sql = "Select " & vbTab & "Fecha, Descripcion, Monto, " & _
                  "Usuario=(Select SobreNombre From TUsuarios Where " & _
                  "NumUsuario = TMovs.NumUsuario), " & _
                  "RazonSocial = (Select RazonSocial From TEmpresas Where " & _
                  "NumEmpresa = TMovs.NumEmpresa) " & _
                  "From TMovs Where TMovs.NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Fecha = CType(JMovs("Fecha"), String)
            Descripcion = CType(JMovs("Descripcion"), String)
            Monto = CType(JMovs("Monto"), Double)
            RazonSocial = CType(JMovs("RazonSocial"), String)
            Usuario = CType(JMovs("Usuario"), String)
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try

        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' width='80' valign='center' align='middle'><img src='/privivan/design/iconosmovs/Correccion.gif'><br /></td><td align='middle' colspan='2'><strong>Cargo a Empresa</strong></td></tr><tr><td><table><tr><td>Razon Social</td><td>" & Server.HtmlEncode(RazonSocial) & "</td></tr><tr><td>Descripcion</td><td>" & Server.HtmlEncode(Descripcion) & "</td></tr><tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr><tr><td>Usuario</td><td>" & Server.HtmlEncode(Usuario) & "</td></tr><tr><td>Monto</td><td>" & FormatCurrency(Monto) & "</td></tr></table></td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameCargo = respuesta

    End Function

    ''' <summary>
    ''' Has the same shape as DameAbono, but the second lookup is the dispatcher's SobreNombre from
    ''' TDespachadores by TMovs.NumDespachador. DoDataBind calls it for type 0 rows with a nonzero
    ''' NumUsuario.
    ''' </summary>
    Private Function DameAbonoDesp(ByVal NumMov As Integer, ByVal i As Integer) As String
        'Para Mostrarlo en la Tabla
        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Fecha As String = ""
        Dim Descripcion As String = ""
        Dim Monto As Double
        Dim Despachadora As String = ""
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Usuario As String = ""

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            ' A NumDespachador with no TDespachadores row makes this subquery NULL, and the CType
            ' below then throws into the error redirect.
            Sql = "Select " & vbTab & "Fecha, Descripcion, Monto, " & _
                  "Usuario=(Select SobreNombre From TUsuarios Where " & _
                  "NumUsuario = TMovs.NumUsuario), " & _
                  "Despachador = (Select SobreNombre From TDespachadores Where " & _
                  "NumDesp = TMovs.NumDespachador) " & _
                  "From TMovs Where TMovs.NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Fecha = CType(JMovs("Fecha"), String)
            Descripcion = CType(JMovs("Descripcion"), String)
            Monto = CType(JMovs("Monto"), Double)
            Despachadora = CType(JMovs("Despachador"), String)
            Usuario = CType(JMovs("Usuario"), String)
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try


        ' The heading reads "Abono a Despachador", and the first detail row shows the dispatcher
        ' name read above.
        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' width='80' valign='center' align='middle'><img src='/privivan/design/iconosmovs/Correccion.gif'><br /></td><td align='middle' colspan='2'><strong>Abono a Despachador</strong></td></tr><tr><td><table><tr><td>Despachador</td><td>" & Despachadora & "</td></tr><tr><td>Descripcion</td><td>" & Descripcion & "</td></tr><tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr><tr><td>Usuario</td><td>" & Usuario & "</td></tr><tr><td>Monto</td><td>" & FormatCurrency(Monto) & "</td></tr></table></td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameAbonoDesp = respuesta
    End Function


    ''' <summary>
    ''' The dispatcher version of the charge popup, running the same query as DameAbonoDesp. Its
    ''' heading is only "Cargo".
    ''' </summary>
    Private Function DameCargoDesp(ByVal NumMov As Integer, ByVal i As Integer) As String

        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Fecha As String = ""
        Dim Descripcion As String = ""
        Dim Monto As Double
        Dim Despachadora As String = ""
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Usuario As String = ""

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            Sql = "Select " & vbTab & "Fecha, Descripcion, Monto, " & _
                  "Usuario=(Select SobreNombre From TUsuarios Where " & _
                  "NumUsuario = TMovs.NumUsuario), " & _
                  "Despachador = (Select SobreNombre From TDespachadores Where " & _
                  "NumDesp = TMovs.NumDespachador) " & _
                  "From TMovs Where TMovs.NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()
            Fecha = CType(JMovs("Fecha"), String)
            Descripcion = CType(JMovs("Descripcion"), String)
            Monto = CType(JMovs("Monto"), Double)
            Despachadora = CType(JMovs("Despachador"), String)
            Usuario = CType(JMovs("Usuario"), String)
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try


        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' width='80' valign='center' align='middle'><img src='/privivan/design/iconosmovs/Correccion.gif'><br /></td><td align='middle' colspan='2'><strong>Cargo</strong></td></tr><tr><td><table><tr><td>Despachador</td><td>" & Despachadora & "</td></tr><tr><td>Descripcion</td><td>" & Descripcion & "</td></tr><tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr><tr><td>Usuario</td><td>" & Usuario & "</td></tr><tr><td>Monto</td><td>" & FormatCurrency(Monto) & "</td></tr></table></td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameCargoDesp = respuesta

    End Function


    ''' <summary>
    ''' Builds the cash sale popup. Volume, price and amount go on the left; start and end dates,
    ''' dispatcher and loading position go on the right. A "Facturado a" block is added when the
    ''' caller says the sale is invoiced. An "Asignado a" block is added when another TMovs row
    ''' points back to this one through NumMovFact.
    ''' </summary>
    Public Function DameTablaVentaContado(ByVal NumMov As Integer, ByVal Facturado As Boolean, ByVal i As Integer) As String

        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Producto As String = ""
        Dim Volumen As Double
        Dim Precio As Double
        Dim Monto As Double
        Dim FechaIni As String = ""
        Dim Fecha As String = ""
        Dim Despachador As String = ""
        Dim NumPosCarga As Integer
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Empresa As String = ""
        Dim Factura As String = ""
        Dim NumMovAsignado As Integer
        Dim Reasignado As Boolean = False

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            ' Factura is the series Descripcion followed by Str(NumFactura) when the number is
            ' positive, and just Str(NumFactura) otherwise. T-SQL Str pads to 10 characters, so
            ' series "A" with number 123 gives "A", then seven spaces, then "123".
            Sql = "Select NumPosCarga, FechaIni, Fecha, Volumen, Precio, Monto, " & _
                    "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                    "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
                    "Factura = Case When NumFactura > 0 then " & _
                                "(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie)+Str(NumFactura) " & _
                                "Else Str(NumFactura) End, " & _
                    "EmpresaFactura = (Select RazonSocial From TEmpresas Where NumEmpresa = (Select NumEmpresa From TFacturas Where " & _
                    "NumFactura = TMovs.NumFactura and NumSerie = TMovs.NumSerie)), " & _
                    "NumMovAsignado = isnull((Select NumMov From TMovs as TM Where TM.NumMovFact = TMovs.NumMov), 0), " & _
                    "EmpresaReasignado = (Select RazonSocial From TEmpresas Where NumEmpresa = (Select NumEmpresa From TMovs as TM Where TM.NumMovFact = TMovs.NumMov)) " & _
                    "From TMovs Where NumMov = " & NumMov.ToString
            ' NumMovAsignado is the NumMov of the row whose NumMovFact equals this movement, or 0
            ' when there is none, and EmpresaReasignado is that row's company. Each scalar
            ' subquery must return at most one row, since SQL Server raises an error otherwise,
            ' and that error lands in the Catch.
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Producto = CType(JMovs("Producto"), String)
            ' Volumen is rounded to two decimals by formatting it and converting it back, so
            ' 40.256 becomes 40.26. Precio and Monto go through FormatCurrency with two digits in
            ' the same way before the conversion back to Double.
            Volumen = CType(FormatNumber(JMovs("Volumen"), 2), Double)
            Precio = CType(FormatCurrency(JMovs("Precio"), 2), Double)
            Monto = CType(FormatCurrency(JMovs("Monto"), 2), Double)
            FechaIni = CType(JMovs("FechaIni"), String)
            Fecha = CType(JMovs("Fecha"), String)
            Despachador = CType(JMovs("Despachador"), String)
            NumPosCarga = CType(JMovs("NumPosCarga"), Integer)

            ' Facturado comes from the caller, where it means NumFactura above 0, not from this
            ' query.
            If Facturado Then
                Empresa = CType(JMovs("EmpresaFactura"), String)
                Factura = CType(JMovs("Factura"), String)
            End If
            NumMovAsignado = CType(JMovs("NumMovAsignado"), Integer)
            ' A reassigned movement overwrites Empresa. When both Facturado and Reasignado hold,
            ' both blocks show the reassigned company's RazonSocial.
            If NumMovAsignado > 0 Then
                Empresa = CType(JMovs("EmpresaReasignado"), String)
                Reasignado = True
            End If

        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try

        ' The base markup ends inside an open cell. The invoice and assignment blocks below are
        ' appended into that cell, and the last statement closes the remaining tags.
        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' valign='center' width='80' align='middle'><img src='/privivan/design/iconosmovs/VentaContado.gif'><br />" & Producto & "</td><td align='middle' colspan='2'><b>VENTA CONTADO</b></td></tr><tr><td><table>" & _
                    "<tr><td>Volumen</td><td align='right'>" & FormatNumber(Volumen) & "</td></tr>" & _
                    "<tr><td>Precio</td><td align='right'>" & Precio.ToString & "</td></tr>" & _
                    "<tr><td>Monto</td><td align='right'>" & FormatCurrency(Monto) & "</td></tr>" & _
                    "</table></td>" & vbCr & _
                    "<td><table><tr><td>Fecha Inicio</td><td>" & Fechas.FechaHora(FechaIni) & "</td></tr>" & _
                    "<tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr>" & _
                    "<tr><td>Despachador</td><td>" & Despachador & "</td></tr>" & _
                    "<tr><td>Pos. Carga</td><td>" & NumPosCarga.ToString & "</td></tr>" & _
                    "</table></td></tr><tr><td></td><td colspan='2'>"

        If Facturado Then
            respuesta &= vbCr & _
                         "<table><tr><td colspan='2'>Facturado a:</td></tr><tr><td>Razon Social</td><td>" & Empresa & "</td></tr><tr><td>Factura</td><td>" & Factura & "</td></tr>" & _
                         "</table></td></tr></table>"
        End If

        ' The "Factura" row of this block shows NumMovAsignado, the number of the movement that
        ' points here, not an invoice number.
        If Reasignado Then
            respuesta &= vbCr & _
                "<table><tr><td colspan='2'>Asignado a:</td></tr><tr><td>Razon Social</td><td>" & Empresa & "</td></tr><tr><td>Factura</td><td>" & NumMovAsignado.ToString & "</td></tr>" & _
                "</table></td></tr></table>"
        End If

        respuesta = respuesta & "</td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameTablaVentaContado = respuesta

    End Function


    ''' <summary>
    ''' Builds the popup for a cash sale chosen when NumCentro is above 3. It shows product, volume,
    ''' price, amount and date, plus a dispatcher line only when one is set. The invoice and
    ''' assignment blocks depend on the two Boolean arguments, not on the data.
    ''' </summary>
    Public Function DameTablaVentaContadoAceite(ByVal NumMov As Integer, ByVal Facturado As Boolean, ByVal Asignado As Boolean, ByVal i As Integer) As String

        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Producto As String = ""
        Dim Volumen As Double
        Dim Precio As Double
        Dim Monto As Double
        Dim Fecha As String = ""
        Dim Despachador As String = ""
        Dim NumDespachador As Integer
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Empresa As String = ""
        Dim Factura As String = ""
        Dim NumMovAsignado As Integer

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            Sql = "Select Fecha, Volumen, Precio, Monto, NumDespachador, Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                  "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
                  "Factura = Case When NumFactura > 0 then (Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie)+Str(NumFactura) Else Str(NumFactura) End, " & _
                  "EmpresaFactura = (Select RazonSocial From TEmpresas Where NumEmpresa = (Select NumEmpresa From TFacturas Where " & _
                  "NumFactura = TMovs.NumFactura and NumSerie = TMovs.NumSerie)), " & _
                  "NumMovAsignado = isnull((Select NumMov From TMovs as TM Where TM.NumMovFact = TMovs.NumMov), 0), " & _
                  "EmpresaReasignado = (Select RazonSocial From TEmpresas Where NumEmpresa = (Select NumEmpresa From TMovs as TM Where TM.NumMovFact = TMovs.NumMov)) " & _
                  "From TMovs Where NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Producto = CType(JMovs("Producto"), String)
            ' Unlike the plain cash sale popup, these values are used as read, with no rounding
            ' round trip.
            Volumen = CType(JMovs("Volumen"), Double)
            Precio = CType(JMovs("Precio"), Double)
            Monto = CType(JMovs("Monto"), Double)
            NumDespachador = CType(JMovs("NumDespachador"), Integer)
            Fecha = CType(JMovs("Fecha"), String)

            ' With NumDespachador 0 or less, Despachador stays empty and the cell below Fecha
            ' renders blank.
            If NumDespachador > 0 Then
                Despachador = "Despachador " + JMovs("Despachador")
            End If

            If Facturado Then
                Empresa = CType(JMovs("EmpresaFactura"), String)
                Factura = CType(JMovs("Factura"), String)
            End If

            ' Assignment data is read only when the caller passes Asignado True. EmpresaReasignado
            ' then overwrites the invoice company, as in the cash sale popup.
            If Asignado Then
                Empresa = CType(JMovs("EmpresaReasignado"), String)
                NumMovAsignado = CType(JMovs("NumMovAsignado"), Integer)
            End If

        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try

        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' valign='center' width='80' align='middle'><img src='/privivan/design/iconosmovs/VentaContadoAceite.gif'><br />" & Producto & "</td><td align='middle' colspan='2'><strong>VENTA PRODUCTOS CONTADO</strong></td></tr><tr><td><table>" & _
                    "<tr><td>Volumen</td><td align='right'>" & FormatNumber(Volumen) & "</td></tr>" & _
                    "<tr><td>Precio</td><td align='right'>" & Precio.ToString & "</td></tr>" & _
                    "<tr><td>Monto</td><td align='right'>" & FormatCurrency(Monto) & "</td></tr>" & _
                    "</table></td><td><table><tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr><tr><td colspan='2'>" & Despachador & "</td></tr></table></td></tr><tr><td></td><td colspan='2'>"

        If Facturado Then
            respuesta &= "<table><tr><td colspan='2'>Facturado a:</td></tr><tr><td>Razon Social</td><td>" & Empresa & "</td></tr><tr><td>Factura</td><td>" & Factura & "</td></tr>" & _
                         "</table></td></tr></table>"
        End If

        If Asignado Then
            respuesta &= "<table><tr><td colspan='2'>Asignado a:</td></tr><tr><td>Razon Social</td><td>" & Empresa & "</td></tr><tr><td>Factura</td><td>" & NumMovAsignado.ToString & "</td></tr>" & _
                "</table></td></tr></table>"
        End If

        ' This closing string has fewer closing tags than the plain cash sale popup's, matching
        ' the shorter nesting of this layout.
        respuesta = respuesta & "</td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameTablaVentaContadoAceite = respuesta

    End Function

    ''' <summary>
    ''' Builds the popup for a cash invoice payment by joining TMovs to TFacturas on NumFactura and
    ''' NumSerie. It shows the payment from TMovs.Monto next to the invoice total from
    ''' TFacturas.Monto. DoDataBind also uses it for type 10 and rewrites the title and icon
    ''' afterwards.
    ''' </summary>
    Private Function DameFacturaContado(ByVal NumMov As Integer, ByVal i As Integer) As String
        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Fecha_Emision As String = ""
        Dim Concepto As String = ""
        Dim Cancelada As String = ""
        Dim MontoFactura As Double
        Dim MontoPago As Double
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim RazonSocial As String = ""
        Dim Factura As String = ""
        Dim Usuario As String = ""
        Dim TipoFactura As String = ""

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            ' The comma join with two equality conditions acts as an inner join. A movement whose
            ' invoice is not in TFacturas returns no row, and the first column access below throws
            ' into the error redirect.
            Sql = "Select " & vbTab & "Fecha_Emision, Concepto, Cancelada, MontoFactura = TFacturas.Monto, " & _
                  "MontoPago = TMovs.Monto, " & _
                  "Usuario=(Select SobreNombre From TUsuarios Where " & _
                  "NumUsuario = TMovs.NumUsuario), " & _
                  "Factura = (Select Descripcion From TSeriesFact Where NumSerie = TFacturas.NumSerie)+Str(TFacturas.NumFactura), " & _
                  "RazonSocial = (Select RazonSocial From TEmpresas Where " & _
                  "NumEmpresa = TFacturas.NumEmpresa), " & _
                  "TipoFactura = (Select Descripcion From TTFactura Where TipoFactura = TFacturas.TipoFactura) " & _
                  "From TFacturas, TMovs Where TFacturas.NumFactura = TMovs.NumFactura and TFacturas.NumSerie = TMovs.NumSerie " & _
                  "and TMovs.NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Fecha_Emision = CType(JMovs("Fecha_Emision"), String)
            Concepto = CType(JMovs("Concepto"), String)
            Cancelada = CType(JMovs("Cancelada"), String)
            MontoPago = CType(JMovs("MontoPago"), Double)
            MontoFactura = CType(JMovs("MontoFactura"), Double)
            Factura = CType(JMovs("Factura"), String)
            RazonSocial = CType(JMovs("RazonSocial"), String)
            TipoFactura = CType(JMovs("TipoFactura"), String)
            Usuario = CType(JMovs("Usuario"), String)

            ' Cancelada is read as text and trimmed. Only "0" counts as not cancelled; any other
            ' value, an empty string included, prints "Factura Cancelada" under the invoice
            ' number.
            If Trim(Cancelada) <> "0" Then
                Cancelada = "Factura Cancelada"
            Else
                Cancelada = ""
            End If

        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try


        ' Fecha_Emision was turned into a String above. FormatDateTime turns it back into a date
        ' and prints only the short date part, with both conversions following the current
        ' culture.
        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
            " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
            " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
            " <tr><td><table width='100%'><tr><td rowspan='2' width='80' valign='center' align='middle'><img src='/privivan/design/iconosmovs/PagoFacturaContado.gif'><br />" & _
            Factura & "<br />" & Cancelada & _
            "</td><td align='middle' colspan='2'><strong>Pago Factura Contado</strong></td></tr>" & _
            "<tr><td><table><tr><td>Razon Social</td><td>" & RazonSocial & "</td></tr>" & _
            "<tr><td>Concepto</td><td>" & Concepto & "</td></tr>" & _
            "<tr><td>Fecha Emision</td><td>" & FormatDateTime(Fecha_Emision, DateFormat.ShortDate) & "</td></tr>" & _
            "<tr><td>Usuario</td><td>" & Usuario & "</td></tr>" & _
            "<tr><td>MontoPago</td><td>" & FormatCurrency(MontoPago) & "</td></tr>" & _
            "<tr><td>MontoFactura</td><td>" & FormatCurrency(MontoFactura) & "</td></tr>" & _
            "</table></td></tr></table></td></tr></table></font>"


        CerrarLectura(JMovs, ConnJMovs)
        DameFacturaContado = respuesta

    End Function

    ''' <summary>
    ''' Runs the same join and reads the same fields as DameFacturaContado, for type 7. Only the
    ''' icon, the heading and the Concepto column widths differ.
    ''' </summary>
    Private Function DamePagoFactura(ByVal NumMov As Integer, ByVal i As Integer) As String


        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String
        Dim Fecha_Emision As String = ""
        Dim Concepto As String = ""
        Dim Cancelada As String = ""
        Dim MontoFactura As Double
        Dim MontoPago As Double
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim RazonSocial As String = ""
        Dim Factura As String = ""
        Dim Usuario As String = ""
        Dim TipoFactura As String = ""

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            Sql = "Select " & vbTab & "Fecha_Emision, Concepto, Cancelada, MontoFactura = TFacturas.Monto, " & _
                  "MontoPago = TMovs.Monto, " & _
                  "Usuario=(Select SobreNombre From TUsuarios Where " & _
                  "NumUsuario = TMovs.NumUsuario), " & _
                  "Factura = (Select Descripcion From TSeriesFact Where NumSerie = TFacturas.NumSerie)+Str(TFacturas.NumFactura), " & _
                  "RazonSocial = (Select RazonSocial From TEmpresas Where " & _
                  "NumEmpresa = TFacturas.NumEmpresa), " & _
                  "TipoFactura = (Select Descripcion From TTFactura Where TipoFactura = TFacturas.TipoFactura) " & _
                  "From TFacturas, TMovs Where TFacturas.NumFactura = TMovs.NumFactura and TFacturas.NumSerie = TMovs.NumSerie " & _
                  "and TMovs.NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Fecha_Emision = CType(JMovs("Fecha_Emision"), String)
            Concepto = CType(JMovs("Concepto"), String)
            Cancelada = CType(JMovs("Cancelada"), String)
            MontoPago = CType(JMovs("MontoPago"), Double)
            MontoFactura = CType(JMovs("MontoFactura"), Double)
            Factura = CType(JMovs("Factura"), String)
            RazonSocial = CType(JMovs("RazonSocial"), String)
            TipoFactura = CType(JMovs("TipoFactura"), String)
            Usuario = CType(JMovs("Usuario"), String)

            If Trim(Cancelada) <> "0" Then
                Cancelada = "Factura Cancelada"
            Else
                Cancelada = ""
            End If

        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try


        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' width='80' valign='center' align='middle'><img src='/privivan/design/iconosmovs/Pago.gif'><br />" & _
                    Factura & "<br />" & Cancelada & _
                    "</td><td align='middle' colspan='2'><strong>Pago Factura</strong></td></tr>" & _
                    "<tr><td><table><tr><td>Razon Social</td><td>" & RazonSocial & "</td></tr>" & _
                    "<tr><td width='20%'>Concepto</td><td width='80%'>" & Concepto & "</td></tr>" & _
                    "<tr><td>Fecha Emision</td><td>" & FormatDateTime(Fecha_Emision, DateFormat.ShortDate) & "</td></tr>" & _
                    "<tr><td>Usuario</td><td>" & Usuario & "</td></tr>" & _
                    "<tr><td>Monto Pago</td><td>" & FormatCurrency(MontoPago) & "</td></tr>" & _
                    "<tr><td>Monto Factura</td><td>" & FormatCurrency(MontoFactura) & "</td></tr>" & _
                    "</table></td></tr></table></td></tr></table></font>"


        CerrarLectura(JMovs, ConnJMovs)
        DamePagoFactura = respuesta
    End Function

    ''' <summary>
    ''' Runs the same invoice join again, for type 8. The movement's amount is labelled "Monto
    ''' Cancelacion".
    ''' </summary>
    Private Function DameCancPagoFactura(ByVal NumMov As Integer, ByVal i As Integer) As String

        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String
        Dim Fecha_Emision As String = ""
        Dim Concepto As String = ""
        Dim Cancelada As String = ""
        Dim MontoFactura As Double
        Dim MontoPago As Double
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim RazonSocial As String = ""
        Dim Factura As String = ""
        Dim Usuario As String = ""
        Dim TipoFactura As String = ""

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            Sql = "Select " & vbTab & "Fecha_Emision, Concepto, Cancelada, MontoFactura = TFacturas.Monto, " & _
                  "MontoPago = TMovs.Monto, " & _
                  "Usuario=(Select SobreNombre From TUsuarios Where " & _
                  "NumUsuario = TMovs.NumUsuario), " & _
                  "Factura = (Select Descripcion From TSeriesFact Where NumSerie = TFacturas.NumSerie)+Str(TFacturas.NumFactura), " & _
                  "RazonSocial = (Select RazonSocial From TEmpresas Where " & _
                  "NumEmpresa = TFacturas.NumEmpresa), " & _
                  "TipoFactura = (Select Descripcion From TTFactura Where TipoFactura = TFacturas.TipoFactura) " & _
                  "From TFacturas, TMovs Where TFacturas.NumFactura = TMovs.NumFactura and TFacturas.NumSerie = TMovs.NumSerie " & _
                  "and TMovs.NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Fecha_Emision = CType(JMovs("Fecha_Emision"), String)
            Concepto = CType(JMovs("Concepto"), String)
            Cancelada = CType(JMovs("Cancelada"), String)
            MontoPago = CType(JMovs("MontoPago"), Double)
            MontoFactura = CType(JMovs("MontoFactura"), Double)
            Factura = CType(JMovs("Factura"), String)
            RazonSocial = CType(JMovs("RazonSocial"), String)
            TipoFactura = CType(JMovs("TipoFactura"), String)
            Usuario = CType(JMovs("Usuario"), String)

            If Trim(Cancelada) <> "0" Then
                Cancelada = "Factura Cancelada"
            Else
                Cancelada = ""
            End If

        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try


        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' width='80' valign='center' align='middle'><img src='/privivan/design/iconosmovs/CancPago.gif'><br />" & _
                    Factura & "<br />" & Cancelada & _
                    "</td><td align='middle' colspan='2'><strong>Cancelacion de Pago Factura</strong></td></tr>" & _
                    "<tr><td><table><tr><td>Razon Social</td><td>" & RazonSocial & "</td></tr>" & _
                    "<tr><td>Concepto</td><td>" & Concepto & "</td></tr>" & _
                    "<tr><td>Fecha Emision</td><td>" & FormatDateTime(Fecha_Emision, DateFormat.ShortDate) & "</td></tr>" & _
                    "<tr><td>Usuario</td><td>" & Usuario & "</td></tr>" & _
                    "<tr><td>Monto Cancelacion</td><td>" & FormatCurrency(MontoPago) & "</td></tr>" & _
                    "<tr><td>Monto Factura</td><td>" & FormatCurrency(MontoFactura) & "</td></tr>" & _
                    "</table></td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameCancPagoFactura = respuesta

    End Function

    ''' <summary>
    ''' Builds the type 11 popup using the same TMovs-only query as DameAbono, with Pago.gif and the
    ''' heading "Pago a la Cuenta".
    ''' </summary>
    Private Function DamePagoaCuenta(ByVal NumMov As Integer, ByVal i As Integer) As String

        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Fecha As String = ""
        Dim Descripcion As String = ""
        Dim Monto As Double
        Dim RazonSocial As String = ""
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Usuario As String = ""

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            Sql = "Select " & vbTab & "Fecha, Descripcion, Monto, " & _
                  "Usuario=(Select SobreNombre From TUsuarios Where " & _
                  "NumUsuario = TMovs.NumUsuario), " & _
                  "RazonSocial = (Select RazonSocial From TEmpresas Where " & _
                  "NumEmpresa = TMovs.NumEmpresa) " & _
                  "From TMovs Where TMovs.NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Fecha = CType(JMovs("Fecha"), String)
            Descripcion = CType(JMovs("Descripcion"), String)
            Monto = CType(JMovs("Monto"), Double)
            RazonSocial = CType(JMovs("RazonSocial"), String)
            Usuario = CType(JMovs("Usuario"), String)
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try

        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' width='80' valign='center' align='middle'><img src='/privivan/design/iconosmovs/Pago.gif'><br /></td><td align='middle' colspan='2'><strong>Pago a la Cuenta</strong></td></tr><tr><td><table><tr><td>Razon Social</td><td>" & RazonSocial & "</td></tr><tr><td>Descripcion</td><td>" & Descripcion & "</td></tr><tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr><tr><td>Usuario</td><td>" & Usuario & "</td></tr><tr><td>Monto</td><td>" & FormatCurrency(Monto) & "</td></tr></table></td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DamePagoaCuenta = respuesta
    End Function

    ''' <summary>
    ''' Builds the type 12 popup. Its query is the same as DamePagoaCuenta's, and only the heading
    ''' text changes.
    ''' </summary>
    Private Function DameCancPagoaCuenta(ByVal NumMov As Integer, ByVal i As Integer) As String
        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Fecha As String = ""
        Dim Descripcion As String = ""
        Dim Monto As Double
        Dim RazonSocial As String = ""
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Usuario As String = ""

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            Sql = "Select " & vbTab & "Fecha, Descripcion, Monto, " & _
                  "Usuario=(Select SobreNombre From TUsuarios Where " & _
                  "NumUsuario = TMovs.NumUsuario), " & _
                  "RazonSocial = (Select RazonSocial From TEmpresas Where " & _
                  "NumEmpresa = TMovs.NumEmpresa) " & _
                  "From TMovs Where TMovs.NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Fecha = CType(JMovs("Fecha"), String)
            Descripcion = CType(JMovs("Descripcion"), String)
            Monto = CType(JMovs("Monto"), Double)
            RazonSocial = CType(JMovs("RazonSocial"), String)
            Usuario = CType(JMovs("Usuario"), String)
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try


        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' width='80' valign='center' align='middle'><img src='/privivan/design/iconosmovs/Pago.gif'><br /></td><td align='middle' colspan='2'><strong>Cancelacion de Pago a la Cuenta</strong></td></tr><tr><td><table><tr><td>Razon Social</td><td>" & RazonSocial & "</td></tr><tr><td>Descripcion</td><td>" & Descripcion & "</td></tr><tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr><tr><td>Usuario</td><td>" & Usuario & "</td></tr><tr><td>Monto</td><td>" & FormatCurrency(Monto) & "</td></tr></table></td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameCancPagoaCuenta = respuesta

    End Function

    ''' <summary>
    ''' Builds the credit sale popup for a vehicle, chosen when NumConductor is above 0 and NumSerie
    ''' is 5 to 8. It shows the sale details, then the company's RazonSocial and the vehicle's
    ''' Placas, and the invoice only when there is one.
    ''' </summary>
    Public Function DameTablaVentaCreditoVehiculo(ByVal NumMov As Integer, ByVal i As Integer) As String

        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Producto As String = ""
        Dim Volumen As Double
        Dim Precio As Double
        Dim Monto As Double
        Dim FechaIni As String = ""
        Dim Fecha As String = ""
        Dim Despachador As String = ""
        Dim NumPosCarga As Integer
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Empresa As String = ""
        Dim Vehiculo As String = ""
        Dim Factura As String = ""


        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            ' Vehiculo is Placas from TVehiculos by NumVehiculo. A NumVehiculo with no match gives
            ' NULL, and the CType below throws.
            Sql = "Select NumPosCarga, FechaIni, Fecha, Volumen, Precio, Monto, " & _
                  "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                  "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
                    "Factura = Case When NumFactura > 0 then " & _
                                "(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie)+Str(NumFactura) " & _
                                "Else Str(NumFactura) End, " & _
                    "Empresa = (Select RazonSocial From TEmpresas Where " & _
                  "NumEmpresa = TMovs.NumEmpresa), " & _
                  "Vehiculo = (Select Placas From TVehiculos Where " & _
                  "NumVehiculo = TMovs.NumVehiculo) " & _
                  "From TMovs Where NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Producto = CType(JMovs("Producto"), String)
            Volumen = CType(JMovs("Volumen"), Double)
            Precio = CType(JMovs("Precio"), Double)
            Monto = CType(JMovs("Monto"), Double)
            FechaIni = CType(JMovs("FechaIni"), String)
            Fecha = CType(JMovs("Fecha"), String)
            Despachador = CType(JMovs("Despachador"), String)
            NumPosCarga = CType(JMovs("NumPosCarga"), Integer)
            Empresa = CType(JMovs("Empresa"), String)
            Vehiculo = CType(JMovs("Vehiculo"), String)
            ' Trim removes the padding from Str so the check below can compare with "0".
            ' NumFactura 0 comes back as nine spaces and "0", becomes "0", and the invoice row is
            ' left out.
            Factura = Trim(CType(JMovs("Factura"), String))
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try

        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' valign='center' width='80' align='middle'><img src='/privivan/design/iconosmovs/VentaCreditoVehiculo.gif'><br />" & Producto & "</td><td align='middle' colspan='2'><b>VENTA CREDITO A VEHICULO</b></td></tr><tr><td><table>" & _
                    "<tr><td>Volumen</td><td align='right'>" & FormatNumber(Volumen) & "</td></tr>" & _
                    "<tr><td>Precio</td><td align='right'>" & Precio.ToString & "</td></tr>" & _
                    "<tr><td>Monto</td><td align='right'>" & FormatCurrency(Monto) & "</td></tr>" & _
                    "</table></td>" & vbCr & _
                    "<td><table><tr><td>Fecha Inicio</td><td>" & Fechas.FechaHora(FechaIni) & "</td></tr>" & _
                    "<tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr>" & _
                    "<tr><td>Despachador</td><td>" & Despachador & "</td></tr>" & _
                    "<tr><td>Pos. Carga</td><td>" & NumPosCarga.ToString & "</td></tr>" & _
                    "</table></td></tr><tr><td></td><td colspan='2'>"
        respuesta = respuesta & vbCr & "<table><tr><td colspan='2'>Empresa:</td></tr>" & _
                     "<tr><td>Razon Social</td><td>" & Empresa & "</td></tr>" & _
                     "<tr><td>Vehiculo</td><td>" & Vehiculo & "</td></tr>"

        ' A negative NumFactura also passes this test: -5 becomes "-5" after Trim and is shown as
        ' the invoice.
        If Factura <> "0" Then
            respuesta &= "<tr><td>Factura</td><td>" & Factura & "</td></tr>"
        End If

        respuesta &= "</table></td></tr></table>"

        respuesta = respuesta & "</td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameTablaVentaCreditoVehiculo = respuesta


    End Function

    ''' <summary>
    ''' Builds the credit sale popup chosen when NumDespachador is above 0 and NumSerie is 1 to 4.
    ''' It has the vehicle popup's layout, but shows the SobreNombre from TConductores for
    ''' TMovs.NumConductor and adds a blank spacer row.
    ''' </summary>
    Public Function DameTablaVentaCreditoConductor(ByVal NumMov As Integer, ByVal i As Integer) As String


        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Producto As String = ""
        Dim Volumen As Double
        Dim Precio As Double
        Dim Monto As Double
        Dim FechaIni As String = ""
        Dim Fecha As String = ""
        Dim Despachador As String = ""
        Dim NumPosCarga As Integer
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Empresa As String = ""
        Dim Conductor As String = ""
        Dim Factura As String = ""

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            Sql = "Select NumPosCarga, FechaIni, Fecha, Volumen, Precio, Monto, " & _
                  "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                  "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
                  "Factura = Case When NumFactura > 0 then " & _
                                "(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie)+Str(NumFactura) " & _
                                "Else Str(NumFactura) End, " & _
                   "Empresa = (Select RazonSocial From TEmpresas Where " & _
                  "NumEmpresa = TMovs.NumEmpresa), " & _
                  "Conductor = (Select SobreNombre From TConductores Where " & _
                  "NumConductor = TMovs.NumConductor) " & _
                  "From TMovs Where NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Producto = CType(JMovs("Producto"), String)
            Volumen = CType(JMovs("Volumen"), Double)
            Precio = CType(JMovs("Precio"), Double)
            Monto = CType(JMovs("Monto"), Double)
            FechaIni = CType(JMovs("FechaIni"), String)
            Fecha = CType(JMovs("Fecha"), String)
            Despachador = CType(JMovs("Despachador"), String)
            NumPosCarga = CType(JMovs("NumPosCarga"), Integer)
            Empresa = CType(JMovs("Empresa"), String)
            ' If NumConductor has no TConductores row, the subquery is NULL, CType throws, and the
            ' row ends on the error page.
            Conductor = CType(JMovs("Conductor"), String)
            Factura = Trim(CType(JMovs("Factura"), String))
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try

        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' valign='center' width='80' align='middle'><img src='/privivan/design/iconosmovs/VentaCreditoConductor.gif'><br />" & Producto & "</td><td align='middle' colspan='2'><b>VENTA CREDITO A CONDUCTOR</b></td></tr><tr><td><table>" & _
                    "<tr><td>Volumen</td><td align='right'>" & FormatNumber(Volumen) & "</td></tr>" & _
                    "<tr><td>Precio</td><td align='right'>" & Precio.ToString & "</td></tr>" & _
                    "<tr><td>Monto</td><td align='right'>" & FormatCurrency(Monto) & "</td></tr>" & _
                    "</table></td>" & vbCr & _
                    "<td><table><tr><td>Fecha Inicio</td><td>" & Fechas.FechaHora(FechaIni) & "</td></tr>" & _
                    "<tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr>" & _
                    "<tr><td>Despachador</td><td>" & Despachador & "</td></tr>" & _
                    "<tr><td>Pos. Carga</td><td>" & NumPosCarga.ToString & "</td></tr>" & _
                    "</table></td></tr><tr><td></td><td colspan='2'>"

        respuesta = respuesta & vbCr & "<table><tr><td colspan='2'>Empresa:</td></tr>" & _
                     "<tr><td>Razon Social</td><td>" & Empresa & "</td></tr>" & _
                     "<tr><td>Conductor</td><td>" & Conductor & "</td></tr>" & _
                     "<tr><td>&nbsp;</td><td></td></tr>"

        If Factura <> "0" Then
            respuesta &= "<tr><td>Factura</td><td>" & Factura & "</td></tr>"
        End If

        respuesta &= "</table></td></tr></table>"

        respuesta = respuesta & "</td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameTablaVentaCreditoConductor = respuesta

    End Function

    ''' <summary>
    ''' Builds the manual credit sale popup, chosen when NumPosCarga and NumSerie are both 0. It
    ''' shows FechaFact where the other sale popups show FechaIni, the user's SobreNombre where they
    ''' show the dispatcher, and the Factura text in its own row.
    ''' </summary>
    Public Function DameTablaVentaCreditoManual(ByVal NumMov As Integer, ByVal i As Integer) As String


        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Producto As String = ""
        Dim Volumen As Double
        Dim Precio As Double
        Dim Monto As Double
        Dim FechaFact As String = ""
        Dim Fecha As String = ""
        Dim Despachador As String = ""
        Dim NumPosCarga As Integer
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Empresa As String = ""
        Dim Usuario As String = ""
        Dim Factura As String = ""

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            Sql = "Select NumPosCarga, FechaFact, Fecha, Volumen, Precio, Monto, " & _
                    "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                    "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
                    "Factura = Case When NumFactura > 0 then " & _
                              "(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie)+Str(NumFactura) " & _
                              "Else Str(NumFactura) End, " & _
                    "Empresa = (Select RazonSocial From TEmpresas Where " & _
                    "NumEmpresa = TMovs.NumEmpresa), " & _
                    "Usuario = (Select SobreNombre From TUsuarios Where " & _
                    "NumUsuario = TMovs.NumUsuario) " & _
                    "From TMovs Where NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Producto = CType(JMovs("Producto"), String)
            Volumen = CType(JMovs("Volumen"), Double)
            ' FormatNumber without a digit count uses the regional default number of decimals, and
            ' the result is converted back to Double. Precio is therefore rounded to that many
            ' places.
            Precio = CType(FormatNumber(JMovs("Precio")), Double)
            Monto = CType(JMovs("Monto"), Double)
            FechaFact = CType(JMovs("FechaFact"), String)
            Fecha = CType(JMovs("Fecha"), String)
            Despachador = CType(JMovs("Despachador"), String)
            NumPosCarga = CType(JMovs("NumPosCarga"), Integer)
            Empresa = CType(JMovs("Empresa"), String)
            Usuario = CType(JMovs("Usuario"), String)
            ' Trimming Factura removes the Str padding, so NumFactura 0 yields exactly "0" for the
            ' test further down.
            Factura = Trim(CType(JMovs("Factura"), String))
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try

        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' valign='center' width='80' align='middle'><img src='/privivan/design/iconosmovs/VentaManual.gif'><br />" & Producto & "</td><td align='middle' colspan='2'><b>VENTA MANUAL CREDITO</b></td></tr><tr><td><table>" & _
                    "<tr><td>Volumen</td><td align='right'>" & FormatNumber(Volumen) & "</td></tr>" & _
                    "<tr><td>Precio</td><td align='right'>" & Precio.ToString & "</td></tr>" & _
                    "<tr><td>Monto</td><td align='right'>" & FormatCurrency(Monto) & "</td></tr>" & _
                    "</table></td>" & vbCr & _
                    "<td><table><tr><td>Fecha Facturacion</td><td>" & Fechas.FechaHora(FechaFact) & "</td></tr>" & _
                    "<tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr>" & _
                    "<tr><td>Usuario</td><td>" & Usuario & "</td></tr>" & _
                    "<tr><td colspan='2'>" & Factura & "</td></tr>" & _
                    "</table></td></tr><tr><td></td><td colspan='2'>"

        respuesta = respuesta & vbCr & "<table><tr><td colspan='2'>Empresa:</td></tr>" & _
                     "<tr><td>Razon Social</td><td>" & Empresa & "</td></tr>"

        ' Here a Factura other than "0" only adds an empty row, because the invoice text is
        ' already shown in the right-hand column.
        If Factura <> "0" Then
            respuesta &= "<tr><td></td><td></td></tr>"
        End If

        respuesta &= "</table></td></tr></table>"

        respuesta = respuesta & "</td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameTablaVentaCreditoManual = respuesta

    End Function

    ''' <summary>
    ''' Builds the popup for a sale to a centre, chosen for a positive NumSerie with no driver and
    ''' no dispatcher. It shows the sale details, the dispatcher, the centre's Descripcion from
    ''' TCentrosSelvoto and the company's RazonSocial.
    ''' </summary>
    Public Function DameTablaVentaCentro(ByVal NumMov As Integer, ByVal i As Integer) As String

        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Producto As String = ""
        Dim Volumen As Double
        Dim Precio As Double
        Dim Monto As Double
        Dim FechaIni As String = ""
        Dim Fecha As String = ""
        Dim Despachador As String = ""
        Dim NumPosCarga As Integer
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Empresa As String = ""
        Dim CentroSelvoto As String = ""
        Dim Factura As String = ""

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            ' The select list names Despachador twice with the same subquery, so whichever column
            ' the reader finds by that name holds the same text.
            Sql = "Select NumPosCarga, FechaIni, Fecha, Volumen, Precio, Monto, " & _
                    "Producto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                    "Despachador=(Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
                    "Factura = Case When NumFactura > 0 then " & _
                                "(Select Descripcion From TSeriesFact Where NumSerie = TMovs.NumSerie)+Str(NumFactura) " & _
                                "Else Str(NumFactura) End, " & _
                    "Empresa = (Select RazonSocial From TEmpresas Where " & _
                    "NumEmpresa = TMovs.NumEmpresa), " & _
                    "CentroSelvoto = (Select Descripcion From TCentrosSelvoto Where " & _
                    "NumCentro = TMovs.NumCentro), " & _
                    "Despachador = (Select SobreNombre From TDespachadores Where " & _
                    "NumDesp = TMovs.NumDespachador) " & _
                    "From TMovs Where NumMov = " & NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Producto = CType(JMovs("Producto"), String)
            Volumen = CType(JMovs("Volumen"), Double)
            Precio = CType(FormatNumber(JMovs("Precio")), Double)
            Monto = CType(JMovs("Monto"), Double)
            FechaIni = CType(JMovs("FechaIni"), String)
            Fecha = CType(JMovs("Fecha"), String)
            Despachador = CType(JMovs("Despachador"), String)
            NumPosCarga = CType(JMovs("NumPosCarga"), Integer)
            Empresa = CType(JMovs("Empresa"), String)
            ' CentroSelvoto uses ToString instead of CType, so a NumCentro with no TCentrosSelvoto
            ' row gives an empty string rather than an exception. The other columns still throw on
            ' NULL.
            CentroSelvoto = JMovs("CentroSelvoto").ToString
            Factura = Trim(CType(JMovs("Factura"), String))
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try

        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' valign='center' width='80' align='middle'><img src='/privivan/design/iconosmovs/VentaCreditoCentro2.gif'><br />" & Producto & "</td><td align='middle' colspan='2'><b>VENTA A CENTRO SELVOTO</b></td></tr><tr><td><table>" & _
                    "<tr><td>Volumen</td><td align='right'>" & FormatNumber(Volumen) & "</td></tr>" & _
                    "<tr><td>Precio</td><td align='right'>" & Precio.ToString & "</td></tr>" & _
                    "<tr><td>Monto</td><td align='right'>" & FormatCurrency(Monto) & "</td></tr>" & _
                    "</table></td>" & vbCr & _
                    "<td><table><tr><td>Fecha Ini</td><td>" & Fechas.FechaHora(FechaIni) & "</td></tr>" & _
                    "<tr><td>Fecha</td><td>" & Fechas.FechaHora(Fecha) & "</td></tr>" & _
                    "<tr><td>Despachador</td><td>" & Despachador & "</td></tr>" & _
                    "<tr><td colspan='2'></td></tr>" & _
                    "</table></td></tr><tr><td></td><td colspan='2'>"

        respuesta = respuesta & vbCr & "<table><tr><td colspan='2'>Centro Selvoto:</td></tr>" & _
                     "<tr><td>Descripcion Centro</td><td>" & CentroSelvoto & "</td></tr>" & _
                     "<tr><td>Razon Social</td><td>" & Empresa & "</td></tr>"

        ' As in the vehicle popup, the trimmed Factura is compared with "0" to decide whether the
        ' invoice row appears.
        If Factura <> "0" Then
            respuesta &= "<tr><td>Factura</td><td>" & Factura & "</td></tr>"
        End If

        respuesta &= "</table></td></tr></table>"

        respuesta = respuesta & "</td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameTablaVentaCentro = respuesta

    End Function

    ''' <summary>
    ''' Builds a detailed shift-cut popup by joining TMovs to TCortesTurno on NumCorteTurno. It
    ''' reads the cut's start and end dates, the amounts in Dinero, Vales, Tarjeta and Otros, the
    ''' VentaCredito, VentaDebito and VentaContado totals, and the movement's Monto and Saldo.
    ''' </summary>
    Private Function DameCorteTurno2(ByVal NumMov As Integer, ByVal i As Integer) As String
        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Monto As Double
        Dim FechaIni As String = ""
        Dim Fecha As String = ""
        Dim Despachador As String = ""
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Usuario As String = ""
        Dim Saldo As Double
        Dim Dinero As Double
        Dim Vales As Double
        Dim Otros As Double
        Dim Tarjeta As Double
        Dim VentaCredito As Double
        Dim VentaDebito As Double
        Dim VentaContado As Double

        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            ' Dinero, Vales, Tarjeta, Otros and the Venta columns have no table prefix. Each must
            ' exist in only one of TMovs and TCortesTurno, or SQL Server rejects the query as
            ' ambiguous.
            Sql = "Select " & vbTab & "FechaIni = TCortesTurno.FechaIni, Fecha = TCortesTurno.Fecha , " & _
                    "Despachador = (Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), " & _
                    "Usuario = (Select SobreNombre From TUsuarios Where NumUsuario = TMovs.NumUsuario), Dinero, Vales, Tarjeta, Otros, VentaCredito, " & _
                    "VentaDebito, VentaContado, Monto = TMovs.Monto, Saldo = TMovs.Saldo From TMovs, TCortesTurno Where " & vbTab & "TMovs.NumCorteTurno = TCortesTurno.NumCorteTurno and " & _
                    "NumMov = " & _
                    NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Despachador = CType(JMovs("Despachador"), String)
            Fecha = CType(JMovs("Fecha"), String)
            FechaIni = CType(JMovs("FechaIni"), String)
            Monto = CType(JMovs("Monto"), Double)

            Usuario = CType(JMovs("Usuario"), String)
            Dinero = CType(JMovs("Dinero"), Double)
            Vales = CType(JMovs("Vales"), Double)
            Tarjeta = CType(JMovs("Tarjeta"), Double)
            Otros = CType(JMovs("Otros"), Double)

            VentaCredito = CType(JMovs("VentaCredito"), Double)
            VentaDebito = CType(JMovs("VentaDebito"), Double)
            VentaContado = CType(JMovs("VentaContado"), Double)
            Saldo = CType(JMovs("Saldo"), Double)
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try


        ' The dates are printed as read, without Fechas.FechaHora, in a layout of three label and
        ' value pairs per line.
        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' width='80' valign='center' align='middle'><img src='/privivan/design/iconosmovs/CorteTurno.gif'><br /></td><td align='middle' colspan='2'><strong>Corte de Turno</strong></td></tr><tr><td><table><tr><td>Despachador</td><td>" & Despachador & "</td><td>Fecha Inicio</td><td>" & FechaIni & "</td><td>Fecha Fin</td><td>" & Fecha & "</td></tr><tr><td>Monto</td>" & CType("<td>" + Monto + "</td>", String) & "<td>Venta Credito</td>" & CType("<td>" + VentaCredito + "</td>", String) & "<td>Dinero</td>" & CType("<td>" + Dinero + "</td>", String) & "</tr><tr><td>Saldo</td>" & CType("<td>" + Saldo + "</td>", String) & "<td>Venta Debito</td>" & CType("<td>" + VentaDebito + "</td>", String) & "<td>Vales</td>" & CType("<td>" + Vales + "</td>", String) & "</tr><tr><td>Usuario</td><td>" & Usuario & "</td><td>Venta Contado</td>" & CType("<td>" + VentaContado + "</td>", String) & "<td>Tarjeta</td>" & CType("<td>" + Tarjeta + "</td>", String) & "</tr><tr><td></td><td></td><td></td><td></td><td>Otros</td>" & CType("<td>" + Otros + "</td>", String) & "</tr></table></td></tr></table></td></tr></table></font>"

        DameCorteTurno2 = respuesta
    End Function

    ''' <summary>
    ''' Builds the shift-cut popup used for TipoMov 5. It reads only TMovs: Fecha, the dispatcher's
    ''' and user's SobreNombre, Monto and Saldo.
    ''' </summary>
    Private Function DameCorteTurno(ByVal NumMov As Integer, ByVal i As Integer) As String
        'Registro de variables de Conexion----------------------------------------------------------------
        Dim ConnJMovs As SqlClient.SqlConnection = Nothing
        Dim ComJMovs As New SqlClient.SqlCommand

        Dim Conexion As String = Application("Conexion")
        Dim Sql As String = ""
        Dim respuesta As String

        Dim Fecha As String = ""
        Dim Despachador As String = ""
        Dim MontoT As Double
        Dim JMovs As SqlClient.SqlDataReader = Nothing
        Dim Usuario As String = ""
        Dim Saldo As Double


        Try
            ConnJMovs = New SqlClient.SqlConnection(Conexion)
            ConnJMovs.Open()
            ComJMovs.Connection = ConnJMovs
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
        End Try

        Try
            Sql = "Select " & vbTab & "Fecha, Despachador = (Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador), Usuario = (Select SobreNombre From TUsuarios Where NumUsuario = TMovs.NumUsuario), Monto, Saldo From TMovs Where " & vbTab & "NumMov = " & _
                    NumMov.ToString
            ComJMovs.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            ComJMovs.CommandText = Sql
            JMovs = ComJMovs.ExecuteReader()
            JMovs.Read()

            Despachador = CType(JMovs("Despachador"), String)
            Fecha = CType(JMovs("Fecha"), String)
            MontoT = CType(JMovs("Monto"), Double)
            Usuario = CType(JMovs("Usuario"), String)
            Saldo = CType(JMovs("Saldo"), Double)
        Catch
            Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql), String))
        End Try

        ' Monto and Saldo are printed with Double.ToString, so they carry no currency symbol or
        ' fixed decimals. For example, 1500.5 prints as 1500.5 in a culture whose decimal
        ' separator is a point.
        respuesta = "<font face='Eras Demi ITC'><table bgcolor='#e9ebaa' border='1' cellspacing='0'" & _
                    " width='749' height='144' name='T" & i.ToString & "' id='T" & i.ToString & "' style='display:none'" & _
                    " style='LEFT: 1px; POSITION: absolute; TOP: 50px'>" & _
                    " <tr><td><table width='100%'><tr><td rowspan='2' width='80' valign='center' align='middle'><img src='/privivan/design/iconosmovs/CorteTurno.gif'><br /></td><td align='middle' colspan='2'><strong>Corte de Turno</strong></td></tr><tr><td><table><tr><td>Despachador</td><td>" & Despachador & "</td><td>Fecha </td><td>" & Fechas.FechaHora(Fecha) & "</td></tr><tr><td>Monto</td><td>" & MontoT.ToString & "</td><td></td><td></td></tr><tr><td>Saldo</td><td>" & Saldo.ToString & "</td><td></td><td></td></tr><tr><td>Usuario</td><td>" & Usuario & "</td><td></td><td></td></tr><tr><td></td><td></td><td></td><td></td></tr></table></td></tr></table></td></tr></table></font>"

        CerrarLectura(JMovs, ConnJMovs)
        DameCorteTurno = respuesta
    End Function

    ''' <summary>
    ''' A DataGrid's DataSource is not kept between postbacks. So a page change sets the new index
    ''' and runs the saved batch from Session("Sql") again, rebuilding the temp table and the popups
    ''' for the rows of the new page.
    ''' </summary>
    Private Sub DatosTickets_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosTickets.PageIndexChanged
        Me.DatosTickets.CurrentPageIndex = e.NewPageIndex
        DoDataBind(CType(Session("Sql"), String))
    End Sub

    ''' <summary>
    ''' Hides the simple search panel and shows the advanced one. btnAceptar switches them back
    ''' after a search.
    ''' </summary>
    Private Sub BtnBusquedaAvanzada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBusquedaAvanzada.Click
        Me.PanelBusqueda.Visible = False
        Me.PanelBusquedaAvanzada.Visible = True
    End Sub

    ''' <summary>
    ''' Builds a search batch from the advanced panel, saves it for paging and binds it. The batch
    ''' has the same drop, Select Into and Order By shape as the default one. Set Dateformat dmy
    ''' makes SQL Server read the date literals in the Where clause as day, month, year.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Sql As String = ""

        ' Top takes the number selected in CNumPaginas, and CInt throws on a non-numeric value,
        ' which this handler does not catch. Dates and hours are formatted by Fechas.FormatoFecha
        ' with "dmy" and by Fechas.Hora5, and any single quote is doubled so it stays inside the
        ' literal. Between includes both ends, so a movement stamped exactly at the final hour is
        ' included.
        Sql = " if object_id(N'tempdb..#TMovsConsulta') is not null drop table #TMovsConsulta " & _
              "Set Dateformat dmy " & _
              "Select Top " & CInt(Trim(CNumPaginas.SelectedItem.Value)).ToString & " NumMov, NumMovFact, NumPosCarga, SecDespacho, Volumen, Monto, Fecha, FechaFact, TipoMov, " & _
              "NumEmpresa, NumCentro, NumVehiculo, NumConductor, NumDespachador, NumUsuario, " & _
              "NumFactura, NumSerie, FechaIni, Precio, Producto into #TMovsConsulta From TMovs " & _
              "Where Fecha Between '" & Replace(Fechas.FormatoFecha(fc_1211920461.Value, "dmy"), "'", "''") & " " & Replace(Fechas.Hora5(CHoraInicial.Text), "'", "''") & _
              "' and '" & Replace(Fechas.FormatoFecha(fc_1211920532.Value, "dmy"), "'", "''") & " " & Replace(Fechas.Hora5(CHoraFinal.Text), "'", "''") & "' "
        ' An empty CSiglas adds no company filter. Otherwise companies are matched by Siglas
        ' through a subquery, so every company with those Siglas is included.
        If CSiglas.Text <> "" Then
            Sql = Sql + " and NumEmpresa in (Select NumEmpresa From TEmpresas Where Siglas = '" & Replace(CSiglas.Text, "'", "''") & "') "
        End If
        ' A DropTipoMov value of "0" means all types. Other values may list several types
        ' separated by commas; "9,10", for example, goes through ListaEnteros and becomes "TipoMov
        ' in (9,10)".
        If DropTipoMov.SelectedItem.Value <> "0" Then
            Sql = Sql + " and TipoMov in (" & ListaEnteros(DropTipoMov.SelectedItem.Value.ToString) & ") "
        End If
        If IsNumeric(CNumPosCarga.SelectedItem.Value) Then
            Sql = Sql + " and NumPosCarga = " & CNumPosCarga.SelectedItem.Value.ToString
        End If
        If IsNumeric(CNumDespachador.SelectedItem.Value) Then
            Sql = Sql + " and NumDespachador = " & CNumDespachador.SelectedItem.Value.ToString
        End If
        If IsNumeric(CNumUsuario.SelectedItem.Value) Then
            Sql = Sql + " and NumUsuario = " & CNumUsuario.SelectedItem.Value.ToString
        End If

        ' Newest first. This order is the one the grid shows and pages through.
        Sql = Sql + " Order By Fecha Desc"

        ' The batch is saved before binding, so a later page change repeats exactly this search.
        Session("Sql") = Sql

        DoDataBind(Sql)
        ' After the search the simple panel is shown again and the advanced one is hidden.
        Me.PanelBusqueda.Visible = True
        Me.PanelBusquedaAvanzada.Visible = False

    End Sub

    ''' <summary>
    ''' Turns a comma-separated list into integers: each piece is trimmed and passed through CInt,
    ''' then the pieces are joined with commas and no spaces. " 9, 10" becomes "9,10". An empty
    ''' piece, as in "9,,10", or a non-number throws InvalidCastException to the caller. CInt rounds
    ''' ties to the even integer, so "2.5" gives 2.
    ''' </summary>
    Private Function ListaEnteros(ByVal Valor As String) As String
        Dim Partes() As String = Valor.Split(","c)
        For j As Integer = 0 To Partes.Length - 1
            Partes(j) = CInt(Trim(Partes(j))).ToString
        Next
        Return String.Join(",", Partes)
    End Function

    ''' <summary>
    ''' Closes the reader before its connection and skips either one that is Nothing. That lets it
    ''' run after an open or a query that never produced them.
    ''' </summary>
    Private Sub CerrarLectura(ByVal JMovs As SqlClient.SqlDataReader, ByVal ConnJMovs As SqlClient.SqlConnection)
        If JMovs IsNot Nothing Then JMovs.Close()
        If ConnJMovs IsNot Nothing Then ConnJMovs.Close()
    End Sub
    ''' <summary>
    ''' Loads every movement whose Fecha falls within the 30 minutes before the database server's
    ''' GETDATE(), newest first, with no Top limit. Like the other searches, it saves the batch for
    ''' paging. It leaves both panels' visibility unchanged.
    ''' </summary>
    Private Sub btnCincoMinutos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCincoMinutos.Click

        Dim Sql As String = ""
        Sql = " if object_id(N'tempdb..#TMovsConsulta') is not null drop table #TMovsConsulta " & _
              "Set Dateformat dmy " & _
              "Select NumMov, NumMovFact, NumPosCarga, SecDespacho, Volumen, Monto, Fecha, FechaFact, TipoMov, " & _
              "NumEmpresa, NumVehiculo, NumConductor, NumDespachador, NumUsuario, " & _
              "NumFactura, NumSerie, Producto, FechaIni, Precio, NumCentro into #TMovsConsulta From TMovs " & _
              "Where Fecha > DateAdd(minute, -30, GetDate()) " & _
              "Order By Fecha Desc  "
        Session("Sql") = Sql
        DoDataBind(Sql)
    End Sub
End Class
