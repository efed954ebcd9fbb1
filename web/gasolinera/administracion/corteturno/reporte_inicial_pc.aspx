<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Data" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' Ventana del reporte del corte por posiciones de carga, que abren corte_turno_pc (Reporte Inicial, antes del
    ' corte) y, tras aplicar el corte, corte_turno_pc y corte_turno_pc2 (por Session("IrA")): las ventas de las
    ' posiciones (Session PosCargas, "TODAS" o una lista) de la estación (Session NumEs) entre Session FechaInicial
    ' y Session FechaFinal, por posición y producto; con DetallesDesp=1 también por despachador. El Reporte Inicial
    ' (Session Titulo vacío; su llamador no pone FechaInicial) empieza en el último corte de esas posiciones.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Response.Expires = 0
        Dim Posiciones As String = "", Numero As Integer
        For Each Parte As String In CStr(Session("PosCargas") & "").Split(","c)
            If Integer.TryParse(Trim(Parte), Numero) Then Posiciones &= If(Posiciones = "", "", ",") & Numero.ToString
        Next
        If CStr(Session("PosCargas")) <> "TODAS" Then Posiciones = " and NumPosCarga in (" & If(Posiciones = "", "-1", Posiciones) & ")" Else Posiciones = ""
        Dim Desp As String = If(Request("DetallesDesp") = "1", ", NumDespachador", "")
        Dim Sql As String = "Set DateFormat dmy " & _
            "Declare @Inicial datetime Set @Inicial = isnull(@FechaInicial, (Select Min(FechaCorte) From TPosCarga Where NumPosCarga > 0" & Posiciones & ")) " & _
            "Select NumPosCarga, Producto = (Select Descripcion From TProductos Where Producto = TMovs.Producto)" & _
            If(Desp = "", "", ", Despachador = (Select SobreNombre From TDespachadores Where NumDesp = TMovs.NumDespachador)") & ", " & _
            "Volumen = Sum(Volumen), Monto = Sum(Monto) From TMovs Where NumEs = @NumEs and TipoMov in (2, 3) and Cancelado = 0 and NumPosCarga > 0" & Posiciones & _
            " and Fecha >= @Inicial and Fecha <= @FechaFinal Group By NumPosCarga, Producto" & Desp & " Order By NumPosCarga, Producto" & Desp
        Dim Datos As New DataTable
        Try
            Using Ad As New SqlDataAdapter(Sql, CStr(Application("Conexion")))
                Ad.SelectCommand.Parameters.AddWithValue("@NumEs", CStr(Session("NumEs")))
                Ad.SelectCommand.Parameters.AddWithValue("@FechaInicial", If(CStr(Session("Titulo")) = "", DBNull.Value, Session("FechaInicial")))
                Ad.SelectCommand.Parameters.AddWithValue("@FechaFinal", CStr(Session("FechaFinal")))
                Ad.Fill(Datos)
            End Using
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        LTitulo.Text = Session("Titulo")
        LPeriodo.Text = If(CStr(Session("Titulo")) = "", "", Session("FechaInicial")) & " - " & Session("FechaFinal")
        LPosCargas.Text = Session("PosCargas")
        LTotal.Text = FormatCurrency(If(Datos.Rows.Count = 0, 0, Datos.Compute("Sum(Monto)", "")), 2)
        DatosVentas.DataSource = Datos
        DatosVentas.DataBind()
    End Sub
</script>
<html><head><title>Reporte de Corte de Turno</title></head>
<body><form id="forma" runat="server">
<asp:Label ID="LTitulo" runat="server" /><br />
Periodo: <asp:Label ID="LPeriodo" runat="server" /> Posiciones de Carga: <asp:Label ID="LPosCargas" runat="server" />
<asp:DataGrid ID="DatosVentas" runat="server" />
Total: <asp:Label ID="LTotal" runat="server" />
</form></body></html>
