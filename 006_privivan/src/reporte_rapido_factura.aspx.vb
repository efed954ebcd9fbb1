Imports System.Drawing
Imports System.Data.SqlClient
''' <summary>
''' Builds a quick report of unbilled movements for one company over a billing-date range. It takes
''' the company number, start and end dates, comma lists of department and product codes, and a
''' charges/credits flag from the request. Page_Load opens one connection and reuses one command for
''' three queries in order: the company header, the movement grid, and per-type sums that feed the
''' totals. ParametrosLista turns each comma list into numbered parameters on that shared command,
''' so every query clears the parameters before adding its own. Totals are computed from the raw
''' label text, and only then formatted as currency.
''' </summary>
Public Class reporte_rapido_factura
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

    Private Function ParametrosLista(ByVal Comando As SqlCommand, ByVal Prefijo As String, ByVal Lista As String) As String
        Dim Nombres As New List(Of String)
        Dim Valores() As String = Split(Lista, ",")
        For Indice As Integer = 0 To Valores.Length - 1
            Nombres.Add("@" & Prefijo & Indice)
            Comando.Parameters.AddWithValue("@" & Prefijo & Indice, Trim(Valores(Indice)))
        Next
        Return Join(Nombres.ToArray, ",")
    End Function

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conex As SqlConnection = Nothing
        Dim Comm As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand
        Dim Reader As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim Dat As SqlDataAdapter = Nothing
        Dim DatSet As DataSet = New DataSet
        Dim ProductosSql, DeptosSql As String
        Dim FechaInicial, FechaFinal As String
        Dim Cont As Integer
        Dim NumEmpresa As String
        Dim CargosAbonos As String
        Dim StrConex As String

        ' The connection string is read from application state, not from this page.
        StrConex = Application("Conexion")

        FechaInicial = Request("FechaInicial")
        FechaFinal = Request("FechaFinal")
        ProductosSql = Request("ProductosSql")
        DeptosSql = Request("DeptosSql")
        NumEmpresa = Request("NumEmpresa")
        CargosAbonos = Request("CargosAbonos")

        Try
            Conex = New SqlConnection(StrConex)
            Conex.Open()
            Comm.Connection = Conex
        Catch
            ' Response.Redirect ends the response by default, so nothing below runs when the
            ' connection cannot be opened.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' With the flag at "1", code 0 is appended to both lists, so rows with department 0 or
        ' product 0 are also included; for example "5,8" becomes "5,8,0".
        If CargosAbonos = "1" Then
            ProductosSql += ",0"
            DeptosSql += ",0"
        End If

        Try
            Comm.Parameters.Clear()
            Sql = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @NumEmpresa"
            Comm.Parameters.AddWithValue("@NumEmpresa", NumEmpresa)
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Reader = Comm.ExecuteReader
            ' The result of Read is not checked, so if no company matches, Item throws. The catch
            ' below only closes the reader, leaving the header labels unchanged while the report
            ' continues.
            Reader.Read()
            LRazonSocial.Text = Reader.Item("RazonSocial")
            LSiglas.Text = Reader.Item("Siglas")
            LRFC.Text = Reader.Item("RFC")
            Reader.Close()
        Catch
            If Reader IsNot Nothing Then Reader.Close()
        End Try

        Try
            Comm.Parameters.Clear()
            ' Set DateFormat dmy makes SQL Server read the string date parameters as
            ' day-month-year. Style 21 cut to 16 characters yields "yyyy-mm-dd hh:mi". Only rows
            ' with numfactura 0 and movement types 0, 1 or 3 are listed.
            Sql = "Set DateFormat dmy " & _
            "Select NumMov, NumMovFact, Fecha = Convert(Char(16), Fecha, 21), FechaFact = Convert(Char(16), FechaFact, 21), Descripcion, Monto, Volumen = Round(Volumen,2), " & _
            "Conductor=(Select SobreNombre From TConductores Where NumConductor = TMovs.NumConductor), " & _
            "Vehiculo=(Select Placas From TVehiculos Where NumVehiculo = TMovs.NumVehiculo), " & _
            "Producto=(Select Left(Descripcion,2) From TProductos Where Producto = TMovs.Producto), " & _
            "TM=(Select Iniciales From TTipoMov Where TipoMov = TMovs.TipoMov) " & _
            "From TMovs " & _
            "Where NumEmpresa = @NumEmpresa" & _
            " and FechaFact Between @FechaInicial and @FechaFinal" &
            " and NumDepto in (" & ParametrosLista(Comm, "Depto", DeptosSql) & ") " & _
            " and Producto in (" & ParametrosLista(Comm, "Producto", ProductosSql) & ") " & _
            " and numfactura = 0 " & _
            " and Tipomov in (0,1,3) " & _
            " Order by Fecha"
            ' If(x, "") substitutes an empty string when a query value is missing from the
            ' request.
            Comm.Parameters.AddWithValue("@NumEmpresa", If(NumEmpresa, ""))
            Comm.Parameters.AddWithValue("@FechaInicial", If(FechaInicial, ""))
            Comm.Parameters.AddWithValue("@FechaFinal", If(FechaFinal, ""))
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Reader = Comm.ExecuteReader
            DatosFactura.DataSource = Reader
            DatosFactura.DataBind()
            ' For each row whose second cell is not "0", its text replaces the first cell's text.
            For Cont = 0 To DatosFactura.Items.Count - 1
                If DatosFactura.Items(Cont).Cells(1).Text <> "0" Then
                    DatosFactura.Items(Cont).Cells(0).Text = DatosFactura.Items(Cont).Cells(1).Text
                End If
            Next

            Reader.Close()
        Catch
            If Reader IsNot Nothing Then Reader.Close()
            If Conex IsNot Nothing Then Conex.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' This uses the same filters as the grid query, but sums Monto per movement type. Each
        ' type present yields one row: 0 fills LTAbonos, 1 fills LTCargos and 3 fills LTVentas.
        Try
            Comm.Parameters.Clear()
            Sql = "Set DateFormat dmy " & _
            "Select " & vbTab & "Sum(Monto) as MontoTotal, TipoMov From TMovs " & _
            "Where NumEmpresa = @NumEmpresa" & _
            " and FechaFact Between @FechaInicial and @FechaFinal" &
            " and NumDepto in (" & ParametrosLista(Comm, "Depto", DeptosSql) & ") " & _
            " and Producto in (" & ParametrosLista(Comm, "Producto", ProductosSql) & ") " & _
            " and numfactura = 0 " & _
            " and Tipomov in (0,1,3)" & _
            " Group By TipoMov"
            Comm.Parameters.AddWithValue("@NumEmpresa", If(NumEmpresa, ""))
            Comm.Parameters.AddWithValue("@FechaInicial", If(FechaInicial, ""))
            Comm.Parameters.AddWithValue("@FechaFinal", If(FechaFinal, ""))
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Reader = Comm.ExecuteReader
            While Reader.Read
                Select Case CInt(Reader.Item("TipoMov"))
                    Case 0
                        LTAbonos.Text = Reader.Item("MontoTotal")
                    Case 1
                        LTCargos.Text = Reader.Item("MontoTotal")
                    Case 3
                        LTVentas.Text = Reader.Item("MontoTotal")
                End Select
            End While
            ' A type with no matching rows leaves its label empty, so it is set to "0" to let CDbl
            ' below succeed.
            If LTAbonos.Text = "" Then
                LTAbonos.Text = "0"
            End If
            If LTCargos.Text = "" Then
                LTCargos.Text = "0"
            End If
            If LTVentas.Text = "" Then
                LTVentas.Text = "0"
            End If
            ' Sales plus charges minus credits; for example 1000 + 200 - 150 gives 1050.
            LTotal.Text = (CDbl(LTVentas.Text) + CDbl(LTCargos.Text) - CDbl(LTAbonos.Text)).ToString
            Reader.Close()
        Catch
            If Reader IsNot Nothing Then Reader.Close()
            If Conex IsNot Nothing Then Conex.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Conex.Close()
        Conex = Nothing
        ' The dates come straight from the request, so they are HTML-encoded before display.
        LPeriodo.Text = Server.HtmlEncode(FechaInicial & " " & FechaFinal)
        LFechaEmision.Text = FechaHora(Now)
        ' Formatting happens last because the total above needs the plain numeric text.
        LTVentas.Text = FormatCurrency(LTVentas.Text)
        LTCargos.Text = FormatCurrency(LTCargos.Text)
        LTAbonos.Text = FormatCurrency(LTAbonos.Text)
        LTotal.Text = FormatCurrency(LTotal.Text)
    End Sub

End Class
