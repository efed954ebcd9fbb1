Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Data.OleDb
Imports System.Web.Mail
Imports System.Web.HttpServerUtility
Imports System.Web

Partial Class corte_turno_pc2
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
    ''' On the first request only, the apply button is wired to hide itself on click and the result
    ''' of the pre-checks decides whether it starts enabled. Postbacks skip this, so the button
    ''' keeps the state it was given on the first load.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Page.IsPostBack Then
            ' The client-side handler swaps the apply button for the BtnEspere element as soon as
            ' it is clicked, so a second click cannot be sent while the cut is running.
            BtnAplicarCorte.Attributes.Add("onclick", "this.style.display = 'none';document.forma.BtnEspere.style.display='inline';")

            ' DoDataBindPosCargas returns True when the cut must be blocked, so its negation
            ' becomes the Enabled state. This setting overrides whatever Enabled value the
            ' function itself assigned.
            BtnAplicarCorte.Enabled = Not (DoDataBindPosCargas())
        End If
    End Sub

    Private Sub BtnAplicarCorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAplicarCorte.Click
        ' All the pre-checks run again on the server before any change is made, because the page
        ' state may have changed since it was first shown. If any check blocks the cut, nothing
        ' happens and the label set by the checks explains why.
        If DoDataBindPosCargas() = False Then
            Dim Cmd As New SqlCommand
            Dim Cn As SqlClient.SqlConnection = Nothing
            Dim FechaInicial As String
            Dim FechaFinal As String
            Dim NumEs As Integer
            Dim Dr As SqlClient.SqlDataReader = Nothing
            Dim StrSql As String = ""
            Dim StrConn As String = Application("Conexion")
            Dim Trans As SqlTransaction = Nothing

            FechaInicial = ""
            ' The end of the cut period is the web server's current time. It is formatted
            ' day-first, and that format is matched by the Set DateFormat dmy used later, before
            ' the stored procedure runs.
            FechaFinal = Now.ToString("dd-MM-yyyy HH:mm:ss")
            NumEs = 0
            '-------------------------Inicio de Transaccion----------------------------------------
            Try
                Cn = New SqlClient.SqlConnection(StrConn)
                Cn.Open()
                ' Every statement below runs inside this one transaction. Each failing step rolls
                ' it back, so the work tables, the procedure call and the TProcesos update are
                ' kept together or discarded together.
                Trans = Cn.BeginTransaction()
                Cmd.Connection = Cn
                Cmd.Transaction = Trans
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            'verificar si esta corriendo algun despachador
            Try
                ' A position with EstadoActual = 7 is treated as being in the middle of a
                ' dispatch. A single such row is enough to abandon the cut.
                StrSql = "Select Top 1 NumPosCarga From TPosCarga Where EstadoActual = 7 "
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = StrSql
                Dr = Cmd.ExecuteReader
                ' Here the transaction is rolled back and the connection closed by hand before
                ' leaving, because the normal cleanup is further down.
                If Dr.Read Then
                    lblMensaje.Text = "POSICION " & Dr("NumPosCarga").ToString & " EN PROCESO DE DESPACHO"
                    Dr.Close()
                    Trans.Rollback()
                    Cn.Close()
                    Cn = Nothing
                    Exit Sub
                End If
                Dr.Close()
            Catch
                Trans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, StrSql))
            End Try
            'Obrtener Fecha de corte y numero de estaciones
            Try
                ' An aggregate with no GROUP BY always returns exactly one row, which is why Read
                ' is not checked. The earliest FechaCorte becomes the start of the report range,
                ' and the highest NumEs becomes the station number.
                StrSql = "Select Min(FechaCorte) As FechaCorte, Max(NumES) as NumEs From dbo.TPosCarga Where NumPosCarga > 0"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = StrSql
                Dr = Cmd.ExecuteReader
                Dr.Read()
                FechaInicial = Fechas.FechaHora(Dr("FechaCorte"))
                NumEs = Dr("NumEs")
                Dr.Close()
            Catch
                Trans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, StrSql))
            End Try
            'delete some
            Try
                ' Both work tables are dropped if they exist, so the SELECT INTO that follows can
                ' recreate TPosCargaASP without a "table already exists" error.
                StrSql = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TPosCargaASP]') and " & _
                            "OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                            "drop table [dbo].[TPosCargaASP] " & _
                            "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[TPosCargaAux]') and " & _
                            "OBJECTPROPERTY(id, N'IsUserTable') = 1) " & _
                            "drop table [dbo].[TPosCargaAux]"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = StrSql
                Cmd.ExecuteNonQuery()


            Catch
                Trans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, StrSql))
            End Try

            Try
                ' The comma join produces one row for each pair of position and product, where the
                ' product fills any of that position's three product slots. For example, a
                ' position with Producto1 = 2 and Producto2 = 3 yields two rows. Product 0 and
                ' stations at 0 or below are left out.
                StrSql = "Select NumEs, NumPosCarga, NumDispensario, FechaCorte, TProductos.Producto as Producto, TProductos.Descripcion as DescProd  into dbo.TPosCargaASP From TPosCarga, TProductos Where NumPosCarga > 0 and (Producto1 = TProductos.Producto or Producto2 = TProductos.Producto or Producto3 = TProductos.Producto) and NumEs > 0 and TProductos.Producto > 0"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = StrSql
                Cmd.ExecuteNonQuery()
            Catch
                Trans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, StrSql))
            End Try

            Console.WriteLine(DateTime.Now.ToString("MMM ddd d HH:mm yyyy"))
            Try
                ' Set DateFormat dmy makes SQL Server read the @FechaFinal string day-first,
                ' matching the dd-MM-yyyy format built above. The parameters are cleared after the
                ' call because the same command object is reused for the next statement.
                StrSql = "Set DateFormat dmy " & _
                            "Exec dbo.CorteTurnoPC @NumEs, @NumUsuario, @Descripcion, @FechaFinal"
                Cmd.Parameters.AddWithValue("@NumEs", NumEs)
                Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                Cmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
                Cmd.Parameters.AddWithValue("@FechaFinal", FechaFinal)
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = StrSql
                Cmd.ExecuteNonQuery()
                Cmd.Parameters.Clear()
            Catch
                Trans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, StrSql))
            End Try

            'Update Estaciones 
            Try
                ' The TProcesos rows with Programa 3 and TipoProceso 3 are reset to ResultadoUP =
                ' 0 and stamped with the server time. Because this runs in the same transaction,
                ' the reset is only saved if the whole cut is committed.
                StrSql = "Update TProcesos Set ResultadoUP = 0, Fecha = GetDate() Where Programa = 3 and TipoProceso = 3"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = StrSql
                Cmd.ExecuteNonQuery()
            Catch
                Trans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, StrSql))
            End Try
            'aceptamos las alteraciones a la tabla
            Try
                Trans.Commit()
            Catch
                Trans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, StrSql))
            Finally
                ' The Finally block closes the connection whether the commit succeeds or fails.
                Cn.Close()
                Cn = Nothing
            End Try

            'se le pasa el turno en el cual se hara el reporte
            Session("PosCargas") = "TODAS"
            ' These session values pass the report parameters to the pages that follow. The range
            ' runs from the oldest FechaCorte to the moment the cut was applied.
            Session("Titulo") = "Reporte de Corte de Turno"
            Session("NumEs") = NumEs.ToString
            Session("FechaInicial") = FechaInicial
            Session("FechaFinal") = FechaFinal
            ' IrA stores the report address, carrying over the three detail flags taken from the
            ' form fields. The listing page is opened with IrA=1, and Response.Redirect ends the
            ' current request at that point.
            Session("IrA") = "/privivan/gasolinera/administracion/corteturno/reporte_inicial_pc.aspx?DetallesPosCarga=" & DetallesPosCarga.Text & "&DetallesDesp=" & DetallesDesp.Text & "&Detalles=" & Detalles.Text
            Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte_masivo_sencillo2.aspx?IrA=1")
            BtnAplicarCorte.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the load positions, detects any position that is dispatching, proposes a shift
    ''' description and decides whether a cut may be applied now. It returns True when the cut must
    ''' be blocked: because a position is dispatching, because the hour falls outside a cut window,
    ''' or because the last cut is less than two hours old. It also sets lblMensaje to explain the
    ''' reason.
    ''' </summary>
    Protected Function DoDataBindPosCargas() As Boolean
        Dim Cmd As New SqlCommand
        Dim Cn As SqlClient.SqlConnection = Nothing
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim StrSql As String = ""
        Dim StrConn As String = Application("Conexion")
        Dim EA As String
        Dim Formato As String
        Dim Ea1 As Integer = 1
        Dim HayProcesoDespacho As Boolean = False
        Dim Usuario As String = ""
        Dim Activo As Boolean = True
        ' With Activo fixed at True and the filter at "TODAS", the query reads the real
        ' EstadoActual column and applies no position filter. With Usuario empty, the like '%%'
        ' clause matches any Descripcion that is not null.
        Dim FiltroPosCargas As String = "TODAS"
        Dim FechaUltimoCorte As Date
        Dim ErrorUltimoCorte As Exception

        Try
            Cn = New SqlClient.SqlConnection(StrConn)
            Cn.Open()
            Cmd.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0")
        End Try

        If Activo = False Then
            EA = " 1 "
        Else
            EA = " EstadoActual "
        End If

        'obtener fecha de ultimo corte
        Try
            StrSql = "Select Top 1 Fecha From TCortesTurnoPC Order by Fecha Desc"
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = StrSql
            Dr = Cmd.ExecuteReader
            ' When TCortesTurnoPC has no rows, or the query fails, FechaUltimoCorte keeps the Date
            ' default of 1 January of year 1. In that case the later check for a recent cut does
            ' not block.
            If Dr.Read Then
                FechaUltimoCorte = Dr("Fecha")
            End If
            Dr.Close()
        Catch ex As Exception
            ErrorUltimoCorte = ex
        End Try

        Try
            If FiltroPosCargas <> "TODAS" Then
                FiltroPosCargas = " and NumPosCarga in (" & FiltroPosCargas & ") "
            Else
                FiltroPosCargas = ""
            End If
            StrSql = "Select *, EA = " & EA &
                        "  From TPosCarga Where NumEs > 0 " & _
                        FiltroPosCargas & _
                        " and Descripcion like '%" & Usuario & "%' " & _
                        " Order By NumPosCarga"
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = StrSql
            Dr = Cmd.ExecuteReader
            While Dr.Read
                Formato = ""
                Ea1 = Ea1 + 1
                ' EA carries EstadoActual, and 7 is the same dispatching state tested in the click
                ' handler.
                If Dr("EA") = 7 Then
                    HayProcesoDespacho = True
                    formato = "border=1"
                Else
                    formato = ""
                End If
                Formato = "<a onclick='proceso(document.forma.Zona" + Dr("NumPosCarga").ToString + ", " + Dr("NumPosCarga").ToString + ", -1)'><IMG " + _
                                    Formato + _
                                    " id='Zona" + Dr("NumPosCarga").ToString + "' src='/privivan/design/turnos/PistolaChicaSel.gif' " + _
                                    "name='Zona" + Dr("NumPosCarga").ToString + "'></a>" + _
                                    "<b><br />" + Dr("Descripcion")
                ' The position numbers are collected into a comma-separated list, for example
                ' "1,2,5". A comma is only added once the value is no longer empty.
                If PosCargas.Value.ToString <> "" Then
                    PosCargas.Value = PosCargas.Value.ToString & ","
                End If
                PosCargas.Value = PosCargas.Value.ToString & Dr("NumPosCarga").ToString
            End While
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&Error=" + Err.Description + "&Sql=" + StrSql)
        Finally
            Cn.Close()
            Cn = Nothing
        End Try

        ' When any position is dispatching, the function skips the hour and recent-cut checks and
        ' returns True at the end.
        If HayProcesoDespacho Then
            BtnAplicarCorte.Enabled = False
            lblMensaje.Text = "Hay al menos una Posicion de Carga en proceso de Despacho" & "<br />" & _
                                "Para Efectuar el corte es necesario que todas las Palancas esten colgadas"
        Else
            Dim Hora As Integer
            Dim NoTurno As Integer
            Dim FechaHoraActual As String
            BtnAplicarCorte.Enabled = True
            lblMensaje.Text = ""
            'calculando el turno
            Hora = Now.Hour
            NoTurno = 0
            FechaHoraActual = Now.ToShortDateString
            ' Cuts are only allowed at hours 5 to 6, 13 to 14, 21, 23 and 0, which map to shifts 1
            ' to 4. For example, at 14:30 the description becomes "Turno 2" plus the date, while
            ' at 10:00 NoTurno stays 0 and the cut is refused.
            Select Case Hora
                Case 5, 6
                    NoTurno = 1
                Case 13, 14
                    NoTurno = 2
                Case 21
                    NoTurno = 3
                Case 23, 0
                    NoTurno = 4
            End Select
            CDescripcion.Text = "Turno " & NoTurno.ToString & " " & FechaHoraActual
            ' Returning True here makes Page_Load disable the button even though it was enabled a
            ' few lines earlier.
            If NoTurno = 0 Then
                lblMensaje.Text = "No es una Hora apropiada para el Corte de Turno"
                BtnAplicarCorte.Enabled = False
                DoDataBindPosCargas = True
                Exit Function
            End If
            ' A cut recorded within the last two hours blocks a new one. For example, a previous
            ' cut at 13:10 blocks a request at 14:30, but not one at 15:20. The button is left
            ' enabled here, and the True return value is what disables it in Page_Load.
            If FechaUltimoCorte > DateAdd(DateInterval.Hour, -2, Now) Then
                lblMensaje.Text = "LA FECHA DE ULTIMO CORTE ES MUY RECIENTE : " & FechaUltimoCorte.ToString
                DoDataBindPosCargas = True
                Exit Function
            End If
        End If
        ' When neither early exit was taken, the result is just the dispatch flag, which is False
        ' at this point, so the cut is allowed.
        DoDataBindPosCargas = HayProcesoDespacho
    End Function

End Class
