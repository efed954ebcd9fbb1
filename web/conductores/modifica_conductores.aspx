<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Data" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' Modificación masiva de los conductores de una empresa (listar_empresas_conductor con opcion=32 y M=1): los
    ' conductores marcados toman los datos que se den (departamento, estado, disponible, carga máxima, caducidad);
    ' lo que se deja en blanco no cambia. Una línea de bitácora por conductor.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim NuevoUsuario As New ClassSelvoto
        Select Case NuevoUsuario.Permiso(Application("Conexion"), Session("idenvalidar"), CInt(Val(Request("opcion"))))
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Modificar Conductor"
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
            Dim Sql As String = "Select NumEmpresa, RazonSocial, Siglas From TEmpresas Where NumEmpresa = @NumEmpresa"
            Try
                Using cn As New SqlConnection(CStr(Application("Conexion")))
                    Dim cmd As New SqlCommand(Sql, cn)
                    cmd.Parameters.AddWithValue("@NumEmpresa", Val(Request("NumEmpresa")))
                    cn.Open()
                    Dim dr As SqlDataReader = cmd.ExecuteReader
                    dr.Read()
                    CNumEmpresa.Text = dr("NumEmpresa")
                    CRazonSocial.Text = dr("RazonSocial")
                    CSiglas.Text = dr("Siglas")
                    dr.Close()
                End Using
                Llenar(CNumDepto, "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = @NumEmpresa Order by Descripcion", "NumDepto")
                Llenar(CEstadoOper, "Select EstadoOper, Descripcion From TTEstadoOper", "EstadoOper")
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + Request("NumEmpresa") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            BtnCambiarEmpresa.Attributes("onclick") = "location='/privivan/conductores/listar_empresas_conductor.aspx?opcion=32&M=1';"
            DoDataBind()
        End If
    End Sub

    Sub Llenar(ByVal Lista As ListControl, ByVal Sql As String, ByVal Valor As String)
        Dim Datos As New DataTable
        Using Ad As New SqlDataAdapter(Sql, CStr(Application("Conexion")))
            Ad.SelectCommand.Parameters.AddWithValue("@NumEmpresa", Val(Request("NumEmpresa")))
            Ad.Fill(Datos)
        End Using
        Lista.DataTextField = "Descripcion"
        Lista.DataValueField = Valor
        Lista.DataSource = Datos
        Lista.DataBind()
        Lista.Items.Insert(0, New ListItem("", ""))
    End Sub

    Sub DoDataBind()
        Dim Sql As String = "Select NumConductor, EstadoOper, SobreNombre, Nombre, CreditoMax, CargaMax, Identificador, Depto=(Select Descripcion From TDeptos Where NumDepto = TConductores.NumDepto) " & _
                            "From TConductores Where NumEmpresa = @NumEmpresa and Nombre <> 'BORRADO.' Order by Nombre"
        Dim ds As New DataSet
        Try
            Using da As New SqlDataAdapter(Sql, CStr(Application("Conexion")))
                da.SelectCommand.Parameters.AddWithValue("@NumEmpresa", Val(Request("NumEmpresa")))
                da.Fill(ds, "TConductores")
            End Using
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        DatosConductor.DataSource = ds.Tables("TConductores").DefaultView
        DatosConductor.DataBind()
    End Sub

    Sub BtnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim cn As SqlConnection = Nothing, tr As SqlTransaction = Nothing, cmd As New SqlCommand, Sql As String = ""
        If Request.Form("Sel") = "" Then
            Mensaje.alert("Marque los Conductores a Modificar")
            DoDataBind()
            Exit Sub
        End If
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
        Try
            ' Un dato en blanco deja el de cada conductor.
            Sql = "Set DateFormat dmy Update TConductores Set " & _
                  "NumDepto = CASE WHEN @NumDepto = '' THEN NumDepto ELSE Convert(int, @NumDepto) END, " & _
                  "EstadoOper = CASE WHEN @EstadoOper = '' THEN EstadoOper ELSE Convert(int, @EstadoOper) END, " & _
                  "CreditoMax = CASE WHEN @CreditoMax = '' THEN CreditoMax ELSE Convert(numeric(18,4), @CreditoMax) END, " & _
                  "CargaMax = CASE WHEN @CargaMax = '' THEN CargaMax ELSE Convert(numeric(18,4), @CargaMax) END, " & _
                  "FechaCaducidad = CASE WHEN @FechaCaducidad = '' THEN FechaCaducidad ELSE Convert(datetime, @FechaCaducidad) END " & _
                  "Where NumConductor = @NumConductor and NumEmpresa = @NumEmpresa " & _
                  "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) Select @NumUsuario, @NumEmpresa, 'Modificacion Masiva de Conductor: ' + Left(Nombre, 30) From TConductores Where NumConductor = @NumConductor and NumEmpresa = @NumEmpresa"
            cmd.CommandText = Sql
            cmd.Parameters.AddWithValue("@NumDepto", CNumDepto.SelectedValue)
            cmd.Parameters.AddWithValue("@EstadoOper", CEstadoOper.SelectedValue)
            cmd.Parameters.AddWithValue("@CreditoMax", CCreditoMax.Text.Trim)
            cmd.Parameters.AddWithValue("@CargaMax", CCargaMax.Text.Trim)
            cmd.Parameters.AddWithValue("@FechaCaducidad", CFechaCaducidad.Text.Trim)
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmd.Parameters.Add("@NumConductor", SqlDbType.Int)
            For Each NumConductor As String In Split(Request.Form("Sel"), ",")
                cmd.Parameters("@NumConductor").Value = Val(NumConductor)
                cmd.ExecuteNonQuery()
            Next
            tr.Commit()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=242&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        cn.Close()
        Mensaje.alert("Operacion Completada con Exito")
        DoDataBind()
    End Sub
