' Lets a user pick a range of invoice numbers in one series and reprint them, either under their
' existing numbers or as copies under new consecutive numbers that replace the originals.
' Page_Load checks the session identifier and permission on every request, loads the workstation's
' IVA and number each time, and on first load only reads the series counter and fills the series
' list. BtnBuscarFacturas binds the grid from DoDataBindFacturas and locks rows that are missing
' or cancelled. BtnRealizarFacturas then runs FacturarNuevoFolio or FacturarSinNuevoFolio; both
' concatenate what Facturas.ImprimirFactura returns into one text file and put popup scripts into
' lblEjecutar. Labels such as CNumSerie, CNumFactura, CIVA and CDescripcionSerie carry values
' between postbacks, so Page_Load must have filled them before either button runs.
Imports System.Web.UI.WebControls

Public Class reimpresion_facturas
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
    ''' Runs on every request, postbacks included, so the identifier refresh, the permission check
    ''' and the workstation query repeat before any button handler. lblEjecutar is emptied first so
    ''' popup scripts written by a previous print are not sent again.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Con As SqlClient.SqlConnection
        Dim Cmd As SqlClient.SqlCommand
        Dim Cadena As String
        Dim Dr As SqlClient.SqlDataReader
        Dim SQL As String
        Dim ConexionStr As String
        lblEjecutar.Text = ""
        Try
            ' The new identifier is built from the stored session values and the posted
            ' idenvalidar2 field. It is copied into the hidden idenvalidar control so the page
            ' carries it forward. Any exception here sends the user to the error page with code
            ' 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), CStr(Session("IDSession")), CStr(Session("idenvalidar")), Request("idenvalidar2"), 1)
            idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The session id is kept as "adaptador" because it is the key used below as
            ' @Identificador to find this workstation's row in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = CStr(Session("adaptador"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' With no series in the session, Regresar is set first so the selection page knows where
        ' to return, and then the user is sent to choose one.
        If Session("NumSerie1") = "" Then
            Session("Regresar") = "/privivan/facturacion/reimpresion/reimpresion.aspx?algo=2"
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
        End If
        ' Only a NumSerie2 value of "1" shows the change-series button; any other value, including
        ' empty, hides it.
        If Session("NumSerie2") = "1" Then
            BtnCambiarSerie.Visible = True
        Else
            BtnCambiarSerie.Visible = False
        End If

        Dim Permisos As New ClassSelvoto
        '*******
        ' Verificar si el usuario tiene privilegios para ver esta pagina
        '*******
        Select Case Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 83)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Reimprimir Facturas"
                Session("mensaje3") = "Opcion: Reimprimir facturas"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Permisos.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        '*******
        ' Datos de la Estacion de Trabajo
        '******
        Con = Nothing
        Cmd = New SqlClient.SqlCommand
        Dr = Nothing
        Cadena = ""
        ConexionStr = Application("Conexion")
        ' One connection is opened here and shared by the workstation query and, on first load, by
        ' both series queries; it is closed at the end of Page_Load.
        Try
            Con = New SqlClient.SqlConnection(ConexionStr)
            Con.Open()
            Cmd.Connection = Con
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The IVA value comes from TEstaciones through a subquery on the workstation's NumEs.
            SQL = "Select NumEs, IVA=(Select IVA From TEstaciones Where NumEs = TEstacionesTrabajo.NumEs)" & _
                    " From TEstacionesTrabajo " & _
                    "Where Identificador = @Identificador"
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@Identificador", Session("adaptador"))
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            ' The Catch below is empty, so a missing workstation row or a failed query leaves CIVA
            ' and CNumEs as they were. Both print methods later read CIVA with CDbl.
            Dr = Cmd.ExecuteReader
            Dr.Read()
            CIVA.Text = Dr("IVA")
            CNumEs.Text = Dr("NumEs")
            Dr.Close()
        Catch

        End Try


        ' Only the first load reads the series and sets the default range, so a range typed by the
        ' user and the list selection survive postbacks.
        If Not Page.IsPostBack Then

            '*******
            ' Traemos el numero de factura
            '*******
            SQL = "Select 	NumSerie, Descripcion, NumFacturaSerie From TSeriesFact " & _
                    "Where NumSerie = @NumSerie"
            ' NumFacturaSerie is read as the next number to issue, as FacturarNuevoFolio shows: it
            ' assigns this value and stores it back plus one. If the series row cannot be read,
            ' the user is sent back to series selection; Regresar here has no algo=2.
            Try
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumSerie", Session("NumSerie1"))
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = SQL
                Dr = Cmd.ExecuteReader
                Dr.Read()
                CNumFactura.Text = Dr("NumFacturaSerie")
                CNumSerie.Text = Dr("NumSerie")
                CDescripcionSerie.Text = Dr("Descripcion")
                Dr.Close()
            Catch
                Session("Regresar") = "/privivan/facturacion/reimpresion/reimpresion.aspx"
                Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
            End Try

            Try
                ' SQL Server STR right-aligns a number in ten characters, so both trims are
                ' needed. For description "A" and counter 120 the list shows "A 120". Only series
                ' with NumSerie above zero and SerieElectronica = 0 are listed.
                SQL = "Select LTrim(RTrim(Descripcion))+' '+LTrim(RTrim(Str(NumFacturaSerie))) as Descripcion, NumSerie " & _
                        "From TSeriesFact Where NumSerie > 0 and SerieElectronica = 0  " & _
                        " Order By Descripcion, NumFacturaSerie"
                Cmd.Parameters.Clear()
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = SQL
                Dr = Cmd.ExecuteReader
                CSerie.DataTextField = "Descripcion"
                CSerie.DataValueField = "NumSerie"
                CSerie.DataSource = Dr
                CSerie.DataBind()
                ' Preselects the series from the session. FindByValue returns Nothing when the
                ' value is not in the list, and IndexOf then gives -1, which leaves nothing
                ' selected.
                CSerie.SelectedIndex = CSerie.Items.IndexOf(CSerie.Items.FindByValue(CNumSerie.Text))
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=59&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            Finally
                ' The reader is closed in Finally so the shared connection can be closed below
                ' even when binding fails.
                Dr.Close()
            End Try

            ' Both ends of the default range are set to the last number issued. A counter of "120"
            ' gives 119 for both, because VB turns the text into a number before subtracting.
            CFacturaInicial.Text = CNumFactura.Text - 1
            CFacturaFinal.Text = CNumFactura.Text - 1
        End If

        Con.Close()
        Con = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the typed range and then colours and counts the rows that must not be
    ''' reprinted. Each counter is reset to "0" so each search counts from scratch.
    ''' </summary>
    Private Sub BtnBuscarFacturas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarFacturas.Click
        Dim Contador As Integer
        Dim Msg As String = ""
        CNoEncontradas.Text = "0"
        CCanceladas.Text = "0"
        DatosFacturas.DataSource = DoDataBindFacturas()
        DatosFacturas.DataBind()
        For Contador = 0 To DatosFacturas.Items.Count - 1
            ' Placeholder rows made by DoDataBindFacturas for missing numbers have an empty
            ' NumSerie. That fails IsNumeric, so the row is shown yellow and its checkbox is
            ' disabled.
            If IsNumeric(DatosFacturas.Items(Contador).Cells(1).Text) = False Then
                DatosFacturas.Items(Contador).Font.Bold = True
                DatosFacturas.Items(Contador).ForeColor = Drawing.Color.Gray
                DatosFacturas.Items(Contador).BackColor = Drawing.Color.Yellow
                ' The label text is turned into a number before adding one. "2" + 1 becomes 3,
                ' which is stored back as text.
                CNoEncontradas.Text = CNoEncontradas.Text + 1
                CType(DatosFacturas.Items(Contador).FindControl("ChkFacturar"), CheckBox).Enabled = False
                CType(DatosFacturas.Items(Contador).FindControl("ChkFacturar"), CheckBox).Checked = False
            ElseIf CInt(DatosFacturas.Items(Contador).Cells(7).Text) <> False Then
                DatosFacturas.Items(Contador).Font.Bold = True
                DatosFacturas.Items(Contador).ForeColor = Drawing.Color.White
                DatosFacturas.Items(Contador).BackColor = Drawing.Color.Red
                CCanceladas.Text = CCanceladas.Text + 1
                CType(DatosFacturas.Items(Contador).FindControl("ChkFacturar"), CheckBox).Enabled = False
                CType(DatosFacturas.Items(Contador).FindControl("ChkFacturar"), CheckBox).Checked = False
            End If
        Next
        If CInt(CNoEncontradas.Text) > 0 Then
            Msg = "Facturas no encontradas : " & CNoEncontradas.Text
        End If
        If CInt(CCanceladas.Text) > 0 Then
            ' "\n\n" here is a backslash and an n twice, not a VB line break. The text goes to
            ' Mensaje.alert exactly as written.
            If Msg <> "" Then Msg &= "\n\n"
            Msg &= "Facturas Canceldas : " & CCanceladas.Text
        End If
        If Msg <> "" Then
            Mensaje.alert(Msg)
        End If

    End Sub

    ''' <summary>
    ''' Both series values are cleared so Page_Load cannot find a series on the way back. Regresar
    ''' brings the user back here after a new one is chosen.
    ''' </summary>
    Private Sub BtnCambiarSerie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCambiarSerie.Click
        Session("NumSerie1") = ""
        Session("NumSerie2") = ""
        Session("Regresar") = "/privivan/facturacion/reimpresion/reimpresion.aspx"
        Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
    End Sub

    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Cancelar()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' Shared by both cancel buttons. It just leaves for the operations page.
    ''' </summary>
    Sub Cancelar()
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    ''' <summary>
    ''' ChkNuevoFolio decides whether the checked invoices are copied under new numbers or reprinted
    ''' as they are.
    ''' </summary>
    Private Sub BtnRealizarFacturas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRealizarFacturas.Click
        If ChkNuevoFolio.Checked Then
            FacturarNuevoFolio()
        Else
            FacturarSinNuevoFolio()
        End If

    End Sub

    ''' <summary>
    ''' Copies each checked invoice under the next series number, cancels the original, and moves
    ''' its movements, articles and vouchers to the new number, all in one transaction. After the
    ''' commit it prints each new number and writes the combined output to the series file.
    ''' </summary>
    Protected Sub FacturarNuevoFolio()
        Dim i As Integer
        Dim Cadena As String
        Dim Con As SqlClient.SqlConnection = Nothing
        Dim Cmd As New SqlClient.SqlCommand
        Dim Tran As SqlClient.SqlTransaction = Nothing
        Dim SQL As String = ""
        Dim FechaEmision As String = ""
        Dim Concepto As String = ""
        Dim NumEmpresa As Integer
        Dim MontoFactura As Double
        Dim NumUsuario As Integer

        Dim TipoPago As Integer
        Dim InfoAdicional As String = ""
        Dim NumFacturaSustituta As String = ""
        Dim TipoFactura As Integer
        Dim FechaPago As String = ""
        Dim FolioInicial As String = ""
        Dim FolioFinal As String = ""
        Dim MontoPagado As Double
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim Factura As String
        Dim NombreSerieArchivo As String
        Dim MensajeStr As String
        Dim ArchivoFac As String
        Dim ConexionStr As String
        Dim ArreglaFacturas As New ArrayList


        ConexionStr = Application("Conexion")
        Try
            Con = New SqlClient.SqlConnection(ConexionStr)
            Con.Open()
            ' Every statement below shares this transaction through Cmd.Transaction, so the
            ' counter update and all copies are committed together at the end.
            Tran = Con.BeginTransaction
            Cmd.Connection = Con
            Cmd.Transaction = Tran
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' UPDLOCK keeps the series row locked until the transaction ends, so two requests cannot
        ' read and assign the same counter value. The counter is read again here because it may
        ' have moved since Page_Load showed it.
        SQL = "Select NumFacturaSerie From TSeriesFact With (UpdLock) " & _
                "Where NumSerie = @NumSerie"
        Try
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            Dr = Cmd.ExecuteReader
            Dr.Read()
            CNumFactura.Text = Dr("NumFacturaSerie")
            Dr.Close()
        Catch
            Tran.Rollback()
        End Try

        ' Only rows whose ChkFacturar is checked are processed. BtnBuscarFacturas has already
        ' disabled and unchecked the rows that are missing or cancelled.
        For i = 0 To DatosFacturas.Items.Count - 1
            If CType(DatosFacturas.Items(i).FindControl("ChkFacturar"), CheckBox).Checked Then
                ' Cells(0) and Cells(1) give the old number and series. If no active row matches,
                ' Dr.Read returns False, the first field read throws, and the Catch rolls back and
                ' redirects with code 45.
                SQL = "Set DateFormat dmy Select * From TFacturas" & _
                        " Where NumFactura = @NumFacturaAnt" & _
                        " and NumSerie = @NumSerieAnt" & _
                        " and Cancelada = 0"
                Try
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@NumFacturaAnt", DatosFacturas.Items(i).Cells(0).Text)
                    Cmd.Parameters.AddWithValue("@NumSerieAnt", DatosFacturas.Items(i).Cells(1).Text)
                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.CommandText = SQL
                    Dr = Cmd.ExecuteReader
                    Dr.Read()
                    NumEmpresa = CInt(Dr("NumEmpresa"))
                    ' The emission date is turned back into date and time text. "Set DateFormat
                    ' dmy" in each statement makes SQL Server read date text as day, month, year.
                    FechaEmision = FormatDateTime(Dr("Fecha_Emision"), DateFormat.ShortDate) & " " & _
                                    FormatDateTime(Dr("Fecha_Emision"), DateFormat.ShortTime)
                    Concepto = Dr("Concepto")
                    NumUsuario = Dr("NumUsuario")
                    MontoFactura = CDbl(Dr("Monto"))
                    MontoPagado = CDbl(Dr("MontoPagado"))
                    TipoPago = Dr("TipoPago")
                    InfoAdicional = Dr("InfoAdicional")
                    TipoFactura = Dr("TipoFactura")
                    FolioInicial = Dr("FolioInicial")
                    FolioFinal = Dr("FolioFinal")
                    ' A null NumFacturaSustituta cannot be assigned to a String. The cast throws,
                    ' and the value falls back to "".
                    Try
                        NumFacturaSustituta = Dr("NumFacturaSustituta")
                    Catch
                        NumFacturaSustituta = ""
                    End Try
                    ' A null Fecha_Pago makes FormatDateTime throw, so FechaPago becomes "". The
                    ' IsDate test below then picks the insert that leaves Fecha_Pago out.
                    Try
                        FechaPago = FormatDateTime(Dr("Fecha_Pago"), DateFormat.ShortDate) & " " & _
                                        FormatDateTime(Dr("Fecha_Pago"), DateFormat.ShortTime)
                    Catch
                        FechaPago = ""

                    End Try
                    Dr.Close()
                Catch
                    Tran.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=45&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                End Try

                ' With a real payment date the insert includes Fecha_Pago. Otherwise the second
                ' statement omits the column; @FechaPago is still added below but that statement
                ' never uses it.
                If IsDate(FechaPago) Then
                    SQL = "Set DateFormat dmy " & _
                            "Insert Into TFacturas (NumFactura, NumEmpresa, Fecha_Emision, Concepto, " & _
                                "NumUsuario, Monto, MontoPagado, TipoPago, InfoAdicional, TipoFactura, NumSerie, " & _
                                "NumFacturaSustituta, Fecha_Pago, FolioInicial, FolioFinal) " & _
                            "Values(@NumFactura,@NumEmpresa," & _
                                "@FechaEmision,@Concepto," & _
                                "@NumUsuario,@Monto," & _
                                    "@MontoPagado,@TipoPago," & _
                                "@InfoAdicional," & _
                                "@TipoFactura,@NumSerie,@NumFacturaSustituta," & _
                                "@FechaPago, @FolioInicial, @FolioFinal)"
                Else
                    SQL = "Set DateFormat dmy " & _
                            "Insert Into TFacturas (NumFactura, NumEmpresa, Fecha_Emision, Concepto, " & _
                                "NumUsuario, Monto, MontoPagado, TipoPago, InfoAdicional, TipoFactura, NumSerie, " & _
                                "NumFacturaSustituta, FolioInicial, FolioFinal) " & _
                            "Values(@NumFactura,@NumEmpresa," & _
                                "@FechaEmision,@Concepto," & _
                                "@NumUsuario,@Monto," & _
                                    "@MontoPagado,@TipoPago," & _
                                "@InfoAdicional," & _
                                "@TipoFactura,@NumSerie,@NumFacturaSustituta, " & _
                                "@FolioInicial, @FolioFinal)"
                End If
                ' The parameters are not cleared here. @NumFacturaAnt and @NumSerieAnt from the
                ' select stay bound next to the new ones, and the updates below rely on both sets.
                Try
                    ' The new row takes the current counter value and the series in CNumSerie.
                    ' Every other field is copied from the original.
                    Cmd.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
                    Cmd.Parameters.AddWithValue("@NumEmpresa", NumEmpresa)
                    Cmd.Parameters.AddWithValue("@FechaEmision", FechaEmision)
                    Cmd.Parameters.AddWithValue("@Concepto", Concepto)
                    Cmd.Parameters.AddWithValue("@NumUsuario", NumUsuario)
                    Cmd.Parameters.AddWithValue("@Monto", MontoFactura)
                    Cmd.Parameters.AddWithValue("@MontoPagado", MontoPagado)
                    Cmd.Parameters.AddWithValue("@TipoPago", TipoPago)
                    Cmd.Parameters.AddWithValue("@InfoAdicional", InfoAdicional)
                    Cmd.Parameters.AddWithValue("@TipoFactura", TipoFactura)
                    Cmd.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
                    Cmd.Parameters.AddWithValue("@NumFacturaSustituta", NumFacturaSustituta)
                    Cmd.Parameters.AddWithValue("@FechaPago", FechaPago)
                    Cmd.Parameters.AddWithValue("@FolioInicial", FolioInicial)
                    Cmd.Parameters.AddWithValue("@FolioFinal", FolioFinal)
                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.CommandText = SQL
                    Cmd.ExecuteNonQuery()
                Catch
                    Tran.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=918&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                End Try

                ' The original is flagged as cancelled through the old number and series still
                ' bound, so a later search shows it red.
                SQL = "Update TFacturas " & _
                        " set Cancelada = 1 " & _
                        " Where NumFactura = @NumFacturaAnt" & _
                        " and NumSerie = @NumSerieAnt"
                Try
                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.CommandText = SQL
                    Cmd.ExecuteNonQuery()
                Catch
                    Tran.Rollback()
                End Try

                '********
                ' Movimientos Afectados
                '******
                SQL = "Update TMovs" & _
                        " set NumFactura = @NumFactura," & _
                            " NumSerie = @NumSerie" & _
                        " Where NumFactura = @NumFacturaAnt" & _
                        " and NumSerie = @NumSerieAnt"
                Try
                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.CommandText = SQL
                    Cmd.ExecuteNonQuery()
                Catch
                    Tran.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=919&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                End Try
                SQL = "Update TArticulosFactura set NumFactura = @NumFactura," & _
                        " NumSerie = @NumSerie" & _
                        " Where NumFactura = @NumFacturaAnt" & _
                        " and NumSerie = @NumSerieAnt"
                Try
                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.CommandText = SQL
                    Cmd.ExecuteNonQuery()
                Catch
                    Tran.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=920&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                End Try
                Try
                    SQL = "Update TVales set NumFactura = @NumFactura," & _
                            " NumSerie = @NumSerie" & _
                            " Where NumFactura = @NumFacturaAnt" & _
                            " and NumSerie = @NumSerieAnt"
                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.CommandText = SQL
                    Cmd.ExecuteNonQuery()
                Catch
                    Tran.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=118&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                End Try
                ' The new number is saved for printing after the commit. The counter then moves up
                ' by one: "120" + 1 becomes 121.
                ArreglaFacturas.Add(CNumFactura.Text)
                CNumFactura.Text = CNumFactura.Text + 1
            End If
        Next i

        ' The counter is stored as the next number to use. After copies 120 and 121 it becomes
        ' 122; with no checked rows the value read at the start is written back.
        SQL = "Update TSeriesFact set NumFacturaSerie = @NumFactura" & _
                " Where NumSerie = @NumSerie"
        Try
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
            Cmd.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            Cmd.ExecuteNonQuery()
        Catch
            Tran.Rollback()
        End Try

        ' Commit closes the transaction and releases the lock on the series row. The connection is
        ' closed in Finally because printing opens its own through ConexionStr.
        Try
            Tran.Commit()
        Catch
            Tran.Rollback()
        Finally
            Con.Close()
            Con = Nothing
        End Try

        Cadena = ""
        MensajeStr = ""
        Dim AnoMes As String = ""
        ' The folder name is year followed by a two-digit month, so month 3 gives the year
        ' followed by "03". FechaEmision holds the date of the last processed row; with none it
        ' stays "" and AnoMes stays empty.
        If IsDate(FechaEmision) Then AnoMes = String.Format("{0}{1}", CDate(FechaEmision).Year.ToString, CDate(FechaEmision).Month.ToString.PadLeft(2, "0"))
        Dim MensajeProgress As String = ""
        '*******
        ' Impresion de las Facturas
        '******
        For i = 0 To ArreglaFacturas.Count - 1
            ' Each new number is printed with the series, the workstation IVA and FechaEmision.
            ' That date is the one left by the last row copied, so every invoice in this loop gets
            ' the same date.
            Factura = Facturas.ImprimirFactura(ConexionStr, ArreglaFacturas(i).ToString, CNumSerie.Text, CDbl(CIVA.Text), FechaEmision, True, Application("BD_FEC"), False, False)
            Cadena &= Factura

            ' The count of new numbers never exceeds the grid rows, so this holds for every index.
            ' Each result, the last one too, is followed by two line breaks.
            If i < DatosFacturas.Items.Count Then
                Cadena &= vbCrLf & vbCrLf
            End If

            ' A result starting with "00" is treated as electronic. Its text after the first two
            ' characters has "%0d" replaced by spaces. If it starts with MENSAJE, it opens in a
            ' message window. Otherwise it is taken as a file name under the FE-PDF folder for
            ' AnoMes, with window features from Session("VentanaFE").
            If Left(Factura, 2) = "00" Then
                MensajeStr = Right(Factura, Factura.Length - 2).Trim.Replace("%0d", " ")
                If Left(MensajeStr, 7) = "MENSAJE" Then
                    MensajeProgress += "<script>window.open('/privivan/comunes/mensajes.asp?mensaje1=Mensaje Facturacion Electronica&Mensaje2=" & MensajeStr & "','Mensaje','scrollbars=yes,resizable=no,width=350,height=290,left=150,top=150;');</script>"
                Else
                    ' Every PDF script here uses the window name "FacturaElectronica", so in the
                    ' browser each one loads into that same named window.
                    MensajeProgress = MensajeProgress + "<script>window.open('/FE-PDF/" + AnoMes + "/" + MensajeStr.Trim + _
                                        "','FacturaElectronica','" + Session("VentanaFE") + "');</script>"
                End If
            End If
            '*******
            ' Revisamos el mensaje
            '*******
            If Left(Factura, 2) = "01" Or Left(Factura, 7) = "MENSAJE" Then
                MensajeStr = "MENSAJE " & Right(Factura, Factura.Length - 2)
                MensajeProgress &= ""
            End If
        Next i

        '*******
        ' Revisamos el mensaje de Facturas 2 x 1
        '******
        If ChkFacturasKiosco.Checked = True Then
            NombreSerieArchivo = Trim(CDescripcionSerie.Text) & Trim(CDescripcionSerie.Text)
        Else
            NombreSerieArchivo = Trim(CDescripcionSerie.Text)
        End If

        Try
            ' Only a whole output of exactly "0" or "1" goes to the error page. Anything else,
            ' including empty, is written to the file, together with the client address.
            Select Case Cadena
                Case "0"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                Case "1"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=911&ref=en el select case&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                Case Else
                    ArchivoFac = Server.MapPath(Application("FolderFacturas") + "F" + Trim(NombreSerieArchivo) & ".txt")
                    Facturas.GenerarArchivoFactura(ArchivoFac, Trim(NombreSerieArchivo), Cadena, Request.ServerVariables("REMOTE_ADDR"))
            End Select
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=911&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        ' The popup scripts go into lblEjecutar and run when the page reaches the browser.
        ' Page_Load clears the label on the next request.
        lblEjecutar.Text = MensajeProgress
        Mensaje.alert("Facturas Realizadas")
    End Sub

    ''' <summary>
    ''' Reprints each checked invoice under its own number and the current date. It uses no
    ''' transaction and changes no data, then writes the combined output to the same series file.
    ''' </summary>
    Protected Sub FacturarSinNuevoFolio()
        Dim Cadena As String
        Dim Con As SqlClient.SqlConnection = Nothing
        Dim Cmd As New SqlClient.SqlCommand
        Dim i As Integer
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim NombreSerieArchivo As String
        Dim MensajeStr As String
        Dim MensajeProgress As String
        Dim ArchivoFac As String
        Dim SQL As String = ""
        Dim ConexionStr As String = Application("Conexion")
        Dim Factura As String

        Try
            Con = New SqlClient.SqlConnection(ConexionStr)
            Con.Open()
            Cmd.Connection = Con
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Cadena = ""
        MensajeStr = ""
        ' AnoMes uses the current year and month because each invoice here is printed with Now.
        Dim AnoMes As String = String.Format("{0}{1}", Now().Year.ToString, Now().Month.ToString.PadLeft(2, "0"))
        MensajeProgress = ""
        For i = 0 To DatosFacturas.Items.Count - 1
            If CType(DatosFacturas.Items(i).FindControl("ChkFacturar"), CheckBox).Checked Then
                ' Queries the checked row's emission date for the old number and series. The
                ' reader is only read and closed; an error from the query itself sends the user to
                ' the error page with code 45.
                Try
                    SQL = "Set DateFormat dmy Select Fecha_Emision From TFacturas" & _
                            " Where NumFactura = @NumFacturaAnt" & _
                            " and NumSerie = @NumSerieAnt" & _
                            " and Cancelada = 0"
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@NumFacturaAnt", DatosFacturas.Items(i).Cells(0).Text)
                    Cmd.Parameters.AddWithValue("@NumSerieAnt", DatosFacturas.Items(i).Cells(1).Text)
                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.CommandText = SQL
                    Dr = Cmd.ExecuteReader
                    Dr.Read()
                    Dr.Close()
                Catch
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=45&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                End Try
                ' The grid's own number in Cells(0) is printed, with the series from CNumSerie,
                ' the workstation IVA and the current time. The sixth argument is False here,
                ' where FacturarNuevoFolio passes True.
                Factura = Facturas.ImprimirFactura(ConexionStr, DatosFacturas.Items(i).Cells(0).Text, CNumSerie.Text, CDbl(CIVA.Text), Now, False, Application("BD_FEC"), False, False)
                Cadena &= Factura

                If Left(Factura, 2) = "00" Then
                    MensajeStr = Right(Factura, Factura.Length - 2).Trim.Replace("%0d", " ")
                    If Left(MensajeStr, 7) = "MENSAJE" Then
                        MensajeProgress &= "<script>window.open('/privivan/comunes/mensajes.asp?mensaje1=Mensaje Facturacion Electronica&Mensaje2=" & MensajeStr & "','Mensaje','scrollbars=yes,resizable=no,width=350,height=290,left=150,top=150;');</script>"
                    Else
                        ' The loop index is added to the window name, so each PDF opens in its own
                        ' window.
                        MensajeProgress = MensajeProgress + "<script>window.open('/FE-PDF/" + AnoMes + "/" + MensajeStr.Trim + _
                                            "','FacturaElectronica" + i.ToString + "','" + Session("VentanaFE") + "');</script>"
                    End If
                End If
                '*******
                ' Revisamos el mensaje de Factuas Electronicas
                '******
                If Left(Factura, 2) = "01" Or Left(Factura, 7) = "MENSAJE" Then
                    MensajeStr = "MENSAJE " & Right(Factura, Factura.Length - 2)
                    MensajeProgress &= ""
                End If

                ' The index is always below the row count inside this loop, so each printed result
                ' is followed by two line breaks.
                If i < DatosFacturas.Items.Count Then
                    Cadena &= vbCrLf & vbCrLf
                End If

            End If
        Next i

        Con.Close()
        Con = Nothing

        '*******
        ' Revisamos el mensaje de Facturas 2 x 1
        '******
        If ChkFacturasKiosco.Checked = True Then
            NombreSerieArchivo = Trim(CDescripcionSerie.Text) & Trim(CDescripcionSerie.Text)
        Else
            NombreSerieArchivo = Trim(CDescripcionSerie.Text)
        End If

        ' Unlike FacturarNuevoFolio, this path writes the file whatever Cadena holds.
        Try
            ArchivoFac = Server.MapPath(Application("FolderFacturas") + "F" + Trim(NombreSerieArchivo) & ".txt")
            Facturas.GenerarArchivoFactura(ArchivoFac, Trim(NombreSerieArchivo), Cadena, Request.ServerVariables("REMOTE_ADDR"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=911&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        lblEjecutar.Text = MensajeProgress
        Mensaje.alert("Facturas Realizadas")
    End Sub

    ''' <summary>
    ''' Builds the grid's rows for the typed range in the selected series. Every number from
    ''' CFacturaInicial up to the last stored one gets a row, and numbers with no stored invoice
    ''' become placeholders.
    ''' </summary>
    Protected Function DoDataBindFacturas() As System.Collections.ICollection
        Dim C As Integer
        Dim Cmd As New SqlClient.SqlCommand
        Dim Con As SqlClient.SqlConnection = Nothing
        Dim Fila As DataRow
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim Tabla As DataTable
        Dim ConexionStr As String = Application("Conexion")
        Dim NoEncontradas As Integer = 0

        Tabla = New DataTable
        ' All seven columns are strings so placeholder rows can hold "" and text where real rows
        ' hold numbers.
        Tabla.Columns.Add(New DataColumn("NumFactura", GetType(String)))
        Tabla.Columns.Add(New DataColumn("NumSerie", GetType(String)))
        Tabla.Columns.Add(New DataColumn("Factura", GetType(String)))
        Tabla.Columns.Add(New DataColumn("RazonSocial", GetType(String)))
        Tabla.Columns.Add(New DataColumn("Concepto", GetType(String)))
        Tabla.Columns.Add(New DataColumn("Monto", GetType(String)))
        Tabla.Columns.Add(New DataColumn("Cancelada", GetType(String)))
        C = CFacturaInicial.Text
        Try
            Con = New SqlClient.SqlConnection(ConexionStr)
            Con.Open()
            Cmd.Connection = Con
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The Factura column joins the series description with STR of the number. STR
            ' right-aligns in ten characters, so the number follows the description after padding
            ' spaces.
            SQL = "Select NumFactura, NumSerie, Factura=(Select Descripcion From TSeriesFact " & _
                    "Where NumSerie = TFacturas.NumSerie)+Str(NumFactura), " & _
                    "RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TFacturas.NumEmpresa), Concepto, " & _
                    "Monto, Cancelada From TFacturas " & _
                    "Where NumSerie = @NumSerie" & _
                    " and NumFactura Between " & _
                    "@FacturaInicial and @FacturaFinal" & _
                    " Order By NumFactura"
            Cmd.Parameters.AddWithValue("@NumSerie", CSerie.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@FacturaInicial", CFacturaInicial.Text)
            Cmd.Parameters.AddWithValue("@FacturaFinal", CFacturaFinal.Text)

            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            Dr = Cmd.ExecuteReader

            ' C walks the expected numbers while the sorted reader moves through the stored ones.
            ' The inner loop adds placeholders until C reaches the current stored number. Range
            ' 10-14 with stored 10, 12 and 14 gives 10, placeholder 11, 12, placeholder 13, 14.
            ' Numbers after the last stored one get no placeholder.
            While Dr.Read
                Do
                    If C = CInt(Dr("NumFactura")) Then
                        Fila = Tabla.NewRow
                        Fila.Item(0) = Dr("NumFactura")
                        Fila.Item(1) = Dr("NumSerie")
                        Fila.Item(2) = Dr("Factura")
                        Fila.Item(3) = Dr("RazonSocial")
                        Fila.Item(4) = Dr("Concepto")
                        Fila.Item(5) = Dr("Monto")
                        Fila.Item(6) = Dr("Cancelada")
                        Tabla.Rows.Add(Fila)
                    Else
                        ' Placeholder rows leave NumSerie empty. BtnBuscarFacturas uses that to
                        ' spot them and lock their checkbox.
                        Fila = Tabla.NewRow
                        Fila.Item(0) = C
                        Fila.Item(1) = ""
                        Fila.Item(2) = C
                        Fila.Item(3) = "NO CAPTURADA"
                        Fila.Item(4) = "NO CAPTURADA"
                        Fila.Item(5) = ""
                        Fila.Item(6) = ""
                        Tabla.Rows.Add(Fila)
                        NoEncontradas += 1
                    End If
                    C += 1
                Loop While C <= CInt(Dr("NumFactura"))
            End While
            Dr.Close()
        Catch

        Finally
            Con.Close()
            Con = Nothing
        End Try

        ' From here on the print methods use the series chosen in the list, not the one from the
        ' session.
        CNumSerie.Text = CSerie.SelectedItem.Value.ToString

        PanelFacturas.Visible = True

        ' Wrapping the table in a DataView gives the grid a collection it can bind to directly.
        Return New DataView(Tabla)
    End Function

End Class
