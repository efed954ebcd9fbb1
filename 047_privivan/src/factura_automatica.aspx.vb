Imports System.Data.SqlClient
Imports System.Data

''' <summary>
''' Web Forms page for batch billing: it lists companies whose unbilled movements are due up to a
''' cut-off date and time, then bills each checked company in its own transaction and opens the
''' resulting documents in browser windows.
''' </summary>
Public Class factura_automatica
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
    ''' Runs on every request, including postbacks, so the session identifiers, series, permissions,
    ''' series data and workstation number are read again each time. Only the first non-postback
    ''' request fills the payment types and the default dates. The connection opened here serves
    ''' only this method and is closed at its end.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblEjecutar.Text = ""
        Try
            ' Refreshes the session identifiers from the client address. Any failure sends the
            ' user to the error page with code 1100, so the rest of the page never runs without
            ' them.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            ' The session identifier doubles as the workstation key: it is copied to a hidden
            ' field here and later matched against TEstacionesTrabajo.Identificador to find
            ' CNumEs.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Comm As New SqlCommand
        Dim conn As SqlConnection = Nothing
        Dim Data As SqlDataReader = Nothing
        Dim strSql, str_BD As String
        Dim TipoSerie As Integer


        Str_BD = Application("Conexion")

        ' Return address stored in Session("Regresar") before any trip to the series selection
        ' page, so that page can send the user back here.
        Dim backhttp As String = "/privivan/facturacion/factura_automatica/factura_automatica.aspx?algo=2"

#Region " Validamos Serie de Facturación "

        ' With no series chosen, the user is sent to pick one. In VB string comparison an unset
        ' session value also equals "", so a missing key takes this branch too.
        If Session("NumSerie1") = "" Then
            Session("Regresar") = backhttp
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx?Opcion=73")
        End If

        ' The change-series button is shown only when NumSerie2 holds "1".
        If Session("NumSerie2") = "1" Then
            BtnCambiarSerie.Visible = True
        Else
            BtnCambiarSerie.Visible = False
        End If

        ' The connection used below for the series, workstation and payment-type queries. If it
        ' cannot be opened, the request goes to the error page with the database and server names
        ' in the ref parameter.
        Try
            conn = New SqlConnection(Str_BD)
            conn.Open()
            Comm.Connection = conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

#Region " Coloco el Nombre y Numero de Usuario "
        ' Permiso returns 0 (sent to the error page), -1 (not granted), 1 (granted, and then
        ' SobreNombre and NumUsuario are filled) or 2 (user suspended, sent to the message page).
        Dim Permisos As New ClassSelvoto

        ' Option 77 decides whether both company types can be billed. When it is denied, the type
        ' list is cut to a single "Efectivo" item with value "0", which is the cash path in
        ' Facturar and CreateDataSource, and option 73 must then be granted instead. When 77 is
        ' granted, 73 is not checked at all.
        Select Case Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 77)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Dim item As New ListItem
                item.Value = "0"
                item.Text = "Efectivo"
                CTipoEmpresa.Items.Clear()
                CTipoEmpresa.Items.Add(item)
                CTipoEmpresa.Items.Item(0).Selected = True
                Select Case Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 73) '1-0 Facturar
                    Case 0
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                    Case -1
                        Session("mensaje1") = "Usuario no tiene Privilegios"
                        Session("mensaje2") = "Privilegio Denegado: Facturacion Automatica"
                        Session("mensaje3") = "Opcion: Facturacion Contado/Facturacion Credito"
                        Session("mensaje4") = ""
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                    Case 1
                        LUsuario.Text = Permisos.SobreNombre
                        CNumUsuario.Text = Permisos.NumUsuario
                    Case 2
                        Session("mensaje1") = "Usuario Suspendido"
                        Session("mensaje2") = "Pongase en Contacto con"
                        Session("mensaje3") = "el Administrador del Sistema"
                        Session("mensaje4") = ""
                        Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
                End Select
            Case 1
                LUsuario.Text = Permisos.SobreNombre
                CNumUsuario.Text = Permisos.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

#End Region

#Region " Opcion 103 "

        ' Option 103 sets the session flag that decides below whether an electronic series lets
        ' the user edit the issue date. A result of 2 is not handled, so the flag keeps whatever
        ' value it held before.
        Select Case Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 103)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                'No hay permiso
                Session("Opcion103") = "0"
            Case 1
                'Permiso de cambiar la fecha
                Session("Opcion103") = "1"
        End Select

#End Region

        ' Reads the chosen series. NumFacturaSerie is the number the next invoice will take, and
        ' SerieElectronica equal to 1 marks an electronic series. LSerie joins description and
        ' number, so description "A" with number 150 shows "A150".
        strSql = "Select 	NumSerie, Descripcion, NumFacturaSerie, SerieElectronica From TSeriesFact " & _
                "Where NumSerie = " + Session("NumSerie1")
        Try
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = strSql
            Data = Comm.ExecuteReader()
            Data.Read()
            CNumFactura.Text = Data.Item("NumFacturaSerie")
            CNumSerie.Text = Data.Item("NumSerie")
            CDescripcionSerie.Text = Data.Item("Descripcion")
            LSerie.Text = Data.Item("Descripcion") + Data.Item("NumFacturaSerie").ToString
            TipoSerie = CInt(Data.Item("SerieElectronica"))

            ' For an electronic series without option 103, the issue date is hidden and forced to
            ' today, both in the field and in the session value that the first-load branch reads.
            If TipoSerie = 1 Then
                'Si es serie electronica
                controlFacturacionElectronica.Visible = True
                If Session("Opcion103") = 1 Then
                    'Mostramos el campo de Fecha de Emision
                    CFechaEmision.Visible = True
                    LFechaEmision.Visible = True
                Else
                    CFechaEmision.Visible = False
                    LFechaEmision.Visible = False
                    'ocultamos la fecha de emision
                    Session("FechaEmision") = FormatDateTime(Now, DateFormat.ShortDate)
                    CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
                End If
            Else
                controlFacturacionElectronica.Visible = False
            End If
            Data.Close()
        Catch
            Session("Regresar") = backhttp
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
        End Try
#End Region

        Try
            ' The workstation number goes into CNumEs, which is passed to the billing procedures.
            ' If there is no matching row, the error is swallowed and CNumEs keeps its current
            ' text.
            strSql = "Select NumEs From TEstacionesTrabajo " & _
                    "Where Identificador = '" + Session("adaptador") + "'"
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = strSql
            Data = Comm.ExecuteReader()
            Data.Read()
            CNumEs.Text = Data.Item("NumEs")
            Data.Close()
        Catch
            Data.Close()
        End Try
        ' The first-load defaults below are set only on the initial GET, so values the user edits
        ' survive postbacks.
        If Not Page.IsPostBack Then
            ' Client-side feedback only: the button text changes to 'ESPERE.....' and turns red as
            ' soon as it is clicked.
            BtnRealizarFacturas.Attributes.Add("onclick", "javascript:this.value='ESPERE.....';this.style.backgroundColor='red';")
            Session("RealizandoFactura") = "NO"

            ' Tipos de Pago
            Try
                ' Payment types come from TTPago. SelectedIndex 2 selects the third row, so the
                ' table needs at least three rows; with fewer, the assignment throws and the user
                ' is sent to the error page with code 68.
                strSql = "Select * From TTPago "
                Comm.CommandTimeout = Variables.TimeOutCommand
                Comm.CommandText = strSql
                Data = Comm.ExecuteReader()
                CTipoPago.DataTextField = "Descripcion"
                CTipoPago.DataValueField = "TipoPago"
                CTipoPago.DataSource = Data
                CTipoPago.DataBind()
                CTipoPago.SelectedIndex = 2
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=68&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
            Finally
                Data.Close()
            End Try
            ' Fin de Tipos de Pago

            LDiaFacturacionMensual.Text = DateAndTime.Day(Now)
            ' The weekday name follows the system's first day of week. The search button
            ' recomputes both labels from the final date.
            LDiaFacturacionSemanal.Text = WeekdayName(Weekday(Now), False, Microsoft.VisualBasic.FirstDayOfWeek.System)

            ' A session issue date (set above for electronic series without option 103) wins over
            ' today's date.
            If Session("FechaEmision") = "" Then
                CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
            Else
                CFechaEmision.Value = Session("FechaEmision")
            End If

            ' The cut-off defaults to the issue date at "0600". FechaCorte reads this field as
            ' HHmm: the first two characters are the hour and the last two the minutes.
            CFechaFinal.Value = CFechaEmision.Value
            CHoraFinal.Text = "0600"

            ' Validator bounds: the issue date may not fall before
            ' Fechas.FechaFacturacionInicial(-1) or after today.
            REFechaEmision.ValueToCompare = Fechas.FechaFacturacionInicial(-1)
            REFechaEmision2.ValueToCompare = FormatDateTime(Now, DateFormat.ShortDate)

        End If

        ' CIVA is reloaded on every request for the current issue date and is used as a percentage
        ' in Facturar (16 becomes 0.16). A negative value marks a failed lookup.
        CIVA.Text = Facturas.DameIVA(Application("Conexion"), CFechaEmision.Value)
        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If

        ' Both paths that can leave the method early redirect, so this close is reached only on a
        ' normal load.
        conn.Close()
        conn = Nothing

    End Sub

    ''' <summary>
    ''' Recomputes the day labels from the chosen final date, rebuilds the candidate list and shows
    ''' either the list panel or the empty panel. Any earlier results panel is always hidden.
    ''' </summary>
    Private Sub BtnBuscarFacturas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscarFacturas.Click
        LDiaFacturacionMensual.Text = DateAndTime.Day(CFechaFinal.Value)
        LDiaFacturacionSemanal.Text = WeekdayName(Weekday(CFechaFinal.Value), False, Microsoft.VisualBasic.FirstDayOfWeek.System)

        DatosFacturas.DataSource = CreateDataSource()
        DatosFacturas.DataBind()

        If DatosFacturas.Items.Count > 0 Then
            PanelFacturas.Visible = True
            PanelNo.Visible = False
        Else
            PanelNo.Visible = True
            PanelFacturas.Visible = False
        End If
        PanelResultados.Visible = False

    End Sub

    ''' <summary>
    ''' Clearing both series values makes the next Page_Load send the user to series selection, and
    ''' Regresar brings them back here afterwards.
    ''' </summary>
    Private Sub BtnCambiarSerie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCambiarSerie.Click
        Dim backhttp As String = "/privivan/facturacion/factura_automatica/factura_automatica.aspx?algo=2"
        Session("NumSerie1") = ""
        Session("NumSerie2") = ""
        Session("Regresar") = backhttp
        Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
    End Sub

    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Cancelar()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Cancelar()
    End Sub

    ''' <summary>
    ''' Shared by both cancel buttons. It leaves the page without touching the database.
    ''' </summary>
    Public Sub Cancelar()
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub

    ''' <summary>
    ''' Bills each checked grid row through Facturar. It gathers each returned string into Resultado
    ''' for the results file and builds the popup scripts that lblEjecutar renders once the page
    ''' loads.
    ''' </summary>
    Private Sub BtnRealizarFacturas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRealizarFacturas.Click
        Dim iFactura, MesFacturado, Script As String
        Dim TipoPago As Integer
        Dim Resultado, Aux, NumCtaPago As String


        Resultado = ""
        Aux = ""
        ' Folder name for the PDF links: the four-digit year followed by the two-digit month of
        ' the issue date, so month 3 becomes "03".
        MesFacturado = String.Format("{0}{1}", CDate(CFechaEmision.Value).Year.ToString, CDate(CFechaEmision.Value).Month.ToString.PadLeft(2, "0"c))
        Script = ""

        For i As Integer = 0 To DatosFacturas.Items.Count - 1
            If CType(DatosFacturas.Items.Item(i).FindControl("ChkFacturar"), CheckBox).Checked = True Then
                ' The cell positions must match the grid's column order: 0 company number, 1
                ' company name, 5 default payment type, 6 default payment account.
                TipoPago = DatosFacturas.Items.Item(i).Cells(5).Text

                NumCtaPago = DatosFacturas.Items.Item(i).Cells(6).Text.Trim
                ' An empty bound cell renders as "&nbsp;", so it is turned back into empty text.
                ' Facturar stores an account only when it has at least 4 characters.
                If NumCtaPago = "&nbsp;" Then NumCtaPago = ""

                iFactura = Facturar(DatosFacturas.Items.Item(i).Cells(0).Text, _
                                    DatosFacturas.Items.Item(i).Cells(1).Text, _
                                    TipoPago, _
                                    NumCtaPago)
                ' A result starting with "00" carries a payload. The first two characters are cut
                ' off, "%0d" becomes a space and only the text before the first "&" is kept. Text
                ' not starting with "MENSAJE" is taken as a PDF file name; anything else is shown
                ' in a message window.
                If Left(iFactura, 2) = "00" Then
                    Dim separador As Array

                    Aux = Right(iFactura, iFactura.Length - 2).Trim
                    Aux = Aux.Replace("%0d", " ")
                    separador = Aux.Split("&")
                    Aux = separador(0)

                    If Left(Aux, 7) <> "MENSAJE" Then
                        ' The window name includes the row index, so each invoice opens in its own
                        ' window. The window features come from Session("VentanaFE").
                        Script = Script + "<script>window.open('/FE-PDF/" + MesFacturado + "/" + Aux.Trim + "','FacturaElectronica" + i.ToString + "','" + Session("VentanaFE") + "');</script>"
                    Else
                        Script = Script + "<script>window.open('/privivan/comunes/mensajes.asp?mensaje1=Mensaje Facturacion Electronica&Mensaje2=" + Aux + "','Mensaje','scrollbars=yes,resizable=no,width=350,height=290,left=150,top=150;');</script>"
                    End If
                End If

                ' A result starting with "01" or "MENSAJE" only builds Aux; it adds nothing to the
                ' scripts.
                If Left(iFactura, 2) = "01" Or Left(iFactura, 7) = "MENSAJE" Then
                    Aux = "MENSAJE " + Right(iFactura, iFactura.Length - 2)
                    Script = Script + ""
                End If

                ' Each result other than "-1" is logged. Because i never reaches the item count
                ' inside the loop, a line break follows every logged result.
                If iFactura <> "-1" Then
                    Resultado = Resultado + iFactura
                    If i < DatosFacturas.Items.Count Then
                        Resultado = Resultado + vbNewLine
                    End If
                End If

            End If
        Next

        Try
            Dim ArchivoRes As String
            ArchivoRes = ""
            ' The results file is named "F" plus the trimmed series description plus ".txt",
            ' inside the application's FolderFacturas. It receives the joined results and the
            ' client address.
            ArchivoRes = Server.MapPath(Application("FolderFacturas") + "F" + Trim(CDescripcionSerie.Text) & ".txt")
            Facturas.GenerarArchivoFactura(ArchivoRes, Trim(CDescripcionSerie.Text), Resultado, Request.ServerVariables("REMOTE_ADDR"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=911&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Label text is not HTML-encoded, so the script tags run when the page reloads. Page_Load
        ' clears lblEjecutar on the next request, so the windows open only once.
        PanelFacturas.Visible = False
        PanelResultados.Visible = True

        lblEjecutar.Text = Script

    End Sub

    ''' <summary>
    ''' Bills one company in a single transaction on its own connection. For credit it first adds a
    ''' charges line and marks the charge movements. It then builds product lines in #FC, inserts
    ''' them as invoice articles, marks the product movements, runs FacturaContado or
    ''' FacturaCredito, advances the series counter and commits. After the commit it calls
    ''' Facturas.ImprimirFactura and returns that call's result string.
    ''' </summary>
    Protected Function Facturar(ByVal NumEmpresa As Integer, ByVal RazonSocial As String, ByVal TipoPago As Integer, ByVal NumCtaPago As String) As String
        Dim TextoCargos, MaxFecha, Titulo As String, TipoMov As String
        Dim Data As SqlDataReader = Nothing
        Dim Comm As New SqlCommand
        Dim Str_BD As String
        Dim conn As SqlConnection = Nothing
        Dim trans As SqlTransaction = Nothing
        Dim i, s As Integer
        Dim FE As Boolean
        Dim strSql As String
        Dim resul As String
        Dim TotalExtra As Double
        Dim urlPDF As String

        Data = Nothing

        strSql = ""
        Str_BD = Application("Conexion")
        ' CStr(True) gives "True". Both handled company types overwrite it, so the value stays
        ' only if the selected type is neither "0" nor "2".
        Titulo = CStr(True)
        TextoCargos = ""
        TipoMov = ""
        MaxFecha = ""
        s = 0
        resul = ""

