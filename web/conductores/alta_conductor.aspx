<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Data" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' Alta de un conductor de una empresa (el botón Alta de listar_conductores y el menú Conductores / Alta por
    ' listar_alta_conductor): su identificador libre (TIdentificadores con TLocalizacionId <= 1, que pasa a 5 con
    ' el conductor como propietario, como lo hace la importación), su departamento, sus límites y sus productos
    ' autorizados (TProductosAut 'c'). Opción 32, como la modificación de conductores.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim NuevoUsuario As New ClassSelvoto
        Select Case NuevoUsuario.Permiso(Application("Conexion"), Session("idenvalidar"), 32)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Conductor"
                Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = NuevoUsuario.SobreNombre
                CNumUsuario.Text = NuevoUsuario.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select
        If Not Page.IsPostBack Then
            Dim Sql As String = ""
            Try
                Using cn As New SqlConnection(CStr(Application("Conexion")))
                    Dim cmd As New SqlCommand("Select RazonSocial, Siglas From TEmpresas Where NumEmpresa = @NumEmpresa", cn)
                    cmd.Parameters.AddWithValue("@NumEmpresa", Val(Request("NumEmpresa")))
                    cn.Open()
                    Dim dr As SqlDataReader = cmd.ExecuteReader
                    dr.Read()
                    CNumEmpresa.Text = Val(Request("NumEmpresa"))
                    CRazonSocial.Text = dr("RazonSocial")
                    CSiglas.Text = dr("Siglas")
                    dr.Close()
                End Using
                Llenar(CNumDepto, "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = @NumEmpresa Order by Descripcion", "NumDepto")
                Llenar(CEstadoOper, "Select EstadoOper, Descripcion From TTEstadoOper", "EstadoOper")
                Llenar(CTipoPeriodo, "Select TipoPeriodo, Descripcion From TTipoPeriodo", "TipoPeriodo")
                Llenar(CUnidadDeSaldo, "Select UnidadDeSaldo, Descripcion From TTUnidadDeSaldo", "UnidadDeSaldo")
                Llenar(CTipoSaldo, "Select TipoSaldo, Descripcion From TTipoSaldo", "TipoSaldo")
                Llenar(CSecDespacho, "Select SecDespacho, Descripcion From TTSecDespacho", "SecDespacho")
                Llenar(ProductosDisp, "Select Producto, Descripcion From TProductos Where Producto > 0", "Producto")
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + Request("NumEmpresa") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            CEstadoOper.SelectedValue = "1"
            CFechaCaducidad.Text = FormatDateTime(DateAdd(DateInterval.Year, 1, Now()), DateFormat.ShortDate)
            BtnCancelar.Attributes("onclick") = "location='/privivan/conductores/listar_conductores.aspx?opcion=32&NumEmpresa=" & CNumEmpresa.Text & "&idenvalidar='+document.forma.idenvalidar.value;"
        End If
    End Sub

    Sub Llenar(ByVal Lista As Object, ByVal Sql As String, ByVal Valor As String)
        Dim Datos As New DataTable
        Using Ad As New SqlDataAdapter(Sql, CStr(Application("Conexion")))
            Ad.SelectCommand.Parameters.AddWithValue("@NumEmpresa", Val(Request("NumEmpresa")))
            Ad.Fill(Datos)
        End Using
        Lista.DataTextField = "Descripcion"
        Lista.DataValueField = Valor
        Lista.DataSource = Datos
        Lista.DataBind()
    End Sub

    Sub BtnLeer_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            CIdentificador.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
    End Sub

    Sub BtnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim cn As SqlConnection = Nothing, tr As SqlTransaction = Nothing, cmd As New SqlCommand, dr As SqlDataReader = Nothing
        Dim Sql As String = "", NumConductor As Integer, Libre As Boolean
        Try
            cn = New SqlConnection(CStr(Application("Conexion")))
            cn.Open()
            tr = cn.BeginTransaction
            cmd.Connection = cn
            cmd.Transaction = tr
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        'Validar si el Identificador no esta en uso
        Sql = "Select Count(*) From TIdentificadores Where TLocalizacionId <= 1 and Identificador = @Identificador"
        cmd.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
        cmd.CommandTimeout = Variables.TimeOutCommand
        cmd.CommandText = Sql
        Libre = CInt(cmd.ExecuteScalar) > 0
        If Not Libre Then
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=359&ref=" + CIdentificador.Text + "&error=" + Codificar.QuitarCambioDeLinea("", Sql))
        End If
        Try
            Sql = "Set DateFormat dmy Insert Into TConductores (Identificador, NumEmpresa, NumDepto, SobreNombre, Nombre, CargaMax, CreditoMax, EstadoOper, CargaMaxPeriodo, TipoPeriodo, SecDespacho, FechaCaducidad, UnidadDeSaldo, TipoSaldo, DiasAut, DiasAutSem, HorasAut) Values (" & _
                  "@Identificador, @NumEmpresa, @NumDepto, @SobreNombre, @Nombre, Convert(numeric(18,4), @CargaMax), Convert(numeric(18,4), @CreditoMax), @EstadoOper, Convert(numeric(18,4), @CargaMaxPeriodo), " & _
                  "@TipoPeriodo, @SecDespacho, @FechaCaducidad, @UnidadDeSaldo, @TipoSaldo, @DiasAut, @DiasAutSem, @HorasAut) Select @@IDENTITY"
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            cmd.Parameters.AddWithValue("@NumDepto", CNumDepto.SelectedValue)
            cmd.Parameters.AddWithValue("@SobreNombre", CSobreNombre.Text)
            cmd.Parameters.AddWithValue("@Nombre", CNombre.Text)
            cmd.Parameters.AddWithValue("@CargaMax", CCargaMax.Text)
            cmd.Parameters.AddWithValue("@CreditoMax", CCreditoMax.Text)
            cmd.Parameters.AddWithValue("@EstadoOper", CEstadoOper.SelectedValue)
            cmd.Parameters.AddWithValue("@CargaMaxPeriodo", CCargaMaxPeriodo.Text)
            cmd.Parameters.AddWithValue("@TipoPeriodo", CTipoPeriodo.SelectedValue)
            cmd.Parameters.AddWithValue("@SecDespacho", CSecDespacho.SelectedValue)
            cmd.Parameters.AddWithValue("@FechaCaducidad", CFechaCaducidad.Text)
            cmd.Parameters.AddWithValue("@UnidadDeSaldo", CUnidadDeSaldo.SelectedValue)
            cmd.Parameters.AddWithValue("@TipoSaldo", CTipoSaldo.SelectedValue)
            cmd.Parameters.AddWithValue("@DiasAut", VarDiasAutorizadosMensual.Value)
            cmd.Parameters.AddWithValue("@DiasAutSem", VarDiasAutorizadosSemanal.Value)
            cmd.Parameters.AddWithValue("@HorasAut", VarHorasAutorizadas.Value)
            cmd.CommandText = Sql
            NumConductor = CInt(cmd.ExecuteScalar)
            'Asignamos el Identificador al Conductor
            Sql = "Update TIdentificadores Set TLocalizacionId = 5, NumProp = @NumProp Where Identificador = @Identificador and Identificador <> '0000000000000000'"
            cmd.Parameters.AddWithValue("@NumProp", NumConductor)
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
            Sql = "Insert Into TProductosAut (TipoRegistro, NumRegistro, Producto) Values ('c', @NumProp, @Producto)"
            cmd.CommandText = Sql
            cmd.Parameters.Add("@Producto", SqlDbType.SmallInt)
            For Each Producto As String In Split(Request("ProductosAut"), ",")
                If Producto <> "" Then
                    cmd.Parameters("@Producto").Value = Producto
                    cmd.ExecuteNonQuery()
                End If
            Next
            Sql = "Insert Into TBitacora (NumUsuario, NumEmpresa, NumDepto, Descripcion) Values (@NumUsuario, @NumEmpresa, @NumDepto, 'Alta de Conductor: ' + @Descripcion)"
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmd.Parameters.AddWithValue("@Descripcion", Left(CNombre.Text, 40))
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
            tr.Commit()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=104&ref=Alta Conductor: " + CNombre.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        cn.Close()
        Session("mensaje1") = "Alta de Conductor"
        Session("mensaje2") = "Nombre: " & CNombre.Text
        Session("mensaje3") = "Nombre Corto: " & CSobreNombre.Text
        Session("mensaje4") = "Empresa: " & CSiglas.Text
        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
    End Sub