</script>
<html><head><title>Conductores</title></head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input type="hidden" id="idenvalidar" runat="server" />
<input type="hidden" id="idenvalidar2" runat="server" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center">Modificacion Masiva de Conductores</td><td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
<tr><td colspan="2">Empresa: <asp:Label ID="CSiglas" runat="server" /> <asp:Label ID="CRazonSocial" runat="server" />
<input id="BtnCambiarEmpresa" type="button" value="Cambiar Empresa" runat="server" /></td></tr>
</table>
<table>
<tr><td>Departamento</td><td><asp:DropDownList ID="CNumDepto" runat="server" /></td>
<td>Estado</td><td><asp:DropDownList ID="CEstadoOper" runat="server" /></td></tr>
<tr><td>Credito Maximo</td><td><asp:TextBox ID="CCreditoMax" runat="server" />
<asp:RangeValidator ID="RECreditoMax" runat="server" ControlToValidate="CCreditoMax" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td>
<td>Carga Maxima</td><td><asp:TextBox ID="CCargaMax" runat="server" />
<asp:RangeValidator ID="RECargaMax" runat="server" ControlToValidate="CCargaMax" Type="Double" MinimumValue="0" MaximumValue="999999999" ErrorMessage="*" /></td></tr>
<tr><td>Fecha de Caducidad</td><td><asp:TextBox ID="CFechaCaducidad" runat="server" />
<asp:CompareValidator ID="REFechaCaducidad" runat="server" ControlToValidate="CFechaCaducidad" Operator="DataTypeCheck" Type="Date" ErrorMessage="*" /></td>
<td colspan="2"><asp:Button ID="BtnAceptar" runat="server" Text="Aceptar" OnClick="BtnAceptar_Click" /></td></tr>
</table>
<asp:DataGrid ID="DatosConductor" runat="server" AutoGenerateColumns="False" Width="100%" EnableViewState="False">
<Columns>
<asp:TemplateColumn HeaderText="Sel"><ItemTemplate><input type="checkbox" name="Sel" value="<%# Eval("NumConductor") %>" /></ItemTemplate></asp:TemplateColumn>
<asp:BoundColumn DataField="NumConductor" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoOper" HeaderText="Edo."></asp:BoundColumn>
<asp:BoundColumn DataField="SobreNombre" HeaderText="Nombre Corto"></asp:BoundColumn>
<asp:BoundColumn DataField="Nombre" HeaderText="Nombre"></asp:BoundColumn>
<asp:BoundColumn DataField="Depto" HeaderText="Depto."></asp:BoundColumn>
<asp:BoundColumn DataField="CreditoMax" HeaderText="Disponible" DataFormatString="{0:c}"></asp:BoundColumn>
<asp:BoundColumn DataField="CargaMax" HeaderText="Carga Maxima"></asp:BoundColumn>
<asp:BoundColumn DataField="Identificador" HeaderText="Identificador"></asp:BoundColumn>
</Columns>
</asp:DataGrid>
</form></body></html>