#Region " Abrimos la Conexión "
        Try
            conn = New SqlConnection(Str_BD)
            conn.Open()
            ' Every command below shares Comm and this transaction. The temp tables #FC and
            ' #Temporal belong to this connection and disappear when it is closed at the end.
            trans = conn.BeginTransaction
            Comm.Connection = conn
            Comm.Transaction = trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
#End Region

        ' The tax percentage is read again here so the Cargos line uses the rate for the current
        ' issue date.
        CIVA.Text = Facturas.DameIVA(Application("Conexion"), CFechaEmision.Value)
        If CInt(CIVA.Text) < 0 Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
        End If
        TotalExtra = 0

        ' The selected company type decides which movement type is billed: "0" bills TipoMov 2
        ' (cash) and "2" bills TipoMov 3 (credit). The title shows the cut-off, so "0600" appears
        ' as "06:00".
        Select Case CTipoEmpresa.SelectedItem.Value
            Case "0"
                TipoMov = "2"
                Titulo = "Factura de Contado hasta: " & CFechaFinal.Value & " " & Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2) & " "

            Case "2"
                TipoMov = "3"
                Titulo = "Factura de Credito hasta: " & CFechaFinal.Value & " " & Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2) & " "

                Try
                    ' Set DateFormat dmy makes SQL Server read the "dd/MM/yyyy HH:mm" string from
                    ' FechaCorte day first. MaxFecha is the latest unbilled movement before the
                    ' cut-off and is passed on to FacturaCredito. With no such movement, Max
                    ' returns NULL, the assignment to a String throws, and the transaction is
                    ' rolled back.
                    strSql = "Set DateFormat dmy " & _
                            "Select Max(Fecha) as FechaFinal From TMovs " & _
                            "WHERE 	TMovs.TipoMov in (0,1,3) AND " & _
                                    "NumEmpresa = " & NumEmpresa.ToString & " AND " & _
                                    "NumFactura = 0 AND " & _
                                    "FechaFact < '" & FechaCorte() & "' "

                    Comm.CommandTimeout = Variables.TimeOutCommand
                    Comm.CommandText = strSql
                    Data = Comm.ExecuteReader()

                    Data.Read()
                    MaxFecha = Data.Item("FechaFinal")
                    Data.Close()
                Catch
                    trans.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
                End Try

                ' Indica los Cargos
                Try
                    ' The charges are the positive unbilled TipoMov 1 amounts minus the positive
                    ' unbilled TipoMov 0 amounts before the cut-off, each defaulting to 0. For
                    ' example, 500 and 200 give 300. The result is stored in #Temporal.
                    strSql = "Set DateFormat dmy " & _
                            "Select Importe=(isnull((  Select Sum(Monto) From TMovs " & _
                            "WHERE TipoMov = 1 AND NumEmpresa = " & NumEmpresa.ToString & " AND " & _
                                    "NumFactura = 0 And Monto > 0 And NumEs > 0 AND " & _
                                    "FechaFact < '" & FechaCorte() & "'),0) " & _
                            "-isnull((Select Sum(Monto) From TMovs " & _
                            "WHERE TipoMov = 0 AND " & _
                                    "NumEmpresa = " & NumEmpresa.ToString & " AND " & _
                                    "NumFactura = 0 AND Monto > 0 And NumEs > 0 AND " & _
                                    "FechaFact < '" & FechaCorte() & "'),0)) into #Temporal"
                    Comm.CommandTimeout = Variables.TimeOutCommand
                    Comm.CommandText = strSql
                    Comm.ExecuteNonQuery()
                Catch
                    trans.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                End Try

                'Para Incluir el Renglon de Cargos
                Try
                    ' When the charges net to zero, no row comes back, Read is False and Item
                    ' throws. The empty Catch swallows this, so no Cargos line is inserted,
                    ' TotalExtra stays 0 and TextoCargos stays empty.
                    strSql = "Select * From #Temporal Where Importe <> 0"
                    Comm.CommandTimeout = Variables.TimeOutCommand
                    Comm.CommandText = strSql
                    Data = Comm.ExecuteReader()
                    Data.Read()
                    Dim aux As Double
                    aux = Data.Item("Importe")
                    Data.Close()
                    TotalExtra = aux


                    ' The tax stored for the Cargos line is the tax already contained in the gross
                    ' amount: with CIVA 16 and 116 in charges, 116 / 1.16 * 0.16 = 16.
                    strSql = "Insert Into TArticulosFactura " + _
                            "(NumFactura, NumSerie, Descripcion, Monto, TotalIVA) Values " + _
                            "(" + CNumFactura.Text + ", " + CNumSerie.Text + "," + _
                             "'Cargos'," + aux.ToString + ", " + (aux / (1 + CDbl(CIVA.Text) / 100) * (CIVA.Text / 100)).ToString() + ")"
                    TextoCargos = "Cargos " & FormatCurrency(aux) & " "

                    Comm.CommandTimeout = Variables.TimeOutCommand
                    Comm.CommandText = strSql
                    Comm.ExecuteNonQuery()

                    s = 1
                Catch
                Finally
                    Data.Close()
                End Try

                'Update 
                Try
                    ' Stamps the TipoMov 0 and 1 movements with this invoice and series so that
                    ' later searches, which require NumFactura = 0, skip them. Unlike the sum
                    ' above, this update has no Monto > 0 condition.
                    strSql = "Set DateFormat dmy " & _
                            "Update TMovs Set NumFactura = " + CNumFactura.Text + ", NumSerie = " + CNumSerie.Text + " " & _
                            "WHERE TipoMov in (0,1) AND " & _
                                    "NumEmpresa = " & NumEmpresa.ToString & " AND " & _
                                    "NumFactura = 0 And NumEs > 0 AND " & _
                                    "FechaFact < '" & FechaCorte() & "'"
                    Comm.CommandTimeout = Variables.TimeOutCommand
                    Comm.CommandText = strSql
                    Comm.ExecuteNonQuery()
                Catch
                    trans.Rollback()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=404&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
                End Try

        End Select
        ' Todo lo Demas
        '*************************** Afecta los movimientos y asigna el numero de factura a los movimientos
        Try

            ' Totals per product, rounded price and IEPS: summed volume and amount, IEPS total as
            ' volume times IEPS, and tax from dbo.MontoIVA for the issue date. Only unbilled
            ' movements of the chosen type before the cut-off are included.
            strSql = "Set DateFormat dmy " & _
                    "SELECT " & _
                    "	 Volumen = SUM(TMovs.Volumen), Descripcion = TProductos.Descripcion, Precio = Round(TMovs.Precio,2), TMovs.IEPS, Importe = SUM(TMovs.Monto), " & _
                    "TotalIEPS = SUM(TMovs.Volumen) * TMovs.IEPS, TotalIVA  = dbo.MontoIVA(Sum(TMovs.Monto), SUM(TMovs.Volumen), TMovs.IEPS, '" & FechaEmisionSql() & "') " & _
                    " into #FC " & _
                    "FROM TMovs INNER JOIN TProductos ON TMovs.Producto = TProductos.Producto " & _
                    "WHERE 	TMovs.TipoMov = " & TipoMov & " AND " & _
                            "TMovs.NumEmpresa = " & NumEmpresa.ToString & " AND " & _
                            "TMovs.NumFactura = 0 AND " & _
                            "TProductos.Producto > 0 AND " & _
                            "TMovs.NumEs > 0 AND " & _
                            "TMovs.FechaFact < '" & FechaCorte() & "' " & _
                    "GROUP BY TProductos.Producto, TMovs.Precio, TMovs.IEPS, TProductos.Descripcion Order By TProductos.Descripcion "
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = strSql
            Comm.ExecuteNonQuery()
        Catch
            trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=34&ref=" + NumEmpresa.ToString + _
                                "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        '*************************** Asigna los valores del grid con los movimientos para hacer el
        Try
            ' Regroups #FC by description, price and IEPS, so products that share a description
            ' merge into one line. The result is bound to DataGridAux only so the loop below can
            ' read the values from its cells.
            strSql = "SELECT " & _
                    "	Descripcion, Precio, Volumen = SUM(Volumen), IEPS, Importe = SUM(Importe), TotalIEPS = SUM(TotalIEPS), TotalIVA  = SUM(TotalIVA) " & _
                    "FROM #FC " & _
                    "Group By Descripcion, Precio, IEPS Order By Descripcion"
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = strSql
            Data = Comm.ExecuteReader()
            DataGridAux.DataSource = Data
            DataGridAux.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=2&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        Finally
            Data.Close()
        End Try

        ' insertamos en la tabla que contine loss articulos faltantes a la factura
        '**************************************************************************
        For I = 0 To DataGridAux.Items.Count - 1
            Try
                ' The cells are read as 0 volume, 1 description, 2 price, 3 amount, 4 IEPS, 5 IEPS
                ' total and 6 tax total. The grid's columns must follow that order, which differs
                ' from the select list. Only the description is sent as a parameter; the rest is
                ' pasted in as cell text.
                strSql = "Insert Into TArticulosFactura " + _
                        "(NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) Values " + _
                       "(" + CNumFactura.Text + ", " + CNumSerie.Text + "," + DataGridAux.Items(I).Cells(0).Text + ",@Descripcion," + DataGridAux.Items(I).Cells(2).Text + "," + DataGridAux.Items(I).Cells(3).Text + ", " + DataGridAux.Items(I).Cells(4).Text + ", " + DataGridAux.Items(I).Cells(5).Text + ", " + DataGridAux.Items(I).Cells(6).Text + ")"


                ' Each product adds "<volume> Litros de <description> (<price>)" to the title.
                ' TotalExtra adds each line's amount to the charges, so it ends up as the invoice
                ' total passed to the procedure.
                Titulo += FormatNumber(DataGridAux.Items(I).Cells(0).Text) & " Litros de " & Trim(DataGridAux.Items(I).Cells(1).Text) & " (" & FormatCurrency(DataGridAux.Items(I).Cells(2).Text) & ") "
                TotalExtra = TotalExtra + DataGridAux.Items(I).Cells(3).Text

                Comm.CommandTimeout = Variables.TimeOutCommand
                Comm.CommandText = strSql
                ' Comm is reused for every statement, so the parameter from the previous row is
                ' cleared before @Descripcion is added again.
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@Descripcion", DataGridAux.Items(I).Cells(1).Text)
                Comm.ExecuteNonQuery()

            Catch
                trans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
            End Try
        Next


        ' The charges text comes last in the title. The procedures receive only its first 255
        ' characters.
        Titulo = Titulo + " " + TextoCargos
        '**************************************************************************

        Try
            ' Marks the product movements just invoiced, using the same filters as #FC, so they
            ' cannot be billed twice.
            strSql = "Set DateFormat dmy " & _
                    "Update TMovs Set NumFactura = " & CNumFactura.Text & ", NumSerie = " & CNumSerie.Text & _
                    "WHERE 	TMovs.TipoMov = " + TipoMov + " AND Producto > 0 AND " & _
                            "NumEmpresa = " & NumEmpresa.ToString & " AND " & _
                            "NumFactura = 0 AND NumEs > 0 AND " & _
                            "FechaFact < '" & FechaCorte() & "' "
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = strSql
            Comm.ExecuteNonQuery()
        Catch
            trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=404&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        ' Se hacen llamadas a los procedimientos que hacen de la factura con cargos a las empresas

        Dim EnviarCorreo As Boolean
        Dim tipoImpresoraDestinoFacturas As Integer

        FE = False

        EnviarCorreo = False

        ' A DameValor result of 2 makes ImprimirFactura send the invoice by mail.
        tipoImpresoraDestinoFacturas = controlFacturacionElectronica.DameValor()

        If tipoImpresoraDestinoFacturas = 2 Then
            EnviarCorreo = True
        Else
            EnviarCorreo = False
        End If

        Try
            ' Runs the procedure that matches the company type, inside the same transaction. The
            ' title is cut to 255 characters and its quotes are doubled. Credit also passes 0 and
            ' the formatted MaxFecha, and only credit sets FE to True for ImprimirFactura.
            Select Case CTipoEmpresa.SelectedItem.Value
                Case "0"
                    strSql = "Set DateFormat dmy " & _
                            "Exec FacturaContado " & CNumEs.Text & "," & NumEmpresa.ToString & "," & CNumUsuario.Text & "," & _
                            "'" & FechaEmisionSql() & "'," & CNumSerie.Text & "," & _
                                    CNumFactura.Text & "," & TotalExtra.ToString & "," & _
                                    "'" & Left(Titulo, 255).Replace("'", "''") & "'," & TipoPago.ToString.Trim & ",'Automatica'"

                Case "2"
                    strSql = "Set DateFormat dmy " & _
                            "Exec FacturaCredito " & CNumEs.Text & "," & NumEmpresa.ToString & "," & CNumUsuario.Text & "," & _
                            "'" & FechaEmisionSql() & "'," & CNumSerie.Text & "," & _
                                    CNumFactura.Text & "," & TotalExtra.ToString & "," & _
                                    "0," & "'" & Left(Titulo, 255).Replace("'", "''") & "'," & TipoPago.ToString.Trim & ",'Automatica', '" & Fechas.FechaHora(MaxFecha) & "'"
                    FE = True

            End Select


            ' The account update joins the same batch and runs right after the procedure, keyed by
            ' the current invoice number and series.
            If NumCtaPago.Trim.Length >= 4 Then
                strSql = strSql & " Update TFacturas Set NumCtaPago = '" & NumCtaPago.Trim.Replace("'", "''") & "'" & _
                    " Where NumFactura = " & CNumFactura.Text & " and NumSerie = " & CNumSerie.Text
            End If


            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = strSql
            Comm.ExecuteNonQuery()

        Catch
            trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=122&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql & "aqui el error"))
        End Try

        '********************************* se afecta el numero de factura que se va a asignar para la siguiente factura
        strSql = "Update TSeriesFact Set NumFacturaSerie = " & (CDbl(CNumFactura.Text) + 1).ToString() & _
                 "Where NumSerie = " + CNumSerie.Text

        resul &= strSql & "<br />"

        Try
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = strSql
            Comm.ExecuteNonQuery()
        Catch
            trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        End Try
        '********************************* ********************************************************************


        Try
            ' The commit makes all the inserts and updates permanent at once. The Finally block
            ' closes the connection, which drops #FC and #Temporal.
            trans.Commit()
        Catch
            trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=502&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        Finally
            conn.Close()
            conn = Nothing
        End Try

        '**************************************************************************************


        urlPDF = Facturas.ImprimirFactura(Str_BD, CInt(CNumFactura.Text), CInt(CNumSerie.Text), CDbl(CIVA.Text), CType(CFechaEmision.Value, Date), True, Application("BD_FEC"), EnviarCorreo, FE)


        ' Advances the displayed number, so the next checked company gets the next invoice number,
        ' matching the value just stored in TSeriesFact.
        CNumFactura.Text = CDbl(CNumFactura.Text) + 1

        ' Proceso que se debe ejecutar Si es ultimo Procedimiento
        Try
            Select Case urlPDF
                Case "0"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                Case "1"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=911&ref=en el select case" & "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))

            End Select
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=911" & "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        Return urlPDF
    End Function

    ''' <summary>
    ''' Builds the list of up to 20 companies with unbilled amounts due at the cut-off. For each one
    ''' it composes an HTML preview of the invoice text. Each preview runs inside a transaction that
    ''' is always rolled back, so no data changes.
    ''' </summary>
    Public Function CreateDataSource() As ICollection
        Dim Comm As New SqlCommand
        Dim Str_BD As String
        Dim conn As SqlConnection = Nothing
        Dim Periodos, i As Integer
        Dim strFiltro0, strFiltro1 As String
        Dim tabla As DataTable
        Dim drow As DataRow
        Dim TipoMov As String
        Dim Titulo As String
        Dim Data As SqlDataReader = Nothing
        Dim trans As SqlTransaction = Nothing
        Dim strSql As String

        strSql = ""
        Str_BD = Application("Conexion")
        tabla = New DataTable
        TipoMov = ""
        Titulo = CStr(True)
        strFiltro0 = ""
        strFiltro1 = ""

        tabla.Columns.Add(New DataColumn("NumEmpresa", GetType(Integer)))
        tabla.Columns.Add(New DataColumn("RazonSocial", GetType(String)))
        tabla.Columns.Add(New DataColumn("Concepto", GetType(String)))
        tabla.Columns.Add(New DataColumn("Monto", GetType(String)))
        tabla.Columns.Add(New DataColumn("TipoPagoDefault", GetType(Integer)))
        tabla.Columns.Add(New DataColumn("NumCtaPagoDefault", GetType(String)))

#Region " Abrimos la Conexión "
        Try
            conn = New SqlConnection(Str_BD)
            conn.Open()
            Comm.Connection = conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
#End Region

        Dim Corte As String = ""
        Try
            ' Cut-off string in "dd/MM/yyyy HH:mm" form; a malformed final date or hour sends the
            ' user to the error page with code -921.
            Corte = FechaCorte()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-921&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' On the last day of a month that has fewer than 31 days, days up to three places later
        ' are checked as well, so companies billed on days the month lacks are still listed. For
        ' example, the 28th of a 28-day month checks days 28 to 31.
        If DateAndTime.Month(DateAdd("d", 1, CFechaFinal.Value)) <> _
DateAndTime.Month(CFechaFinal.Value) And DateAndTime.Day(CFechaFinal.Value) <> 31 Then
            Periodos = 3
        Else
            Periodos = 0
        End If


        ' Positions past the end of a DiasdeCorte string yield an empty substring, so extra days
        ' beyond its length match nothing.
        For i = 0 To Periodos

            If strFiltro0 <> "" Then strFiltro0 = strFiltro0 + " or "
            ' DiasdeCorte is treated as a flag string: character d equal to '1' means the company
            ' bills on day d of the month.
            strFiltro0 = strFiltro0 + "(SubString (DiasdeCorte, " & (DateAndTime.Day(CFechaFinal.Value) + i).ToString & ", 1)= '1')"
        Next

        ' DiasdeCorteSem works the same way for weekdays, with Sunday in position 1 and Saturday
        ' in position 7.
        strFiltro1 = "(SubString (DiasdeCorteSem, " & Weekday(CFechaFinal.Value, Microsoft.VisualBasic.FirstDayOfWeek.Sunday).ToString & ", 1)= '1')"
        ' Cash companies (TipoEmpresa 0) are listed by their unbilled TipoMov 2 total. Credit
        ' companies (TipoEmpresa 2) are listed by positive TipoMov 1 and 3 minus positive TipoMov
        ' 0. Only totals above zero whose weekly or any daily flag matches are kept, with the
        ' first 20 by name.
        Select Case CTipoEmpresa.SelectedItem.Value
            Case 0
                TipoMov = "2"
                strSql = "Set DateFormat dmy " & _
                        "Select Top 20 * From (Select RazonSocial, DiasdeCorte, DiasdeCorteSem, NumEmpresa, TipoPagoDefault, NumCtaPagoDefault,  " & _
                                "Movimientos=(Select Sum(Monto) as Monto From TMovs " & _
                                        "Where TipoMov = 2 and " & _
                                            "NumEmpresa = TEmpresas.NumEmpresa and " & _
                                            "NumFactura = 0 and " & _
                                            "NumEs > 0 and " & _
                                            "FechaFact <'" & Corte & "') " & _
                                "FROM TEmpresas " & _
                                "Where NumEmpresa > 0 and TipoEmpresa = 0) as t1 " & _
                        "Where 	t1.Movimientos > 0 and " & _
                                "(" + strFiltro1 + " or " + strFiltro0 + ")  " & _
                        "Order By RazonSocial"
            Case 2
                TipoMov = "3"
                strSql = "Set DateFormat dmy " & _
                        "Select Top 20 * From (Select RazonSocial, DiasdeCorte, DiasdeCorteSem, NumEmpresa, TipoPagoDefault, NumCtaPagoDefault,  " & _
                                "Movimientos=(isnull((Select Sum(Monto) as Monto From TMovs " & _
                                        "Where 	TipoMov in (1,3) and " & _
                                            "NumEmpresa = TEmpresas.NumEmpresa and " & _
                                            "NumFactura = 0 and " & _
                                            "Monto > 0 and " & _
                                            "NumEs > 0 and " & _
                                            "FechaFact <'" & Corte & "'),0) " & _
                                        "- isnull((Select Sum(Monto) as Monto From TMovs " & _
                                        "Where 	TipoMov = 0 and " & _
                                            "NumEmpresa = TEmpresas.NumEmpresa and " & _
                                            "NumFactura = 0 and " & _
                                            "Monto > 0 and " & _
                                            "NumEs > 0 and " & _
                                            "FechaFact <'" & Corte & "'),0))" & _
                                "FROM TEmpresas " & _
                                "Where TEmpresas.NumEmpresa > 0 and " & _
                                        "TEmpresas.TipoEmpresa = 2) as t1 " & _
                        "Where 	t1.Movimientos > 0 and " & _
                                "(" + strFiltro1 + " or " + strFiltro0 + ") " & _
                        "Order By RazonSocial"

        End Select

#Region " Insertamos "
        Try
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = strSql
            Data = Comm.ExecuteReader()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-921&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        End Try
        ' The concept column starts empty and is filled per row below. Monto holds the amount that
        ' qualified the company.
        While Data.Read()
            drow = tabla.NewRow()
            drow(0) = Data.Item("NumEmpresa")
            drow(1) = Data.Item("RazonSocial")
            drow(2) = ""
            drow(3) = Data.Item("Movimientos")
            drow(4) = Data.Item("TipoPagoDefault")
            drow(5) = Data.Item("NumCtaPagoDefault").ToString.Trim
            tabla.Rows.Add(drow)
        End While
        Data.Close()
#End Region

        ' A fresh transaction per company. Rolling it back at the end of the iteration drops #FC
        ' and #Temporal, so the next company's SELECT ... INTO can create them again on the same
        ' connection.
        For i = 0 To tabla.Rows.Count - 1

            '*******************************************************************************************************************************
            'Añadimos la transacción
            '-------------------------------------------------------------------------------------------------------------------------------

            trans = conn.BeginTransaction
            Comm.Connection = conn
            Comm.Transaction = trans

            '*******************************************************************************************************************************
            '   Facturamos los Cargos o si son Compras
            '*******************************************************************************************************************************

            If CTipoEmpresa.SelectedItem.Value = "0" Then
                ' The preview uses "<br />" separators because it is shown as HTML in the grid,
                ' unlike the title built in Facturar.
                Titulo = "Factura de Contado hasta: " & CFechaFinal.Value & " " & Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2) & "<br />"
            Else
                Titulo = "Factura de Credito hasta: " & CFechaFinal.Value & " " & Left(CHoraFinal.Text, 2) & ":" & Right(CHoraFinal.Text, 2) & "<br />"
            End If

            '*******************************************************************************************************************************
            '   Obtenemos los Volumenes de los Productos
            '*******************************************************************************************************************************

            Try
                ' A lighter version of the #FC query in Facturar: volume and price only, with no
                ' IEPS or tax, and only positive amounts.
                strSql = "Set DateFormat dmy " & _
                        "SELECT " & _
                        "	 Volumen = SUM(TMovs.Volumen), Descripcion = TProductos.Descripcion, Precio = Round(TMovs.Precio,2)" & _
                        " into #FC " & _
                        "FROM TMovs INNER JOIN TProductos ON TMovs.Producto = TProductos.Producto " & _
                        "WHERE 	TMovs.TipoMov = " & TipoMov & " AND " & _
                                "TMovs.NumEmpresa = " & tabla.Rows(i).Item(0).ToString & " AND " & _
                                "TMovs.NumFactura = 0 AND " & _
                                "TMovs.Monto > 0 AND " & _
                                "TProductos.Producto > 0 AND " & _
                                "TMovs.NumEs > 0 AND " & _
                                "TMovs.FechaFact <'" & Corte & "' " & _
                        "GROUP BY TProductos.Producto, TMovs.Precio, TProductos.Descripcion Order By TProductos.Descripcion "
                Comm.CommandTimeout = Variables.TimeOutCommand
                Comm.CommandText = strSql
                Comm.ExecuteNonQuery()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
            End Try

            Try
                strSql = "SELECT " & _
                        "	Descripcion, Precio, Volumen = SUM(Volumen) " & _
                        "FROM #FC " & _
                        "Group By Descripcion, Precio"

                Comm.CommandTimeout = Variables.TimeOutCommand
                Comm.CommandText = strSql
                Data = Comm.ExecuteReader()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=2&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
            End Try
            While Data.Read()
                Titulo = Titulo + FormatNumber(Data.Item("Volumen")) + " Litros de " + Data.Item("Descripcion") + " ($" + FormatNumber(Data.Item("Precio")) + ")<br />"
            End While
            Data.Close()

            If CTipoEmpresa.SelectedItem.Value = "2" Then
                Try
                    ' Same charges calculation as in Facturar: positive TipoMov 1 minus positive
                    ' TipoMov 0. A zero result returns no row, Item throws and the empty Catch
                    ' leaves the title without a charges line.
                    strSql = "Set DateFormat dmy " & _
                            "Select Importe=(isnull((  Select Sum(Monto) From TMovs " & _
                            "WHERE TipoMov = 1 AND NumEmpresa = " & tabla.Rows(i).Item(0).ToString & " AND " & _
                                    "NumFactura = 0 And Monto > 0 AND NumEs > 0 AND " & _
                                    "FechaFact < '" & Corte & "'),0) " & _
                            "-isnull((   Select Sum(Monto) From TMovs " & _
                            "WHERE TipoMov = 0 AND " & _
                                    "NumEmpresa = " & tabla.Rows(i).Item(0).ToString & " AND " & _
                                    "NumFactura = 0 AND Monto > 0 AND NumEs > 0 AND " & _
                                    "FechaFact < '" & Corte & "'),0)) into #Temporal"
                    Comm.CommandTimeout = Variables.TimeOutCommand
                    Comm.CommandText = strSql
                    Comm.ExecuteNonQuery()
                Catch
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=2&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSql))
                End Try

                Try
                    strSql = "Select * From #Temporal Where Importe <> 0"
                    Comm.CommandTimeout = Variables.TimeOutCommand
                    Comm.CommandText = strSql
                    Data = Comm.ExecuteReader()
                    Data.Read()
                    Titulo = Titulo & " Cargos " & FormatCurrency(Data.Item("Importe").ToString)
                Catch
                Finally
                    Data.Close()
                End Try


            End If
            ' Stores the preview in the Concepto column of the matching row.
            tabla.Rows(i).Item(2) = Titulo

            Try
                trans.Rollback()
            Catch
            End Try

        Next
        conn.Close()
        conn = Nothing

        ' Returned as a DataView, which the grid binds as a collection.
        CreateDataSource = New DataView(tabla)

    End Function

    ''' <summary>
    ''' Joins the final date and the HHmm hour into a day-first string for the "Set DateFormat dmy"
    ''' queries. Movements are included only when FechaFact falls strictly before it. For example,
    ''' "0630" gives hour 6 and minute 30, so the string ends in "06:30".
    ''' </summary>
    Private Function FechaCorte() As String
        Dim fecha As Date = CDate(CFechaFinal.Value)
        Dim hora As Integer = CInt(Left(CHoraFinal.Text, 2))
        Dim minuto As Integer = CInt(Right(CHoraFinal.Text, 2))
        Return fecha.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " " & _
               hora.ToString("00", System.Globalization.CultureInfo.InvariantCulture) & ":" & _
               minuto.ToString("00", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Issue date in day-first form, with no time, for dbo.MontoIVA and the billing procedures.
    ''' </summary>
    Private Function FechaEmisionSql() As String
        Return CDate(CFechaEmision.Value).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Changing the company type hides both result panels, so rows listed for the other type cannot
    ''' be billed before a new search.
    ''' </summary>
    Private Sub CTipoEmpresa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CTipoEmpresa.SelectedIndexChanged
        PanelFacturas.Visible = False
        PanelNo.Visible = False
    End Sub
End Class
