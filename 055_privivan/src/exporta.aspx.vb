Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Exportar formato (reporte_gasolinera TipoReporte 22): the station's movements of a date range,
''' with the fields of a text format (TFormatosRepTexto, NumFormato), written to a file through the
''' report engine and offered as a link in Label1. The format is the one frmRepEmpresa uses for one
''' company: items "[TABLA.CAMPO,Largo,Decimales/]", where TABLA is MOV, EMPRESA, CONDUCTOR,
''' VEHICULO, DEPTO, PROD, DESPACHADOR or ES, and TEXTO items (ESPACIO, COMAS, CAMBIOLINEA) only lay
''' out the text line. Its compiled page is ASP.exportar_exporta_aspx (051).
''' URL: /privivan/exportar/exporta.aspx?FechaInicial=&amp;FechaFinal=&amp;NumFormato=
''' </summary>
Partial Class exporta
    Inherits System.Web.UI.Page

    Private Const CarpetaTemporales As String = "/privivan/temporales/"

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FechaInicial, FechaFinal As Date
        Dim NumFormato As Integer
        Dim Nombre As String = ""
        Dim Formato As String = ""
        Dim Campos As New List(Of String())
        Dim Conn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Lector As SqlDataReader
        Dim Sql As String = ""
        Dim Datos As New DataTable("Exporta")

        Response.Expires = 0

        If Not Date.TryParse(Request("FechaInicial"), CultureInfo.CurrentCulture, DateTimeStyles.None, FechaInicial) Or _
           Not Date.TryParse(Request("FechaFinal"), CultureInfo.CurrentCulture, DateTimeStyles.None, FechaFinal) Then
            Label1.Text = "Fecha Inicial o Fecha Final no valida"
            Exit Sub
        End If
        If Not Integer.TryParse(Request("NumFormato"), NumFormato) OrElse NumFormato <= 0 Then
            Label1.Text = "No se eligio un Formato"
            Exit Sub
        End If
        ' A date without hour takes in the whole final day.
        If FechaFinal.TimeOfDay = TimeSpan.Zero Then
            FechaFinal = FechaFinal.AddDays(1).AddSeconds(-1)
        End If

        Try
            Conn = New SqlConnection(CStr(Application("Conexion")))
            Conn.Open()
            Cmd.Connection = Conn
            Cmd.CommandTimeout = Variables.TimeOutCommand
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sql = "Select Nombre, Formato From TFormatosRepTexto Where NumFormato = @NumFormato"
            Cmd.CommandText = Sql
            Cmd.Parameters.AddWithValue("@NumFormato", NumFormato)
            Lector = Cmd.ExecuteReader()
            If Lector.Read() Then
                Nombre = Trim(Lector("Nombre").ToString)
                Formato = Lector("Formato").ToString
            End If
            Lector.Close()
        Catch
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        If Nombre = "" And Formato = "" Then
            Conn.Close()
            Label1.Text = "No existe el Formato " & NumFormato.ToString
            Exit Sub
        End If

        ' Each field: table, column, length, start / decimals. Only known tables and plain column
        ' names go into the query text; TEXTO items are layout of the text line and are left out.
        Dim Columnas As New List(Of String)
        For Each Elemento As String In Split(Replace(Formato, "[", ""), "/]")
            Dim DatosCampos As String() = Split(Elemento, ",")
            If DatosCampos.Length < 3 Then Continue For
            Dim Desc As String() = Split(Trim(DatosCampos(0)), ".")
            If Desc.Length <> 2 Then Continue For
            Dim Tabla As String = TablaDe(UCase(Trim(Desc(0))))
            Dim Campo As String = Trim(Desc(1))
            If Tabla = "" OrElse Not Regex.IsMatch(Campo, "^[A-Za-z_][A-Za-z0-9_]*$") Then Continue For
            Campos.Add(New String() {Trim(Desc(0)) & "." & Campo, CStr(Val(DatosCampos(1))), CStr(Val(DatosCampos(2)))})
            Columnas.Add(Tabla & "." & Campo & " as C" & (Campos.Count - 1).ToString)
        Next
        If Campos.Count = 0 Then
            Conn.Close()
            Label1.Text = "El Formato " & Server.HtmlEncode(Nombre) & " no tiene campos para exportar"
            Exit Sub
        End If

        Try
            Sql = "Select " & String.Join(", ", Columnas) & " From TMovs " & _
                  "Left Join TEmpresas On TMovs.NumEmpresa = TEmpresas.NumEmpresa " & _
                  "Left Join TConductores On TMovs.NumConductor = TConductores.NumConductor " & _
                  "Left Join TVehiculos On TMovs.NumVehiculo = TVehiculos.NumVehiculo " & _
                  "Left Join TDeptos On TMovs.NumDepto = TDeptos.NumDepto " & _
                  "Left Join TProductos On TMovs.Producto = TProductos.Producto " & _
                  "Left Join TDespachadores On TMovs.NumDespachador = TDespachadores.NumDesp " & _
                  "Left Join TEstaciones On TMovs.NumEs = TEstaciones.NumEs " & _
                  "Where TMovs.Fecha Between @FechaInicial and @FechaFinal Order by TMovs.Fecha"
            Cmd.CommandText = Sql
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@FechaInicial", FechaInicial)
            Cmd.Parameters.AddWithValue("@FechaFinal", FechaFinal)
            For Each Campo As String() In Campos
                Dim Nombre2 As String = Campo(0)
                While Datos.Columns.Contains(Nombre2)
                    Nombre2 &= "_"
                End While
                Datos.Columns.Add(Nombre2, GetType(String))
            Next
            Lector = Cmd.ExecuteReader()
            While Lector.Read()
                Dim Fila As DataRow = Datos.NewRow()
                For i As Integer = 0 To Campos.Count - 1
                    Fila(i) = Ajustar(Lector(i), CInt(Campos(i)(1)), CInt(Campos(i)(2)))
                Next
                Datos.Rows.Add(Fila)
            End While
            Lector.Close()
        Catch
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Conn.Close()

        ' The report engine writes the rows to the file (character separated values).
        Dim NombreArchivo As String = "Exporta_" & NumFormato.ToString & ".csv"
        Dim Reporte As New ReportDocument
        Try
            Directory.CreateDirectory(Server.MapPath(CarpetaTemporales))
            Reporte.Load("Exporta_" & NumFormato.ToString & ".rpt")
            Reporte.SetDataSource(Datos)
            Reporte.ExportToDisk(ExportFormatType.CharacterSeparatedValues, Path.Combine(Server.MapPath(CarpetaTemporales), NombreArchivo))
        Catch ex As Exception
            Label1.Text = "No se pudo exportar: " & Server.HtmlEncode(ex.Message)
            Exit Sub
        Finally
            Reporte.Close()
        End Try

        Label1.Text = "Formato " & Server.HtmlEncode(Nombre) & ": " & Datos.Rows.Count.ToString & " movimientos exportados del " & _
                      FechaInicial.ToString("dd/MM/yyyy HH:mm") & " al " & FechaFinal.ToString("dd/MM/yyyy HH:mm") & _
                      "<br /><a href=""" & CarpetaTemporales & NombreArchivo & """>" & NombreArchivo & "</a>"
    End Sub

    ''' <summary>The format's table codes, as frmRepEmpresa.TipoDato reads them.</summary>
    Private Shared Function TablaDe(ByVal Codigo As String) As String
        Select Case Codigo
            Case "MOV" : Return "TMovs"
            Case "EMPRESA" : Return "TEmpresas"
            Case "CONDUCTOR" : Return "TConductores"
            Case "VEHICULO" : Return "TVehiculos"
            Case "DEPTO" : Return "TDeptos"
            Case "PROD" : Return "TProductos"
            Case "DESPACHADOR" : Return "TDespachadores"
            Case "ES" : Return "TEstaciones"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' A value cut to its field as the text format does: numbers keep Decimales decimals and their
    ''' Largo rightmost characters; text and dates (yyyy-MM-dd HH:mm:ss) take Largo characters from
    ''' position Decimales.
    ''' </summary>
    Private Shared Function Ajustar(ByVal Valor As Object, ByVal Largo As Integer, ByVal Decimales As Integer) As String
        Dim Texto As String
        If Valor Is Nothing OrElse IsDBNull(Valor) Then Return ""
        If Largo <= 0 Then Largo = 1
        If TypeOf Valor Is Decimal OrElse TypeOf Valor Is Double OrElse TypeOf Valor Is Single OrElse _
           TypeOf Valor Is Integer OrElse TypeOf Valor Is Long OrElse TypeOf Valor Is Short OrElse TypeOf Valor Is Byte Then
            Texto = Convert.ToDecimal(Valor).ToString("F" & Math.Max(Decimales, 0).ToString, CultureInfo.InvariantCulture)
            Return Right(Texto, Largo)
        End If
        If TypeOf Valor Is Date Then
            Texto = CDate(Valor).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        Else
            Texto = Valor.ToString()
        End If
        Return Mid(Texto, Math.Max(Decimales, 1), Largo).Trim()
    End Function

End Class
