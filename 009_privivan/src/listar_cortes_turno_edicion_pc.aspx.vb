Imports BunnyBear

Partial Public Class listar_cortes_turno_edicion_pc
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ImprimirCompleto As Boolean
        Dim ImprimirCompletoPermiso As Boolean

        Try
            ' Identifier setup runs on every request, postbacks included. The result goes to both
            ' the session and the idenvalidar hidden field so that later permission checks and the
            ' next request carry the same value. Any exception sends the user to the error page
            ' with code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CStr(Application("Conexion")), CStr(Session("IDSession")), CStr(Session("idenvalidar")), Request("idenvalidar2"), 1)
            idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The session ID is copied into "adaptador". DoDataBind later passes it as
            ' @Identificador to find the station (NumEs) tied to this workstation.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = CStr(Session("adaptador"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim Selvoto As New ClassSelvoto
        ' The result of Permiso decides the outcome. 0 goes to the error page with the database
        ' and server names. -1 means no privilege. 1 fills the user labels. 2 means the user is
        ' suspended. Any other value falls through and leaves the page running with the user
        ' labels unset.
        Select Case Selvoto.Permiso(CStr(Application("Conexion")), CStr(Session("idenvalidar")), egPermisos.CorteTurnoE)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Edicion Cortes de Turno"
                Session("mensaje3") = "Opcion: Corte de Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                ' CNumUsuario is the user number that CerrarCorte later sends to the stored
                ' procedure and writes into TBitacora.
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = CStr(Selvoto.NumUsuario)
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        ' Permissions 116 and 118 only toggle printing flags. A result of 2 or any other unlisted
        ' value leaves the flag at its default of False.
        Select Case Selvoto.Permiso(CStr(Application("Conexion")), CStr(Session("idenvalidar")), 116)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ImprimirCompleto = False
            Case 1
                ImprimirCompleto = True
        End Select
        Select Case Selvoto.Permiso(CStr(Application("Conexion")), CStr(Session("idenvalidar")), 118)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ImprimirCompletoPermiso = False
            Case 1
                ImprimirCompletoPermiso = True
        End Select
        ' With both permissions the user may choose, so the checkbox is shown. With only 118 it is
        ' hidden but forced on. With only 116 it is hidden and forced off. With neither it is
        ' hidden and keeps whatever state it already had.
        If ImprimirCompletoPermiso And ImprimirCompleto Then
            ChkImprimirSimplificado.Visible = True
        Else
            ChkImprimirSimplificado.Visible = False
            If ImprimirCompletoPermiso Then
                ChkImprimirSimplificado.Checked = True
            Else
                If ImprimirCompleto Then
                    ChkImprimirSimplificado.Checked = False
                End If
            End If
        End If
        Dim Comando As String
        Comando = ""
        ' Defaults are set only on the first request. On postbacks the controls keep their posted
        ' values, and each event handler rebinds the grid itself.
        If Not Page.IsPostBack Then
            If Request("Mensaje") = "1" Then Mensaje.alert("El Corte de Turno quedo Cerrado")
            ' This branch runs when the session has no stored range yet. The range becomes today
            ' to today and the grid starts on page 0. Otherwise the range and the page last used
            ' in this session are restored, so returning to the page shows the same view.
            If Session("FechaInicialCorte") = "" Then
                CFechaInicial.Value = FormatDateTime(Now, DateFormat.ShortDate)
                CFechaFinal.Value = FormatDateTime(Now, DateFormat.ShortDate)

                Session("FechaInicialCorte") = CFechaInicial.Value
                Session("FechaFinalCorte") = CFechaFinal.Value
                Session("PaginaCortes") = 0
            Else
                CFechaInicial.Value = CStr(Session("FechaInicialCorte"))
                CFechaFinal.Value = CStr(Session("FechaFinalCorte"))

                DatosCortes.CurrentPageIndex = CInt(Session("PaginaCortes"))
            End If
            DoDataBind()
        End If
    End Sub
    ''' <summary>
    ''' DoDataBind reads the station and its option digit, then loads the cuts in the chosen date
    ''' range into DatosCortes. It then blanks two action cells on every row but the qualifying one
    ''' and saves the range to the session. On the first request only, it also presets the three
    ''' detail checkboxes. Every grid event and search button funnels through it.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim OpcionesEstacion As Integer
        Dim Cur As SqlClient.SqlDataAdapter
        Dim Cmd As SqlClient.SqlCommand
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim Ds As System.Data.DataSet
        Dim Cn As System.Data.SqlClient.SqlConnection = Nothing
        Dim Comando As String
        Dim ConexionBD As String
        Dim Cont As Integer

        Cmd = New SqlClient.SqlCommand
        Cur = Nothing
        Comando = ""
        ConexionBD = CStr(Application("Conexion"))
        Try
            Cn = New SqlClient.SqlConnection(ConexionBD)
            Cn.Open()
            Cmd.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try
        Try
            ' OpcionesEstacion is the 6th character of the station's option string. For example,
            ' "1011050" gives Left 6 = "101105" and Right 1 = "5". A non-numeric character makes
            ' CInt throw, which sends the user to the error page with code 19.
            Comando = "Select NumEs, OpcionesEstacion = Right(Left(OpcionesEstacion, 6), 1) " & _
                      " From TEstaciones " & _
                      "Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Comando
            Cmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
            Dr = Cmd.ExecuteReader()
            ' The Read result is not checked. If no station matches, reading the columns throws
            ' and the same catch redirects.
            Dr.Read()
            CNumEs.Text = CStr(Dr("NumEs"))
            OpcionesEstacion = CInt(Dr("OpcionesEstacion"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=19&ref=" + Session("adaptador") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        Finally
            If Dr IsNot Nothing Then Dr.Close()
        End Try
        Try
            ' "Set DateFormat dmy" makes SQL Server read the dates as day-month-year. This matches
            ' the short-date strings in the text boxes, which get " 00:00" and " 23:59" appended
            ' so that both whole days are included. ProximoEditar is the oldest open cut.
            ' UltimoEditado is the most recently edited cut, or 0 if none has been edited. Both
            ' values are repeated on every row.
            Comando = "Set DateFormat dmy " & _
                      "Select CorteCerrado, NumCorteTurno, Descripcion, Fecha=Convert(Char(16), Fecha, 21), FechaEdicion=Convert(Char(16), FechaEdicion, 21), " & _
                              "ProximoEditar = (Select Top 1 NumCorteTurno From TCortesTurnoPC Where CorteCerrado = 0 Order By Fecha), " & _
                              "UltimoEditado = isnull((Select Top 1 NumCorteTurno From TCortesTurnoPC Where FechaEdicion is not null Order By FechaEdicion Desc), 0) " & _
                       " From TCortesTurnoPC" & _
                       " Where Fecha Between @FechaInicial and @FechaFinal " & _
                       " Order By Fecha desc"
            Cur = New SqlClient.SqlDataAdapter(Comando, Cn)
            Cur.SelectCommand.Parameters.AddWithValue("@FechaInicial", CFechaInicial.Value + " 00:00")
            Cur.SelectCommand.Parameters.AddWithValue("@FechaFinal", CFechaFinal.Value + " 23:59")
            Ds = New DataSet
            Cur.Fill(Ds, "TDespachadores")
            DatosCortes.DataSource = Ds.Tables("TDespachadores").DefaultView
            DatosCortes.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        Finally
            ' The connection is closed here whether or not the fill succeeded. The station reader
            ' above was already closed in its own Finally, so nothing stays open.
            Cn.Close()
            Cn = Nothing
        End Try
        ' Items holds only the rows of the current page. On each row, cells 4 and 10 are kept only
        ' when cell 8 equals the row's own cell 0 and cell 11 reads "0"; on every other row they
        ' are emptied. BtnBuscarUltimoEditado applies the same rule again after its rebind.
        For Cont = 0 To DatosCortes.Items.Count - 1
            If DatosCortes.Items(Cont).Cells(8).Text = DatosCortes.Items(Cont).Cells(0).Text And DatosCortes.Items(Cont).Cells(11).Text = "0" Then
            Else
                DatosCortes.Items(Cont).Cells(4).Text = ""
                DatosCortes.Items(Cont).Cells(10).Text = ""
            End If
        Next
        ' The range is saved after binding, so the next first-time load restores exactly what was
        ' last searched.
        Session("FechaInicialCorte") = CFechaInicial.Value
        Session("FechaFinalCorte") = CFechaFinal.Value
        If Not Page.IsPostBack Then
            ' The digit is read as three bits: 4 sets PosCarga, 2 sets Desp, and 1 sets Detalles.
            ' For example, 6 = 4 + 2 checks PosCarga and Desp but not Detalles. Values outside 0–7
            ' check all three. These run only on the first request, so the user's later choices
            ' are not overwritten.
            Select Case OpcionesEstacion
                Case 0
                    ChkDetallesPosCarga.Checked = False
                    ChkDetallesDesp.Checked = False
                    ChkDetalles.Checked = False
                Case 1
                    ChkDetallesPosCarga.Checked = False
                    ChkDetallesDesp.Checked = False
                    ChkDetalles.Checked = True
                Case 2
                    ChkDetallesPosCarga.Checked = False
                    ChkDetallesDesp.Checked = True
                    ChkDetalles.Checked = False
                Case 3
                    ChkDetallesPosCarga.Checked = False
                    ChkDetallesDesp.Checked = True
                    ChkDetalles.Checked = True
                Case 4
                    ChkDetallesPosCarga.Checked = True
                    ChkDetallesDesp.Checked = False
                    ChkDetalles.Checked = False
                Case 5
                    ChkDetallesPosCarga.Checked = True
                    ChkDetallesDesp.Checked = False
                    ChkDetalles.Checked = True
                Case 6
                    ChkDetallesPosCarga.Checked = True
                    ChkDetallesDesp.Checked = True
                    ChkDetalles.Checked = False
                Case 7
                    ChkDetallesPosCarga.Checked = True
                    ChkDetallesDesp.Checked = True
                    ChkDetalles.Checked = True
                Case Else
                    ChkDetallesPosCarga.Checked = True
                    ChkDetallesDesp.Checked = True
                    ChkDetalles.Checked = True
            End Select
        End If
    End Sub
    Private Sub DatosCortes_PageIndexChanged(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosCortes.PageIndexChanged
        ' The page index is stored in the session as well as on the grid, so Page_Load can restore
        ' it on a later visit.
        DatosCortes.CurrentPageIndex = e.NewPageIndex
        Session("PaginaCortes") = e.NewPageIndex
        DoDataBind()

    End Sub
    Private Sub DatosCortes_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosCortes.EditCommand
        ' The comparison is between strings. "0" and an empty cell do not redirect, while a value
        ' such as "12" does. The cut number travels to the capture page in the query string.
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/privivan/gasolinera/administracion/corteturno/capturar_aceites.aspx?NumCorteTurno=" + e.Item.Cells(0).Text)
        End If
    End Sub
    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        ' A new range may have fewer pages than the old one, so paging restarts at 0 both on the
        ' grid and in the session.
        Session("PaginaCortes") = 0
        DatosCortes.CurrentPageIndex = 0
        DoDataBind()
    End Sub

    ''' <summary>
    ''' The Delete command opens the cut's printed report instead of deleting anything. When the
    ''' simplified box is unchecked, ImprimirCompleto is 0. In that case a cut more than 4 hours old
    ''' first has its R columns recalculated. A younger cut exits without opening the report.
    ''' </summary>
    Private Sub DatosCortes_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosCortes.DeleteCommand
        Dim Cn As System.Data.SqlClient.SqlConnection = Nothing
        Dim Cmd As System.Data.SqlClient.SqlCommand = Nothing
        Dim Dr As System.Data.SqlClient.SqlDataReader = Nothing
        Dim ConexionBD As String
        Dim ImprimirCompleto As Integer
        Dim Detalles As Integer
        Dim DetallesPosCarga As Integer
        Dim DetallesDesp As Integer
        Dim Comando As String

        If ChkImprimirSimplificado.Checked Then
            ImprimirCompleto = 1
        Else
            ImprimirCompleto = 0
        End If

        If ImprimirCompleto = 0 Then
            ' The cut time in cell 1 is compared in whole hours. For example, a cut at 08:00
            ' checked at 13:00 gives 5 > 4, so the recalculation runs. Checked at 12:00 it gives
            ' 4, which is not greater than 4, so the handler exits and nothing opens.
            If DateDiff(DateInterval.Hour, CDate(e.Item.Cells(1).Text), Now) > 4 Then
                Cn = Nothing
                Cmd = New System.Data.SqlClient.SqlCommand
                Dr = Nothing
                ConexionBD = CStr(Application("Conexion"))
                Comando = ""
                Try
                    Cn = New System.Data.SqlClient.SqlConnection(ConexionBD)
                    Cn.Open()
                    Cmd.Connection = Cn
                Catch
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
                End Try

                Try
                    ' The count decides whether any dispatcher detail row of this cut still has R
                    ' = 0. If none does, both updates are skipped and the report opens directly.
                    Comando = "Select Cuantos = Count(*) From TCortesTurnoDetallesDesp Where " & _
                              "	NumCorteTurno = @NumCorteTurno and R = 0"
                    Cmd.CommandTimeout = Variables.TimeOutCommand
                    Cmd.CommandText = Comando
                    ' This parameter stays on Cmd and is reused by both UPDATE statements below,
                    ' which also reference @NumCorteTurno.
                    Cmd.Parameters.AddWithValue("@NumCorteTurno", e.Item.Cells(0).Text)
                    Dr = Cmd.ExecuteReader()
                    Dr.Read()
                    If Dr("Cuantos") > 0 Then
                        ' The reader is closed before ExecuteNonQuery because a SqlConnection
                        ' without MARS allows only one open reader at a time.
                        Dr.Close()
                        ' For each pending row, every R total is summed from TMovs for the same
                        ' cut, product and dispatcher. Only movements with Cancelado <= 1 and
                        ' either NumPosCarga > 0 or Producto > 3 count. Credit and debit split on
                        ' TEmpresas.TipoEmpresa 2 and 1, both with TipoMov 3, and cash uses
                        ' TipoMov 2. Missing sums become 0. Setting R = 1 in the same statement
                        ' keeps a second print from recalculating these rows.
                        Comando = "Update TCortesTurnoDetallesDesp Set R = 1, " & _
                                  "VolumenR = Isnull((Select Sum(Volumen) From TMovs Where NumCorteTurno = TCortesTurnoDetallesDesp.NumCorteTurno and Cancelado <= 1 and Producto = TCortesTurnoDetallesDesp.Producto and NumDespachador = TCortesTurnoDetallesDesp.NumDespachador and (NumPosCarga > 0 or Producto > 3)), 0), " & _
                                  "MontoR = 	Isnull((Select Sum(Monto) From TMovs Where NumCorteTurno = TCortesTurnoDetallesDesp.NumCorteTurno and Cancelado <= 1 and Producto = TCortesTurnoDetallesDesp.Producto and NumDespachador = TCortesTurnoDetallesDesp.NumDespachador and (NumPosCarga > 0 or Producto > 3)), 0), " & _
                                  "VentaCreditoR = 	Isnull((Select Sum(Monto) From TMovs, TEmpresas Where TMovs.NumEmpresa = TEmpresas.NumEmpresa and TEmpresas.TipoEmpresa = 2 and TipoMov = 3 and NumCorteTurno = TCortesTurnoDetallesDesp.NumCorteTurno and Cancelado <= 1 and Producto = TCortesTurnoDetallesDesp.Producto and NumDespachador = TCortesTurnoDetallesDesp.NumDespachador and (NumPosCarga > 0 or Producto > 3)), 0), " & _
                                  "VentaDebitoR = 	Isnull((Select Sum(Monto) From TMovs, TEmpresas Where TMovs.NumEmpresa = TEmpresas.NumEmpresa and TEmpresas.TipoEmpresa = 1 and TipoMov = 3 and NumCorteTurno = TCortesTurnoDetallesDesp.NumCorteTurno and Cancelado <= 1 and Producto = TCortesTurnoDetallesDesp.Producto and NumDespachador = TCortesTurnoDetallesDesp.NumDespachador and (NumPosCarga > 0 or Producto > 3)), 0), " & _
                                  "VentaContadoR = 	Isnull((Select Sum(Monto) From TMovs Where TipoMov = 2 and NumCorteTurno = TCortesTurnoDetallesDesp.NumCorteTurno and Cancelado <= 1 and Producto = TCortesTurnoDetallesDesp.Producto and NumDespachador = TCortesTurnoDetallesDesp.NumDespachador and (NumPosCarga > 0 or Producto > 3)), 0) " & _
                                  "Where " & _
                                  "	NumCorteTurno = @NumCorteTurno and R = 0 "
                        Cmd.CommandTimeout = Variables.TimeOutCommand
                        Cmd.CommandText = Comando
                        Cmd.ExecuteNonQuery()
                        ' This must run after the dispatcher update, because detail 1 reads the
                        ' fresh VentaContadoR. Detail 1 gets Monto minus the cash difference. For
                        ' example, Monto 1000 with VentaContado 800 and VentaContadoR 750 gives
                        ' MontoR = 1000 - 50 = 950. All other details copy Monto unchanged.
                        Comando = "Update TCortesTurnoDetalles Set " & _
                                  "	R = 1, MontoR = Monto - isnull((Select Sum(VentaContado) - Sum(VentaContadoR) From TCortesTurnoDetallesDesp Where NumCorteTurno = TCortesTurnoDetalles.NumCorteTurno and NumDespachador = TCortesTurnoDetalles.NumDespachador), 0) " & _
                                  "Where " & _
                                  "	NumCorteTurno = @NumCorteTurno and R = 0 and NumDetalleCorteTurno = 1 " & _
                                  "Update TCortesTurnoDetalles Set " & _
                                  "	R = 1, MontoR = Monto  " & _
                                  "Where " & _
                                  "	NumCorteTurno = @NumCorteTurno and R = 0 and NumDetalleCorteTurno <> 1 "
                        Cmd.CommandTimeout = Variables.TimeOutCommand
                        Cmd.CommandText = Comando
                        Cmd.ExecuteNonQuery()
                    End If
                Catch
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
                Finally
                    ' The reader may already be closed at this point, so IsClosed is checked
                    ' before closing it again.
                    If Dr IsNot Nothing AndAlso Not Dr.IsClosed Then Dr.Close()
                    If Cn IsNot Nothing Then Cn.Close()
                End Try
            Else
                Exit Sub
            End If
        End If

        DetallesPosCarga = 0
        DetallesDesp = 0
        Detalles = 0
        If ChkDetallesPosCarga.Checked Then
            DetallesPosCarga = 1
        End If
        If ChkDetallesDesp.Checked Then
            DetallesDesp = 1
        End If
        If ChkDetalles.Checked Then
            Detalles = 1
        End If
        ' Each checkbox becomes a 0/1 flag in the report URL. The station and cut number are
        ' escaped as data values, and the whole URL is then JavaScript-encoded. This keeps it from
        ' breaking the single-quoted string inside the emitted script.
        Response.Write("<script>window.open('" & System.Web.HttpUtility.JavaScriptStringEncode("/privivan/gasolinera/administracion/corteturno/reporte_corte_turno_pc.aspx?ImprimirCompleto=" & ImprimirCompleto.ToString & "&NumEs=" & Uri.EscapeDataString(CNumEs.Text) & "&NumCorteTurno=" & Uri.EscapeDataString(e.Item.Cells(0).Text) & "&DetallesPosCarga=" & DetallesPosCarga.ToString & "&DetallesDesp=" & DetallesDesp.ToString & "&Detalles=" & Detalles.ToString) & "','ReporteCorteRe','resizable=no,scrollbars=yes,width=1023,height=690,left=0,top=0');</script>")
    End Sub
    Private Sub DatosCortes_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosCortes.UpdateCommand
        ' Cell 0 must hold a numeric cut number. Otherwise CInt throws before CerrarCorte runs.
        CerrarCorte(CInt(e.Item.Cells(0).Text))
    End Sub
    ''' <summary>
    ''' CerrarCorte closes one cut by calling the stored procedure, then writes a log entry, then
    ''' rebinds. Each step is reached only if the previous one succeeded, because any failure
    ''' redirects to the error page.
    ''' </summary>
    Protected Sub CerrarCorte(ByVal NumCorteTurno As Integer)
        Dim Cn As System.Data.SqlClient.SqlConnection = Nothing
        Dim Cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand
        Dim Dr As System.Data.SqlClient.SqlDataReader = Nothing
        Dim Comando As String = ""
        Dim ConexionBD As String = CStr(Application("Conexion"))

        Try
            Cn = New System.Data.SqlClient.SqlConnection(ConexionBD)
            Cn.Open()
            Cmd.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The cut number comes from an Integer, so only digits are concatenated into the
            ' command. The user number is sent as a parameter.
            Comando = "Exec dbo.sp_CT_Cerrar " + NumCorteTurno.ToString + ", @NumUsuario"
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Comando
            Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Cmd.ExecuteNonQuery()
        Catch
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try
        Try
            ' The @NumUsuario parameter added for the procedure is still on Cmd, so this insert
            ' reuses it without adding it again.
            Comando = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario,'Cierre de Corte de Turno: " + NumCorteTurno.ToString + "')"
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Comando
            Cmd.ExecuteNonQuery()
        Catch
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try
        Cn.Close()
        Cn = Nothing
        ' The grid is rebound after closing so that it reflects the cut's new closed state.
        DoDataBind()
    End Sub
    Private Sub DatosCortes_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosCortes.ItemCommand
        ' Every command raised by the grid rebinds it, including commands that have no handler of
        ' their own.
        DoDataBind()
    End Sub
    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    ''' <summary>
    ''' The button jumps to the oldest open cut by setting both dates to its day, resetting paging
    ''' to 0 and rebinding. If no cut is open, Read returns False and the current range stays as it
    ''' is.
    ''' </summary>
    Protected Sub BtnBuscarUltimoEditado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarUltimoEditado.Click
        Dim Cn As System.Data.SqlClient.SqlConnection = Nothing
        Dim Cmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand
        Dim Dr As System.Data.SqlClient.SqlDataReader = Nothing
        Dim Comando As String = ""
        Dim ConexionBD As String = CStr(Application("Conexion"))
        Dim Cont As Integer

        Try
            Cn = New System.Data.SqlClient.SqlConnection(ConexionBD)
            Cn.Open()
            Cmd.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Comando = "Select Top 1 * From TCortesTurnoPC Where CorteCerrado = 0 Order By Fecha "
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Comando
            Dr = Cmd.ExecuteReader()
            If Dr.Read() Then
                CFechaInicial.Value = FormatDateTime(CDate(Dr("Fecha")), DateFormat.ShortDate)
                CFechaFinal.Value = FormatDateTime(CDate(Dr("Fecha")), DateFormat.ShortDate)

                Session("PaginaCortes") = 0

                DatosCortes.CurrentPageIndex = 0

                DoDataBind()
            End If
        Catch ex As Exception When Not TypeOf ex Is System.Threading.ThreadAbortException
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(ex.Message, Comando))
        End Try

        Cn.Close()
        Cn = Nothing

        For Cont = 0 To DatosCortes.Items.Count - 1
            If DatosCortes.Items(Cont).Cells(8).Text = DatosCortes.Items(Cont).Cells(0).Text And DatosCortes.Items(Cont).Cells(11).Text = "0" Then
            Else
                DatosCortes.Items(Cont).Cells(4).Text = ""
                DatosCortes.Items(Cont).Cells(10).Text = ""
            End If
        Next

    End Sub

End Class
