Imports System.Data.SqlClient
Imports System.Math
''' <summary>
''' Web Forms page that closes a dispatcher's open shift. On first load it checks the user's
''' permission, reads the dispatcher and the open shift cut, and totals the dispatcher's movements
''' between the cut's start time and now. The Recibir button then saves those totals and the counted
''' amounts in one transaction.
''' </summary>
Public Class corte_turno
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
    ''' Runs on every request, including postbacks, so the session identifiers and the permission
    ''' check are refreshed before any button handler runs. The database lookups and totals run only
    ''' on the first load.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        Try
            ' The LID string is built from the client's remote address and kept in session for
            ' other pages of the session.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))

            ' The identifier is derived from the previous session value and the posted
            ' idenvalidar2 field. It is then copied into the hidden idenvalidar field so the next
            ' postback sends it back.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The adaptador value is the session's IDSession. Below it is used as the key into
            ' TEstacionesTrabajo to find this workstation's NumEs.
            Session("adaptador") = (Session("IDSession"))
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim CR As New ClassSelvoto
        ' ClassSelvoto.Permiso returns one of four codes for the CorteTurnoE permission. Only code
        ' 1 lets the page continue, filling the user's nickname and number; CNumUsuario is later
        ' sent to CorteTurnoDesp. A code outside 0, -1, 1 and 2 matches no case, so the page loads
        ' without user data.
        Select Case CR.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0 'Imposible conectar con la BD
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Usuario sin privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Corte de Turno"
                Session("mensaje3") = "Opcion: Corte de Turno"
                ' The three session messages are read by the operations page, which is opened with
                ' mensaje=1.
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 'Acceso Concecido
                LUsuario.Text = CR.SobreNombre
                CNumUsuario.Text = CR.NumUsuario
            Case 2 'Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        If Not Page.IsPostBack Then
            ' The dispatcher number and the Despachadores value come from the query string. They
            ' are held in text controls so they survive the postback from the buttons.
            CNumDespachador.Text = Request("NumDespachador")
            CDespachadores.Text = Request("Despachadores")
            '----------------- Comienza Codigo Muestra ---------------------------
            Dim dr As SqlDataReader
            Dim sentencia As String = ""
            Dim cm As New SqlCommand
            Dim cn As SqlConnection = Nothing
            dr = Nothing

            Dim CadenaConexion As String = Application("Conexion")
            Try
                cn = New SqlConnection(CadenaConexion)
                cn.Open()
                cm.Connection = cn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' Only NumEs is used. If no workstation matches, Read finds no row, reading the
                ' column throws, and the catch sends the user to the error page with code 19.
                sentencia = "Select NumEs, Descripcion From TEstacionesTrabajo Where Identificador = @Identificador"
                cm.Parameters.Clear()
                cm.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
                cm.CommandTimeout = TimeOutCommand
                cm.CommandText = sentencia
                dr = cm.ExecuteReader()
                dr.Read()
                CNumEs.Text = dr("NumEs")
                dr.Close()

            Catch
                cn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sentencia))
            End Try
            Try
                ' The two subqueries pick the dispatcher's shift cut with Estado = 0. FechaIni is
                ' converted with style 20 into a fixed "yyyy-mm-dd hh:mi:ss" string. If no open
                ' cut exists both come back NULL, and the assignments below fail into the error
                ' redirect.
                sentencia = "Select Nombre, SobreNombre, Saldo, NumCorteTurno = (Select Top 1 NumCorteTurno From TCortesTurno Where NumDespachador = TDespachadores.NumDesp and Estado = 0), FechaIni = (Select Top 1 Convert(Char(19), FechaIni, 20) From TCortesTurno Where NumDespachador = TDespachadores.NumDesp and Estado = 0) From TDespachadores Where NumDesp = @NumDesp"
                cm.Parameters.Clear()
                cm.Parameters.AddWithValue("@NumDesp", CNumDespachador.Text)
                cm.CommandTimeout = TimeOutCommand
                cm.CommandText = sentencia
                dr = cm.ExecuteReader()
                dr.Read()
                LNombre.Text = dr("Nombre")
                LSobreNombre.Text = dr("SobreNombre")
                ' FormatCurrency with 2 decimals turns a saldo of 1234.5 into "$1,234.50" in a
                ' culture that uses $ and a dot decimal.
                LSaldo.Text = FormatCurrency(dr("Saldo"), 2)
                LFechaIni.Text = Fechas.FechaHoraMinutosSegundos(dr("FechaIni"))
                ' The movement window runs from the open cut's start to the current server time.
                ' Both labels are read again by BuscarMovs and by BtnRecibir, so the same window
                ' is used for the totals and for linking movements.
                LFechaFin.Text = Fechas.FechaHoraMinutosSegundos(Now())
                ' The cut number in CNumCorteTurno is the key every insert and update in
                ' BtnRecibir uses.
                CNumCorteTurno.Text = dr("NumCorteTurno")
                dr.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sentencia))
            Finally
                cn.Close()
                cn = Nothing
            End Try

            ' Each of the four counted-amount boxes calls the client-side SumaEfectivo on every
            ' key release.
            CDinero.Attributes.Add("onkeyup", "SumaEfectivo()")
            CVales.Attributes.Add("onkeyup", "SumaEfectivo()")
            CTarjeta.Attributes.Add("onkeyup", "SumaEfectivo()")
            COtros.Attributes.Add("onkeyup", "SumaEfectivo()")
            ' Must run after the dates and dispatcher number above are set, because every query in
            ' BuscarMovs reads them from the controls.
            BuscarMovs()
        End If
    End Sub
    ''' <summary>
    ''' Fills the sales grid and the credit, debit, partial-payment and cash totals for the
    ''' dispatcher within the LFechaIni to LFechaFin window. One connection and command serve all
    ''' five queries in turn.
    ''' </summary>
    Protected Sub BuscarMovs()
        '------ Echamos a andar las Sentencias SQL del Dg y los Label -----------
        Dim dr As SqlDataReader
        Dim sentencia As String = ""
        Dim cm As New SqlCommand
        Dim cn As SqlConnection = Nothing

        Dim CadenaConexion As String = Application("Conexion")
        Try
            cn = New SqlConnection(CadenaConexion)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' The three parameters are added once and never cleared, so each following query reuses
        ' them. A new query here must use only these names or add its own.
        cm.Parameters.AddWithValue("@FechaIni", LFechaIni.Text)
        cm.Parameters.AddWithValue("@FechaFin", LFechaFin.Text)
        cm.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)
        Try
            ' "Set dateformat dmy" makes the server read the date texts as day-month-year. Sales
            ' are movement types 2 and 3 summed per product, and the grid's column order is what
            ' BtnRecibir reads back by cell index.
            sentencia = "Set dateformat dmy " & _
                        "Select 	Sum(Volumen) as Volumen, Sum(Monto) as Monto, Producto, " & _
                        "DescProducto = (Select Descripcion From TProductos Where Producto = TMovs.Producto)" & _
                        " From TMovs Where " & _
                        "	Fecha >= @FechaIni and Fecha <= @FechaFin and NumDespachador = @NumDespachador" & _
                        "  and TipoMov in (2, 3) Group By Producto"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sentencia
            dr = cm.ExecuteReader()
            DatosVentas.DataSource = dr
            DatosVentas.DataBind()
        Catch

        Finally
            If dr IsNot Nothing Then dr.Close()
        End Try
        Try
            ' Credit sales are type 3 movements whose company has TipoEmpresa 2. With no matching
            ' rows SUM yields NULL, converting it fails, and the catch shows 0.
            sentencia = "Set dateformat dmy Select Sum(Monto) as Monto From TMovs Where " & _
                        "	Fecha >= @FechaIni and Fecha <= @FechaFin and " & _
                        "NumEmpresa in (Select NumEmpresa From TEmpresas Where TipoEmpresa = 2) and " & _
                        "NumDespachador = @NumDespachador and TipoMov = 3 "
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sentencia
            dr = cm.ExecuteReader()
            dr.Read()
            LTotalCredito.Text = FormatCurrency(dr("Monto"), 2)
            CTotalCredito.Text = dr("Monto")
        Catch
            ' The visible label gets the formatted value, while CTotalCredito keeps the raw number
            ' that is saved as VentaCredito.
            LTotalCredito.Text = FormatCurrency(0, 2)
            CTotalCredito.Text = "0"
        Finally
            If dr IsNot Nothing Then dr.Close()
        End Try
        Try
            ' Debit sales use the same filter as credit but with TipoEmpresa 1. The fallback to 0
            ' works the same way.
            sentencia = "Set dateformat dmy Select Sum(Monto) as Monto From TMovs Where " & _
                        "	Fecha >= @FechaIni and Fecha <= @FechaFin and " & _
                        "NumEmpresa in (Select NumEmpresa From TEmpresas Where TipoEmpresa = 1) and " & _
                        "NumDespachador = @NumDespachador and TipoMov = 3"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sentencia
            dr = cm.ExecuteReader()
            dr.Read()
            LTotalDebito.Text = FormatCurrency(dr("Monto"), 2)
            CTotalDebito.Text = dr("Monto")
        Catch
            LTotalDebito.Text = FormatCurrency(0, 2)
            CTotalDebito.Text = "0"
        Finally
            If dr IsNot Nothing Then dr.Close()
        End Try
        ' The two labels are parsed back from currency text. For example $1,200.00 credit and
        ' $300.00 debit give $1,500.00.
        LTotalEmpresas.Text = FormatCurrency(CDbl(LTotalCredito.Text) + CDbl(LTotalDebito.Text), 2)
        Try
            ' Grouping by TipoMov gives at most two rows: type 0 sums into Abonos and type 1 into
            ' Cargos. Row order is not fixed, so each read checks the type.
            sentencia = "Set dateformat dmy Select Sum(Monto) as Monto, TipoMov From TMovs Where " & _
                        "	Fecha >= @FechaIni and Fecha <= @FechaFin and " & _
                        "NumDespachador = @NumDespachador and TipoMov in (0, 1) Group By TipoMov "
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sentencia
            dr = cm.ExecuteReader()
            Dim Abonos As Double
            Dim Cargos As Double
            ' Each Read has its own Try, so a missing row throws only there and leaves that total
            ' at its default of 0.
            Try
                dr.Read()
                If dr("TipoMov") = "0" Then
                    Abonos = dr("Monto")
                ElseIf dr("TipoMov") = "1" Then
                    Cargos = dr("Monto")
                End If
            Catch
            End Try
            Try
                dr.Read()
                If dr("TipoMov") = "0" Then
                    Abonos = dr("Monto")
                ElseIf dr("TipoMov") = "1" Then
                    Cargos = dr("Monto")
                End If
            Catch
            End Try
            ' The balance is abonos minus cargos, for example 500 - 120 = "380". Any comma is
            ' removed from the text before it is shown and later added to the counted cash.
            CAbonosParciales.Text = Replace((Abonos - Cargos).ToString(), ",", "")
            CTotalTurno.Text = CAbonosParciales.Text
        Catch
            CAbonosParciales.Text = "0"
            CTotalTurno.Text = "0"
        Finally
            If dr IsNot Nothing Then dr.Close()
        End Try
        Try
            ' Cash sales are type 2 movements. On failure or no rows the cash total falls back to
            ' 0.
            sentencia = "Set dateformat dmy Select Sum(Monto) as Monto From TMovs Where " & _
                        "	Fecha >= @FechaIni and Fecha <= @FechaFin and " & _
                        "NumDespachador = @NumDespachador and TipoMov = 2"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sentencia
            dr = cm.ExecuteReader()
            dr.Read()
            LTotalEfectivo.Text = FormatCurrency(dr("Monto"), 2)
            CTotalContado.Text = dr("Monto")
        Catch
            LTotalEfectivo.Text = FormatCurrency(0, 2)
            CTotalContado.Text = "0"
        Finally
            If dr IsNot Nothing Then dr.Close()
            ' The connection is closed here, after the last query, since all five queries share
            ' it.
            cn.Close()
            cn = Nothing
        End Try
        '--------------------- Fin Codigo Muestra ----------------------------
    End Sub

    ''' <summary>
    ''' Saves the shift cut on one transaction. In order it writes or finalizes the detail rows,
    ''' updates the TCortesTurno row to Estado 2 with the amounts, calls CorteTurnoDesp, links the
    ''' window's movements to the cut, then commits and goes back to the cuts list.
    ''' </summary>
    Private Sub BtnRecibir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRecibir.Click
        '--------------------- Inicio Codigo Muestra -------------------------
        Dim dr As SqlDataReader
        Dim sentencia As String = ""
        Dim cm As New SqlCommand
        Dim cn As SqlConnection = Nothing
        Dim t As SqlTransaction = Nothing
        dr = Nothing
        Dim Indice As Integer
        Dim Estado As Integer
        ' The checkbox picks the last argument of CorteTurnoDesp: checked sends 0, unchecked sends
        ' 2. The value is appended to the command text as a literal.
        If ChkSuspender.Checked Then
            Estado = 0
        Else
            Estado = 2
        End If
        Dim CadenaConexion As String = Application("Conexion")
        Try
            cn = New SqlConnection(CadenaConexion)
            cn.Open()
            ' Each command below is tied to this transaction, so a rollback undoes every earlier
            ' step of the same click.
            t = cn.BeginTransaction
            cm.Connection = cn
            cm.Transaction = t
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            'Guardar el Corte de Turno del Despachador
            '..........................................
            '********** Verificar que alguna venta ya no haya Corte **********
            sentencia = "Select Count(*) as Cuantos From TCortesTurnoDetalle Where NumCorteTurno = @NumCorteTurno"
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sentencia
            dr = cm.ExecuteReader()
            dr.Read()
            ' If the cut already has detail rows, FinalizarTurno is run with 0 as its third
            ' argument instead of inserting rows again. This keeps a repeated save from
            ' duplicating the detail.
            If CInt(dr("Cuantos")) > 0 Then
                dr.Close()
                Try
                    'Actualizar Corte de Turno
                    sentencia = "Exec FinalizarTurno @NumCorteTurno, @NumDespachador, 0"
                    cm.Parameters.Clear()
                    cm.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
                    cm.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)
                    cm.CommandTimeout = TimeOutCommand
                    cm.CommandText = sentencia
                    cm.ExecuteNonQuery()
                Catch
                    t.Rollback()
                    Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sentencia))
                End Try
            Else
                dr.Close()
                ' One detail row is written per product line shown in the grid. Tipo 0,
                ' NumPosCarga -1 and zero totalizers are fixed values.
                For Indice = 0 To DatosVentas.Items.Count - 1
                    Try
                        sentencia = "Insert Into TCortesTurnoDetalle (NumCorteTurno, Tipo, NumPosCarga, Producto, TotalizadorInicial, TotalizadorFinal, MontoVentas, VolumenVentas) Values (" & _
                                    "@NumCorteTurno, 0, -1, @Producto, 0, 0, @MontoVentas" & _
                                    ", @VolumenVentas)"
                        cm.Parameters.Clear()
                        cm.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
                        ' The grid's first cell holds the product, the sixth cell the amount and
                        ' the fifth cell the volume. A change to the grid's columns must keep
                        ' these positions.
                        cm.Parameters.AddWithValue("@Producto", DatosVentas.Items(Indice).Cells(0).Text)
                        cm.Parameters.AddWithValue("@MontoVentas", DatosVentas.Items(Indice).Cells(5).Text)
                        cm.Parameters.AddWithValue("@VolumenVentas", DatosVentas.Items(Indice).Cells(4).Text)
                        cm.CommandTimeout = TimeOutCommand
                        cm.CommandText = sentencia
                        cm.ExecuteNonQuery()
                    Catch
                        t.Rollback()
                        Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sentencia))
                    End Try
                Next Indice
            End If
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sentencia))
        End Try
        Try
            ' The same cut number is updated here whether detail rows were inserted or finalized
            ' above. The record gets the counted amounts, the computed credit, debit and cash
            ' sales, the server time and Estado 2.
            sentencia = "Update TCortesTurno Set Descripcion = @Descripcion, Dinero = @Dinero, Vales = @Vales, Tarjeta = " & _
                        "@Tarjeta, Otros = @Otros, Fecha = GetDate() , Estado = 2 , VentaCredito = " & _
                        "@VentaCredito, VentaDebito = @VentaDebito, VentaContado = @VentaContado" & _
                        " Where NumCorteTurno = @NumCorteTurno"
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            ' The saved cash adds the partial-payment balance to the counted cash, for example
            ' 1000 + 380 = 1380.
            cm.Parameters.AddWithValue("@Dinero", CDbl(CDinero.Text) + CDbl(CAbonosParciales.Text))
            cm.Parameters.AddWithValue("@Vales", CVales.Text)
            cm.Parameters.AddWithValue("@Tarjeta", CTarjeta.Text)
            cm.Parameters.AddWithValue("@Otros", COtros.Text)
            cm.Parameters.AddWithValue("@VentaCredito", CTotalCredito.Text)
            cm.Parameters.AddWithValue("@VentaDebito", CTotalDebito.Text)
            cm.Parameters.AddWithValue("@VentaContado", CTotalContado.Text)
            cm.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sentencia
            cm.ExecuteNonQuery()
        Catch
            t.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sentencia))
        End Try
        '------------------------------------------------------------------
        'Liberar Corte de Turno
        '------------------------------------------------------------------
        Try
            ' CorteTurnoDesp receives the workstation, the dispatcher, the logged-in user, the
            ' page's total and the description. The Estado value from the checkbox is its last
            ' argument.
            sentencia = "Exec  CorteTurnoDesp @NumEs, @NumDespachador, @NumUsuario, @Total, @Descripcion, " & Estado.ToString
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            cm.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)
            cm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cm.Parameters.AddWithValue("@Total", CTotal.Text)
            cm.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sentencia
            cm.ExecuteNonQuery()
        Catch
            t.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sentencia))
        End Try
        '------------------------------------------------------------------
        'Ligar todos las Ventas con este CorteTurno
        '------------------------------------------------------------------
        Try
            ' Every movement of types 0, 1, 2, 3 and 5 in the window is stamped with this cut's
            ' number. This uses the same dates the totals were computed from, as kept in the
            ' labels since the first load.
            sentencia = "Set dateformat dmy Update TMovs Set NumCorteTurno = @NumCorteTurno Where " & _
                        "	Fecha >= @FechaIni and Fecha <= @FechaFin and NumDespachador = @NumDespachador" & _
                        "  and TipoMov in (0, 1, 2, 3, 5) "
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
            cm.Parameters.AddWithValue("@FechaIni", LFechaIni.Text)
            cm.Parameters.AddWithValue("@FechaFin", LFechaFin.Text)
            cm.Parameters.AddWithValue("@NumDespachador", CNumDespachador.Text)
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sentencia
            cm.ExecuteNonQuery()
        Catch
            t.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sentencia))
        End Try
        Try
            ' Only the commit makes all the steps above permanent. Any step that failed earlier
            ' has already rolled back and redirected.
            t.Commit()
        Catch
            t.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sentencia))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        '--------------------- Fin Codigo Muestra ----------------------------
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_cortes_turno.aspx?Despachadores=" & CDespachadores.Text)
    End Sub

    ''' <summary>
    ''' Leaves the page without writing anything and returns to the cuts list with the same
    ''' Despachadores value.
    ''' </summary>
    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_cortes_turno.aspx?Despachadores=" & CDespachadores.Text)
    End Sub
End Class
