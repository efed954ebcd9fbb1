<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Data" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' Alta de una empresa esporádica (TipoEmpresa 3, un cliente ocasional al que se factura) desde el botón Alta
    ' de listar_empresas_factura, con el permiso de la opción de facturación de la lista; los datos que
    ' ed_empresa_facturacion modifica, con sus mismas revisiones (razón social, siglas y RFC no repetidos).
    ' Vuelve a la lista.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim OpcionPermiso As Integer
        Select Case Request("opcion")
            Case "1"
                OpcionPermiso = 73
            Case "2", "7"
                OpcionPermiso = 75
            Case "3", "6"
                OpcionPermiso = 77
            Case "4"
                OpcionPermiso = 79
            Case "5"
                OpcionPermiso = 99
            Case "8"
                OpcionPermiso = 150
            Case "9"
                OpcionPermiso = 133
        End Select
        Dim selvoto As New ClassSelvoto
        Select Case selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), OpcionPermiso)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta de Empresa Esporadica"
                Session("mensaje3") = "Opcion: Facturacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = selvoto.SobreNombre
                CNumUsuario.Text = selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        If Not Page.IsPostBack Then
            Dim sCommand As String = "Select * From TEstados"
            Try
                Dim ds As New DataSet
                Using da As New SqlDataAdapter(sCommand, CStr(Application("Conexion")))
                    da.Fill(ds, "TEstados")
                End Using
                CEstado.DataTextField = "Descripcion"
                CEstado.DataValueField = "Estado"
                CEstado.DataSource = ds.Tables("TEstados").DefaultView
                CEstado.DataBind()
                CEstado.Items.Insert(0, " ")
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=20&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCommand))
            End Try
        End If
    End Sub

    Sub BtnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim cn As SqlConnection = Nothing, tran As SqlTransaction = Nothing, cm As New SqlCommand, sCommand As String = "", NumEmpresa As Integer
        'Juntar las dos partes del RFC
        If Len(CRFC.Text) <= 12 Then
            CRFC.Text = CRFC.Text & " " & CRFC2.Text
        Else
            CRFC.Text = CRFC.Text & CRFC2.Text
        End If
        Try
            cn = New SqlConnection(CStr(Application("Conexion")))
            cn.Open()
            tran = cn.BeginTransaction
            cm.Connection = cn
            cm.Transaction = tran
            cm.CommandTimeout = Variables.TimeOutCommand
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        cm.CommandText = "Select RazonSocial=(Select Count(*) From TEmpresas Where RazonSocial = @RazonSocial), Siglas=(Select Count(*) From TEmpresas Where Siglas = @Siglas), RFC=(Select Count(*) From TEmpresas Where RFC = @RFC)"
        cm.Parameters.AddWithValue("@RazonSocial", CRazonSocial.Text.Trim)
        cm.Parameters.AddWithValue("@Siglas", CSiglas.Text.Trim)
        cm.Parameters.AddWithValue("@RFC", CRFC.Text.Trim)
        sCommand = cm.CommandText
        Dim rd As SqlDataReader = cm.ExecuteReader()
        rd.Read()
        LError.Text = ""
        If rd("RazonSocial") > 0 Then
            LError.Text = "RAZON SOCIAL YA EXISTE, CAMBIELA E INTENTE DE NUEVO"
        ElseIf rd("Siglas") > 0 Then
            LError.Text = "SIGLAS YA EXISTE, CAMBIELA E INTENTE DE NUEVO"
        ElseIf rd("RFC") > 0 Then
            LError.Text = "RFC YA EXISTE, CAMBIELO E INTENTE DE NUEVO"
        End If
        rd.Close()
        If LError.Text <> "" Then
            tran.Rollback()
            cn.Close()
            CRFC.Text = Trim(Left(CRFC.Text, 13))
            LError.Visible = True
            Exit Sub
        End If
        Try
            sCommand = "Insert Into TEmpresas (RazonSocial, Siglas, Direccion, Colonia, Estado, Ciudad, CodigoPostal, Telefono, Fax, RFC, CURP, Email, CodAccesoRem, TipoEmpresa, EstadoOper) " & _
                       "Values (@RazonSocial, @Siglas, @Direccion, @Colonia, @Estado, @Ciudad, @CodigoPostal, @Telefono, @Fax, @RFC, @CURP, @Email, @CodAccesoRem, 3, 1) Select @@IDENTITY"
            cm.Parameters.AddWithValue("@Direccion", CDireccion.Text.Trim)
            cm.Parameters.AddWithValue("@Colonia", CColonia.Text.Trim)
            cm.Parameters.AddWithValue("@Estado", Val(CEstado.SelectedItem.Value))
            cm.Parameters.AddWithValue("@Ciudad", CCiudad.Text.Trim)
            cm.Parameters.AddWithValue("@CodigoPostal", CCodigoPostal.Text.Trim)
            cm.Parameters.AddWithValue("@Telefono", CTelefono.Text.Trim)
            cm.Parameters.AddWithValue("@Fax", CFax.Text.Trim)
            cm.Parameters.AddWithValue("@CURP", CCURP.Text.Trim)
            cm.Parameters.AddWithValue("@Email", CEmail.Text.Trim)
            cm.Parameters.AddWithValue("@CodAccesoRem", CCodAccesoRem.Text.Trim)
            cm.CommandText = sCommand
            NumEmpresa = CInt(cm.ExecuteScalar)
            sCommand = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) Values (@NumUsuario, @NumEmpresa, @Descripcion)"
            cm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cm.Parameters.AddWithValue("@NumEmpresa", NumEmpresa)
            cm.Parameters.AddWithValue("@Descripcion", "Alta de Empresa: " & Left(CRazonSocial.Text, 42))
            cm.CommandText = sCommand
            cm.ExecuteNonQuery()
            tran.Commit()
        Catch
            tran.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=145&error=" + Codificar.QuitarCambioDeLinea(Err.Description, sCommand))
        End Try
        cn.Close()
        Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=" & Request("opcion") & "&idenvalidar=" & idenvalidar.Value)
    End Sub
