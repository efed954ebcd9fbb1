<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Data" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' Un conductor desde listar_conductores (tipo=1, tipo=2 con Solo) o identificadores (tipo=3), a donde vuelve.
    ' La opción viene en la liga (opcion, sin ella 32): modificación (32) de los mismos datos que alta_conductor,
    ' donde un identificador nuevo debe estar libre (TLocalizacionId <= 1): el anterior queda libre y el nuevo pasa
    ' a 5 con el conductor; consulta (34) de los mismos datos sin cambiarlos; presupuesto (93), donde solo cambian el
    ' disponible (CreditoMax) y su unidad.
    Dim Opcion As Integer = 32

    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        If Request.QueryString("opcion") = "34" Or Request.QueryString("opcion") = "93" Then Opcion = CInt(Request.QueryString("opcion"))
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim NuevoUsuario As New ClassSelvoto
        Select Case NuevoUsuario.Permiso(Application("Conexion"), Session("idenvalidar"), Opcion)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Select Case Opcion
                    Case 34
                        Session("mensaje2") = "Privilegio Denegado: Consulta Conductor"
                        Session("mensaje3") = "Opcion: Consultar Conductor/Vehiculo"
                    Case 93
                        Session("mensaje2") = "Privilegio Denegado: Presupuesto Conductor"
                        Session("mensaje3") = "Opcion: Cambiar Presupuesto Disponible"
                    Case Else
                        Session("mensaje2") = "Privilegio Denegado: Modificar Conductor"
                        Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                End Select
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
        Select Case Opcion
            Case 34
                Titulo.Text = "Consulta de Conductores"
            Case 93
                Titulo.Text = "Presupuesto Disponible de Conductores"
            Case Else
                Titulo.Text = "Modificacion de Conductores"
        End Select
        If Not Page.IsPostBack Then
            Dim Sql As String = "Set DateFormat dmy Select *, RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TConductores.NumEmpresa), " & _
                                "Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TConductores.NumEmpresa) From TConductores Where NumConductor = @NumConductor"
            Try
                Llenar(CNumDepto, "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = (Select NumEmpresa From TConductores Where NumConductor = @NumConductor) Order by Descripcion", "NumDepto")
                Llenar(CEstadoOper, "Select EstadoOper, Descripcion From TTEstadoOper", "EstadoOper")
                Llenar(CTipoPeriodo, "Select TipoPeriodo, Descripcion From TTipoPeriodo", "TipoPeriodo")
                Llenar(CUnidadDeSaldo, "Select UnidadDeSaldo, Descripcion From TTUnidadDeSaldo", "UnidadDeSaldo")
                Llenar(CTipoSaldo, "Select TipoSaldo, Descripcion From TTipoSaldo", "TipoSaldo")
                Llenar(CSecDespacho, "Select SecDespacho, Descripcion From TTSecDespacho", "SecDespacho")
                Llenar(ProductosDisp, "Select Producto, Descripcion From TProductos Where Producto > 0 and Producto not in (Select Producto From TProductosAut Where TipoRegistro = 'c' and NumRegistro = @NumConductor)", "Producto")
                Llenar(ProductosAut, "Select Producto, Descripcion From TProductos Where Producto > 0 and Producto in (Select Producto From TProductosAut Where TipoRegistro = 'c' and NumRegistro = @NumConductor)", "Producto")
                Using cn As New SqlConnection(CStr(Application("Conexion")))
                    Dim cmd As New SqlCommand(Sql, cn)
                    cmd.Parameters.AddWithValue("@NumConductor", Val(Request("NumConductor")))
                    cmd.CommandTimeout = Variables.TimeOutCommand
                    cn.Open()
                    Dim dr As SqlDataReader = cmd.ExecuteReader
                    dr.Read()
                    CNumConductor.Text = dr("NumConductor")
                    CNumEmpresa.Text = dr("NumEmpresa")
                    CRazonSocial.Text = dr("RazonSocial")
                    CSiglas.Text = dr("Siglas")
                    CIdentificador.Text = dr("Identificador")
                    CIdentificadorAnt.Value = dr("Identificador")
                    CNombre.Text = dr("Nombre")
                    CSobreNombre.Text = dr("SobreNombre")
                    CCreditoMax.Text = dr("CreditoMax")
                    CCargaMax.Text = dr("CargaMax")
                    CCargaMaxPeriodo.Text = dr("CargaMaxPeriodo")
                    If Not IsDBNull(dr("FechaCaducidad")) Then CFechaCaducidad.Text = FormatDateTime(dr("FechaCaducidad"), DateFormat.ShortDate)
                    VarDiasAutorizadosMensual.Value = dr("DiasAut")
                    VarDiasAutorizadosSemanal.Value = dr("DiasAutSem")
                    VarHorasAutorizadas.Value = dr("HorasAut")
                    Elegir(CNumDepto, dr("NumDepto"))
                    Elegir(CEstadoOper, dr("EstadoOper"))
                    Elegir(CTipoPeriodo, dr("TipoPeriodo"))
                    Elegir(CUnidadDeSaldo, dr("UnidadDeSaldo"))
                    Elegir(CTipoSaldo, dr("TipoSaldo"))
                    Elegir(CSecDespacho, dr("SecDespacho"))
                    dr.Close()
                End Using
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=162&ref=" + Request("NumConductor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            ' Consulta: nada se cambia; presupuesto: solo el disponible y su unidad.
            For Each Control As WebControl In New WebControl() {CIdentificador, BtnLeer, CNombre, CSobreNombre, CNumDepto, CEstadoOper, CCreditoMax, CUnidadDeSaldo, CTipoSaldo, CCargaMax, CCargaMaxPeriodo, CTipoPeriodo, CSecDespacho, CFechaCaducidad}
                Control.Enabled = (Opcion = 32) Or (Opcion = 93 And (Control Is CCreditoMax Or Control Is CUnidadDeSaldo))
            Next
            ProductosDisp.Disabled = (Opcion <> 32)
            ProductosAut.Disabled = (Opcion <> 32)
            BtnAceptar.Visible = (Opcion <> 34)
            BtnCancelar.Attributes("onclick") = "location='" & Regresar() & "';"
        End If
    End Sub

    Function Regresar() As String
        Select Case Request("tipo")
            Case "2"
                Return "/privivan/conductores/listar_conductores.aspx?Solo=1&opcion=" & Opcion & "&idenvalidar=" & idenvalidar.Value
            Case "3"
                Return "/privivan/gasolinera/consultas/identificadores/identificadores.aspx?idenvalidar=" & idenvalidar.Value
            Case Else
                Return "/privivan/conductores/listar_conductores.aspx?opcion=" & Opcion & "&NumEmpresa=" & CNumEmpresa.Text & "&idenvalidar=" & idenvalidar.Value
        End Select
    End Function

    Sub Llenar(ByVal Lista As Object, ByVal Sql As String, ByVal Valor As String)
        Dim Datos As New DataTable
        Using Ad As New SqlDataAdapter(Sql, CStr(Application("Conexion")))
            Ad.SelectCommand.Parameters.AddWithValue("@NumConductor", Val(Request("NumConductor")))
            Ad.Fill(Datos)
        End Using
        Lista.DataTextField = "Descripcion"
        Lista.DataValueField = Valor
        Lista.DataSource = Datos
        Lista.DataBind()
    End Sub

    Sub Elegir(ByVal Lista As ListControl, ByVal Valor As Object)
        If Lista.Items.FindByValue(Valor.ToString) IsNot Nothing Then Lista.SelectedValue = Valor.ToString
    End Sub

    Sub BtnLeer_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            CIdentificador.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
    End Sub

    Sub BtnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim cn As SqlConnection = Nothing, tr As SqlTransaction = Nothing, cmd As New SqlCommand, Sql As String = ""
        Try
            cn = New SqlConnection(CStr(Application("Conexion")))
            cn.Open()
            tr = cn.BeginTransaction
            cmd.Connection = cn
            cmd.Transaction = tr
            cmd.CommandTimeout = Variables.TimeOutCommand
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        cmd.Parameters.AddWithValue("@NumConductor", CNumConductor.Text)
        cmd.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
        cmd.Parameters.AddWithValue("@IdentificadorAnt", CIdentificadorAnt.Value)
        If Opcion = 32 And CIdentificador.Text <> CIdentificadorAnt.Value Then
            'Validar si el Identificador nuevo no esta en uso
            Sql = "Select Count(*) From TIdentificadores Where TLocalizacionId <= 1 and Identificador = @Identificador"
            cmd.CommandText = Sql
            If CInt(cmd.ExecuteScalar) = 0 Then
                tr.Rollback()
                cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=359&ref=" + CIdentificador.Text + "&error=" + Codificar.QuitarCambioDeLinea("", Sql))
            End If
        End If
        Try
            If Opcion = 93 Then
                Sql = "Update TConductores Set CreditoMax = Convert(numeric(18,4), @CreditoMax), UnidadDeSaldo = @UnidadDeSaldo Where NumConductor = @NumConductor " & _
                      "Insert Into TBitacora (NumUsuario, NumEmpresa, NumDepto, Descripcion) Values (@NumUsuario, @NumEmpresa, @NumDepto, 'Presupuesto de Conductor: ' + @Descripcion)"
            Else
                Sql = "Set DateFormat dmy Update TConductores Set Identificador = @Identificador, NumDepto = @NumDepto, SobreNombre = @SobreNombre, Nombre = @Nombre, " & _
                      "CargaMax = Convert(numeric(18,4), @CargaMax), CreditoMax = Convert(numeric(18,4), @CreditoMax), EstadoOper = @EstadoOper, CargaMaxPeriodo = Convert(numeric(18,4), @CargaMaxPeriodo), " & _
                      "TipoPeriodo = @TipoPeriodo, SecDespacho = @SecDespacho, FechaCaducidad = @FechaCaducidad, UnidadDeSaldo = @UnidadDeSaldo, TipoSaldo = @TipoSaldo Where NumConductor = @NumConductor " & _
                      "If @Identificador <> @IdentificadorAnt Begin " & _
                      "Update TIdentificadores Set TLocalizacionId = 1, NumProp = 0 Where Identificador = @IdentificadorAnt and TLocalizacionId = 5 " & _
                      "Update TIdentificadores Set TLocalizacionId = 5, NumProp = @NumConductor Where Identificador = @Identificador and Identificador <> '0000000000000000' End " & _
                      "Delete From TProductosAut Where TipoRegistro = 'c' and NumRegistro = @NumConductor " & _
                      "Insert Into TBitacora (NumUsuario, NumEmpresa, NumDepto, Descripcion) Values (@NumUsuario, @NumEmpresa, @NumDepto, 'Modificacion de Conductor: ' + @Descripcion)"
            End If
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
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmd.Parameters.AddWithValue("@Descripcion", Left(CNombre.Text, 40))
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
            If Opcion = 32 Then
                Sql = "Insert Into TProductosAut (TipoRegistro, NumRegistro, Producto) Values ('c', @NumConductor, @Producto)"
                cmd.CommandText = Sql
                cmd.Parameters.Add("@Producto", SqlDbType.SmallInt)
                For Each Producto As String In Split(Request("ProductosAut"), ",")
                    If Producto <> "" Then
                        cmd.Parameters("@Producto").Value = Producto
                        cmd.ExecuteNonQuery()
                    End If
                Next
            End If
            tr.Commit()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=242&ref=" + CNumConductor.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        cn.Close()
        Response.Redirect(Regresar())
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
<input type="hidden" id="CIdentificadorAnt" runat="server" />
<input type="hidden" id="VarDiasAutorizadosMensual" runat="server" />
<input type="hidden" id="VarDiasAutorizadosSemanal" runat="server" />
<input type="hidden" id="VarHorasAutorizadas" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumConductor" runat="server" Visible="False" />
<table>
<tr><td colspan="2"><asp:Label ID="Titulo" runat="server" /></td><td>Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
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
<tr><td>Credito Maximo</td><td><asp:TextBox ID="CCreditoMax" runat="server" /> <asp:DropDownList ID="CUnidadDeSaldo" runat="server" /> <asp:DropDownList ID="CTipoSaldo" runat="server" /></td>
<td><asp:RangeValidator ID="RECreditoMax" runat="server" ControlToValidate="CCreditoMax" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Carga Maxima</td><td><asp:TextBox ID="CCargaMax" runat="server" /></td>
<td><asp:RangeValidator ID="RECargaMax" runat="server" ControlToValidate="CCargaMax" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Carga Maxima por Periodo</td><td><asp:TextBox ID="CCargaMaxPeriodo" runat="server" /> <asp:DropDownList ID="CTipoPeriodo" runat="server" /></td>
<td><asp:RangeValidator ID="RECargaMaxPeriodo" runat="server" ControlToValidate="CCargaMaxPeriodo" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Sec. Despacho</td><td><asp:DropDownList ID="CSecDespacho" runat="server" /></td><td></td></tr>
<tr><td>Fecha de Caducidad</td><td><asp:TextBox ID="CFechaCaducidad" runat="server" /></td>
<td><asp:CompareValidator ID="REFechaCaducidad" runat="server" ControlToValidate="CFechaCaducidad" Operator="DataTypeCheck" Type="Date" ErrorMessage="*" /></td></tr>
<tr><td>Productos Autorizados</td><td><select id="ProductosDisp" runat="server" multiple="true" size="5"></select>
<input type="button" value="&gt;&gt;" onclick="mover('ProductosDisp','ProductosAut');" /><input type="button" value="&lt;&lt;" onclick="mover('ProductosAut','ProductosDisp');" />
<select id="ProductosAut" runat="server" multiple="true" size="5"></select></td><td></td></tr>
<tr><td colspan="3"><asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" OnClick="BtnAceptar_Click" />
<input type="button" id="BtnCancelar" value="Regresar" runat="server" /></td></tr>
</table>
</form></body></html>