</script>
<html><head><title>Conductores</title>
<script type="text/javascript">
function mover(de, a) { var d = document.getElementById(de), b = document.getElementById(a); while (d.selectedIndex >= 0) b.appendChild(d.options[d.selectedIndex]); }
function subm() { var s = document.getElementById("ProductosAut"); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; }
</script>
</head>
<body><form id="forma" name="forma" runat="server" onsubmit="subm();">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<input type="hidden" id="VarDiasAutorizadosMensual" value="0000000000000000000000000000000" runat="server" />
<input type="hidden" id="VarDiasAutorizadosSemanal" value="1111111" runat="server" />
<input type="hidden" id="VarHorasAutorizadas" value="111111111111111111111111" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<table>
<tr><td colspan="2">Alta de Conductores</td><td>Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td>Empresa</td><td colspan="2"><asp:Label ID="CSiglas" runat="server" /> <asp:Label ID="CRazonSocial" runat="server" /></td></tr>
<tr><td>Identificador</td><td><asp:TextBox ID="CIdentificador" runat="server" />
<asp:Button ID="BtnLeer" runat="server" Text="Leer" CausesValidation="false" OnClick="BtnLeer_Click" /></td>
<td><asp:RequiredFieldValidator ID="VIdentificador" runat="server" ControlToValidate="CIdentificador" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="REIdentificador" runat="server" ControlToValidate="CIdentificador" ValidationExpression="[0-9A-Fa-f]{16}" ErrorMessage="*" /></td></tr>
<tr><td>Nombre</td><td><asp:TextBox ID="CNombre" runat="server" /></td>
<td><asp:RequiredFieldValidator ID="VNombre" runat="server" ControlToValidate="CNombre" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="RENombre" runat="server" ControlToValidate="CNombre" ValidationExpression="[^']{1,100}" ErrorMessage="*" /></td></tr>
<tr><td>Nombre Corto</td><td><asp:TextBox ID="CSobreNombre" runat="server" /></td>
<td><asp:RequiredFieldValidator ID="VSobreNombre" runat="server" ControlToValidate="CSobreNombre" ErrorMessage="*" />
<asp:RegularExpressionValidator ID="RESobreNombre" runat="server" ControlToValidate="CSobreNombre" ValidationExpression="[^']{1,30}" ErrorMessage="*" /></td></tr>
<tr><td>Departamento</td><td><asp:DropDownList ID="CNumDepto" runat="server" /></td><td></td></tr>
<tr><td>Estado</td><td><asp:DropDownList ID="CEstadoOper" runat="server" /></td><td></td></tr>
<tr><td>Credito Maximo</td><td><asp:TextBox ID="CCreditoMax" runat="server" Text="0" /> <asp:DropDownList ID="CUnidadDeSaldo" runat="server" /> <asp:DropDownList ID="CTipoSaldo" runat="server" /></td>
<td><asp:RangeValidator ID="RECreditoMax" runat="server" ControlToValidate="CCreditoMax" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Carga Maxima</td><td><asp:TextBox ID="CCargaMax" runat="server" Text="0" /></td>
<td><asp:RangeValidator ID="RECargaMax" runat="server" ControlToValidate="CCargaMax" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Carga Maxima por Periodo</td><td><asp:TextBox ID="CCargaMaxPeriodo" runat="server" Text="0" /> <asp:DropDownList ID="CTipoPeriodo" runat="server" /></td>
<td><asp:RangeValidator ID="RECargaMaxPeriodo" runat="server" ControlToValidate="CCargaMaxPeriodo" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Sec. Despacho</td><td><asp:DropDownList ID="CSecDespacho" runat="server" /></td><td></td></tr>
<tr><td>Fecha de Caducidad</td><td><asp:TextBox ID="CFechaCaducidad" runat="server" /></td>
<td><asp:CompareValidator ID="REFechaCaducidad" runat="server" ControlToValidate="CFechaCaducidad" Operator="DataTypeCheck" Type="Date" ErrorMessage="*" /></td></tr>
<tr><td>Productos Autorizados</td><td><select id="ProductosDisp" runat="server" multiple="true" size="5"></select>
<input type="button" value="&gt;&gt;" onclick="mover('ProductosDisp','ProductosAut');" /><input type="button" value="&lt;&lt;" onclick="mover('ProductosAut','ProductosDisp');" />
<select id="ProductosAut" runat="server" multiple="true" size="5"></select></td><td></td></tr>
<tr><td colspan="3"><asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" OnClick="BtnAceptar_Click" />
<input type="button" id="BtnCancelar" value="Cancelar" runat="server" /></td></tr>
</table>
</form></body></html>