</script>
<html><head><title>Alta de Empresa Esporadica</title></head>
<body><form id="forma" name="forma" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<table>
<tr><td>Alta de Empresa Esporadica</td><td>Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Label ID="LError" runat="server" Visible="False" ForeColor="Red" /></td></tr>
<tr><td>Razon Social</td><td><asp:TextBox ID="CRazonSocial" runat="server" />
<asp:RequiredFieldValidator ID="VRazonSocial" runat="server" ControlToValidate="CRazonSocial" ErrorMessage="*" /></td></tr>
<tr><td>Nombre Corto</td><td><asp:TextBox ID="CSiglas" runat="server" />
<asp:RequiredFieldValidator ID="VSiglas" runat="server" ControlToValidate="CSiglas" ErrorMessage="*" /></td></tr>
<tr><td>RFC</td><td><asp:TextBox ID="CRFC" runat="server" MaxLength="13" /> <asp:TextBox ID="CRFC2" runat="server" MaxLength="5" />
<asp:RequiredFieldValidator ID="VRFC" runat="server" ControlToValidate="CRFC" ErrorMessage="*" /></td></tr>
<tr><td>CURP</td><td><asp:TextBox ID="CCURP" runat="server" /></td></tr>
<tr><td>Direccion</td><td><asp:TextBox ID="CDireccion" runat="server" /></td></tr>
<tr><td>Colonia</td><td><asp:TextBox ID="CColonia" runat="server" /></td></tr>
<tr><td>Ciudad</td><td><asp:TextBox ID="CCiudad" runat="server" /></td></tr>
<tr><td>Estado</td><td><asp:DropDownList ID="CEstado" runat="server" /></td></tr>
<tr><td>Codigo Postal</td><td><asp:TextBox ID="CCodigoPostal" runat="server" /></td></tr>
<tr><td>Telefono</td><td><asp:TextBox ID="CTelefono" runat="server" /></td></tr>
<tr><td>Fax</td><td><asp:TextBox ID="CFax" runat="server" /></td></tr>
<tr><td>E-mail</td><td><asp:TextBox ID="CEmail" runat="server" /></td></tr>
<tr><td>Cod. Acceso Remoto</td><td><asp:TextBox ID="CCodAccesoRem" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" OnClick="BtnAceptar_Click" />
<input type="button" value="Cancelar" onclick="location='/privivan/facturacion/listar_empresas_factura.aspx?opcion=<%= Server.UrlEncode(Request("opcion")) %>';" /></td></tr>
</table>
</form></body></html>
