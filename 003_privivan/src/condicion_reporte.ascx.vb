Partial Class condicion_reporte
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Copied into the hidden CNumColumnaReporte by Cargar and CargarSQL, so that Actualizar can
    ''' read it on a later postback as the key of the row to update.
    ''' </summary>
    Public NumColumnaReporte As Integer
    Public Columna As String
    ''' <summary>
    ''' Chooses which input panel is shown. Cargar matches the exact trimmed values "DateTime",
    ''' "Float" and "Char". CargarSQL upper-cases it first and also accepts DATE, the integer types
    ''' and VARCHAR.
    ''' </summary>
    Public TipoDato As String
    ''' <summary>
    ''' The operator of the condition. It is stored in CTipoCondicion so that Actualizar can tell IN
    ''' and NOT IN lists apart from single values.
    ''' </summary>
    Public TipoCondicion As String

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '
        'El Diseñador de Web Forms requiere esta llamada.
        '
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load, Me.Load

    End Sub
    ''' <summary>
    ''' Hides all four panels, then shows at most one. Fecha1 and Fecha2 fill the date defaults, and
    ''' a non-empty stored ValorCondicion overrides them. An unmatched TipoDato, or DateTime with an
    ''' unlisted operator, leaves every panel hidden, so DameValorParametro then returns "0".
    ''' </summary>
    Public Sub Cargar(ByVal Fecha1 As Date, ByVal Fecha2 As Date, ByVal ValorCondicion As String)
        ' Label1 accumulates trace text across calls because it appends rather than assigns.
        Label1.Text += "CARGANDO... TipoCondicion=" & TipoCondicion & "<br />"
        PanelFechasBetween.Visible = False
        PanelFechaMenorMayor.Visible = False
        PanelFloat.Visible = False
        PanelChar.Visible = False

        CNumColumnaReporte.Text = NumColumnaReporte
        CTipoCondicion.Text = TipoCondicion
        Select Case Trim(TipoDato)
            Case "DateTime"
                Select Case Trim(TipoCondicion)
                    Case "Between"
                        PanelFechasBetween.Visible = True
                        LDateTime1.Text = Columna
                        LDateTime2.Text = Columna
                        CFechaInicial.Value = FormatDateTime(Fecha1, DateFormat.ShortDate)
                        CHoraInicial.Text = Hora4(FormatDateTime(Fecha1, DateFormat.ShortTime))
                        CFechaFinal.Value = FormatDateTime(Fecha2, DateFormat.ShortDate)
                        CHoraFinal.Text = Hora4(FormatDateTime(Fecha2, DateFormat.ShortTime))
                        If ValorCondicion <> "" Then
                            ' Reverses the format Actualizar stores. For example, "A' and 'B"
                            ' splits into valores(0)="A" and valores(1)="B". A value without the
                            ' separator yields one element, so reading valores(1) raises an
                            ' exception.
                            Dim valores() As String = Split(ValorCondicion, "' and '")
                            Dim FI As Date = valores(0)
                            Dim FF As Date = valores(1)
                            CFechaInicial.Value = FormatDateTime(FI, DateFormat.ShortDate)
                            CHoraInicial.Text = FormatDateTime(FI, DateFormat.ShortTime)
                            CFechaFinal.Value = FormatDateTime(FF, DateFormat.ShortDate)
                            CHoraFinal.Text = FormatDateTime(FF, DateFormat.ShortTime)
                        End If

                    ' Both spellings of each compound operator, such as "<=" and "=<", select the
                    ' single-date panel.
                    Case "<", ">", "<=", "=<", ">=", "=>"
                        PanelFechaMenorMayor.Visible = True
                        LDateTime.Text = Columna & " " & TipoCondicion
                        CFecha.Value = FormatDateTime(Fecha1, DateFormat.ShortDate)
                        CHora.Text = Hora4(FormatDateTime(Fecha1, DateFormat.ShortTime))
                        If ValorCondicion <> "" Then
                            ' The string is converted implicitly to Date, so text that does not
                            ' parse as a date raises an exception here.
                            CFecha.Value = FormatDateTime(ValorCondicion, DateFormat.ShortDate)
                            CHora.Text = FormatDateTime(ValorCondicion, DateFormat.ShortTime)
                        End If

                End Select

            Case "Float"
                PanelFloat.Visible = True
                LFloat.Text = Columna
                If ValorCondicion <> "" Then
                    CFloat.Text = ValorCondicion
                End If

            Case "Char"

                PanelChar.Visible = True
                LChar.Text = Columna
                If ValorCondicion <> "" Then
                    ' Strips every single quote, so a stored IN list "'a', 'b'" shows as "a, b",
                    ' which Actualizar can split again.
                    CCharr.Text = Replace(Replace(ValorCondicion, "'", "", 1, -1, CompareMethod.Binary), "'", "", 1, -1, CompareMethod.Binary)
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Treats Columna as a parameter name and always uses the single-date panel for dates. The date
    ''' assignments below run in sequence, so each later match overrides the earlier ones: the
    ''' "FECHA" match, then MIN/MAX, then FECHA with INICIAL/FINAL, then the stored value.
    ''' </summary>
    Public Sub CargarSQL(ByVal Fecha1 As Date, ByVal Fecha2 As Date, ByVal ValorCondicion As String)
        Label1.Text += "CARGANDO... TipoCondicion=" & TipoCondicion & "<br />"
        LNombreParametroSQL.Text = Columna
        PanelFechasBetween.Visible = False
        PanelFechaMenorMayor.Visible = False
        PanelFloat.Visible = False
        PanelChar.Visible = False

        CNumColumnaReporte.Text = NumColumnaReporte
        CTipoCondicion.Text = TipoCondicion
        ' Calls ToUpper on TipoDato, so it must be set before this method runs.
        Select Case Trim(TipoDato.ToUpper)
            Case "DATETIME", "DATE"
                PanelFechaMenorMayor.Visible = True
                LDateTime.Text = Columna
                ' With the name "FechaMaxima", "FECHA" first sets the current time, then "MAX"
                ' replaces it with Fecha2. With the name "FechaInicial", the later INICIAL test
                ' sets Fecha1.
                If InStr(UCase(LNombreParametroSQL.Text), "FECHA") <> 0 Then
                    CFecha.Value = FormatDateTime(Now, DateFormat.ShortDate)
                    CHora.Text = Hora4(FormatDateTime(Now, DateFormat.ShortTime))
                End If

                If InStr(UCase(LNombreParametroSQL.Text), "MIN") <> 0 Then
                    CFecha.Value = FormatDateTime(Fecha1, DateFormat.ShortDate)
                    CHora.Text = Hora4(FormatDateTime(Fecha1, DateFormat.ShortTime))
                ElseIf InStr(UCase(LNombreParametroSQL.Text), "MAX") <> 0 Then
                    CFecha.Value = FormatDateTime(Fecha2, DateFormat.ShortDate)
                    CHora.Text = Hora4(FormatDateTime(Fecha2, DateFormat.ShortTime))
                End If

                ' INICIAL is tested before FINAL, so a name containing both takes Fecha1.
                If (InStr(UCase(LNombreParametroSQL.Text), "FECHA") > 0 And InStr(UCase(LNombreParametroSQL.Text), "INICIAL") > 0) Or UCase(LNombreParametroSQL.Text) = "FECHAINICIAL" Then
                    CFecha.Value = FormatDateTime(Fecha1, DateFormat.ShortDate)
                    CHora.Text = Hora4(FormatDateTime(Fecha1, DateFormat.ShortTime))
                ElseIf (InStr(UCase(LNombreParametroSQL.Text), "FECHA") > 0 And InStr(UCase(LNombreParametroSQL.Text), "FINAL") > 0) Or UCase(LNombreParametroSQL.Text) = "FECHAFINAL" Then
                    CFecha.Value = FormatDateTime(Fecha2, DateFormat.ShortDate)
                    CHora.Text = Hora4(FormatDateTime(Fecha2, DateFormat.ShortTime))
                End If

                If ValorCondicion <> "" Then
                    CFecha.Value = FormatDateTime(ValorCondicion, DateFormat.ShortDate)
                    CHora.Text = Hora4(FormatDateTime(ValorCondicion, DateFormat.ShortTime))
                End If

            Case "FLOAT", "INT", "TINYINT", "SMALLINT"
                PanelFloat.Visible = True
                LFloat.Text = Columna
                ' A stored value that is not numeric leaves CFloat unchanged.
                If ValorCondicion <> "" And IsNumeric(ValorCondicion) Then
                    CFloat.Text = ValorCondicion
                End If

            Case "CHAR", "VARCHAR"

                PanelChar.Visible = True
                LChar.Text = Columna
                If ValorCondicion <> "" Then
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Only CargarSQL fills this label. Cargar does not set it.
    ''' </summary>
    Public Function DameNombreColumna() As String
        Return LNombreParametroSQL.Text
    End Function
    ''' <summary>
    ''' Reads whichever panel is visible. The Between panel is not checked, so a range condition
    ''' yields "0".
    ''' </summary>
    Public Function DameValorParametro() As String
        If PanelFechaMenorMayor.Visible Then
            Return CFecha.Value & " " & Hora5(CHora.Text)
        ElseIf PanelFloat.Visible Then
            Return CFloat.Text
        ElseIf PanelChar.Visible Then
            Return CCharr.Text
        Else
            Return "0"
        End If
    End Function
    ''' <summary>
    ''' Builds the condition text from the visible panel, records the date bounds in Session, and
    ''' saves the text to the TFormatosReportesColumnas row whose key was kept in
    ''' CNumColumnaReporte.
    ''' </summary>
    Public Sub Actualizar()
        Dim ValorCondicion As String = ""
        If PanelFechasBetween.Visible Then
            ' Doubled quotes are collapsed to single ones before saving, which produces "D1 T1'
            ' and 'D2 T2", the form that Cargar splits.
            ValorCondicion = CFechaInicial.Value & " " & Hora5(CHoraInicial.Text) & "'' and ''" & CFechaFinal.Value & " " & Hora5(CHoraFinal.Text)
            Session("FechaInicial") = CFechaInicial.Value & " " & Hora5(CHoraInicial.Text)
            Session("FechaFinal") = CFechaFinal.Value & " " & Hora5(CHoraFinal.Text)

        ElseIf PanelFechaMenorMayor.Visible Then
            ValorCondicion = CFecha.Value & " " & Hora5(CHora.Text)
            Session("FechaInicial") = CFecha.Value & " " & Hora5(CHora.Text)
            ' A single date sets both Session bounds to the same value.
            Session("FechaFinal") = Session("FechaInicial")

        Else
            If PanelFloat.Visible Then
                Select Case Trim(CTipoCondicion.Text)
                    Case "IN", "NOT IN"
                        ' Items are rejoined with ", " but not trimmed. For example, "1,2 ,3"
                        ' becomes "1, 2 , 3".
                        Dim valores() As String = CFloat.Text.Split(",")
                        Dim I As Integer
                        For I = 0 To UBound(valores)
                            If ValorCondicion <> "" Then
                                ValorCondicion += ", "
                            End If
                            ValorCondicion += valores(I)

                        Next
                    Case Else
                        ValorCondicion = CFloat.Text
                End Select
            ElseIf PanelChar.Visible Then
                Select Case Trim(CTipoCondicion.Text)
                    Case "IN", "NOT IN"
                        Dim valores() As String = CCharr.Text.Split(",")
                        Dim I As Integer
                        For I = 0 To UBound(valores)
                            If ValorCondicion <> "" Then
                                ValorCondicion += ", "
                            End If
                            ' Each item is trimmed and wrapped in doubled quotes. For example, "a,
                            ' b" becomes "''a'', ''b''", which is stored as "'a', 'b'".
                            ValorCondicion += "''" & Trim(valores(I)) & "''"
                        Next
                    Case Else
                        ValorCondicion = CCharr.Text
                End Select
            End If

        End If

        Dim SqlC As SqlClient.SqlConnection = Nothing
        Dim SqlComm As New SqlClient.SqlCommand
        Dim SqlR As SqlClient.SqlDataReader = Nothing

        ' The connection string comes from application state, not from the control.
        Dim Conexion As String = Application("Conexion")
        Dim Q As String = ""

        Try
            SqlC = New SqlClient.SqlConnection(Conexion)
            SqlC.Open()
            SqlComm.Connection = SqlC
        Catch
            ' Redirect ends the response, so the update below is not attempted when the connection
            ' fails.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Q = "Update TFormatosReportesColumnas Set ValorCondicion = @ValorCondicion Where NumColumnaReporte = @NumColumnaReporte"
            ' The condition text is sent as a parameter, not concatenated into the SQL. Doubled
            ' quotes become single ones here.
            SqlComm.Parameters.AddWithValue("@ValorCondicion", Replace(ValorCondicion, "''", "'"))
            ' The key is passed as text, and the server converts it to the type of the column.
            SqlComm.Parameters.AddWithValue("@NumColumnaReporte", CNumColumnaReporte.Text)
            SqlComm.CommandTimeout = TimeOutCommand
            SqlComm.CommandText = Q
            SqlComm.ExecuteNonQuery()
            Label1.Text += Q
        Catch
            ' Failures are only appended to Label1. The caller gets no exception.
            Label1.Text += Err.Description & "-" & Q
        Finally
            ' Runs after both success and failure, so the connection opened above is closed either
            ' way.
            SqlC.Close()
            SqlC = Nothing
        End Try

    End Sub

End Class
