<%@ Page Language="VB" AutoEventWireup="true" %>
<%@ Register TagPrefix="uc1" Namespace="BunnyBear" Assembly="msgBox" %>
<%@ Import Namespace="privivan" %>
<%@ Import Namespace="System.Data" %>
<%@ Import Namespace="System.Data.SqlClient" %>
<script runat="server">
    ' Conductores de una empresa (de listar_empresas_conductor), como listar_vehiculos lo hace con sus vehículos:
    ' buscar (o leer la tarjeta), dar de baja (31), suspender / activar (33) o ir a la consulta (34), la
    ' modificación (32) o el presupuesto (93) de uno; el botón Alta abre alta_conductor. La opción viene en la liga.
    ' Con Solo=1 en la liga (de listar_solo_conductores, la búsqueda de conductor de listar_empresas_conductor, como
    ' listar_solo_vehiculos) es la misma lista sobre los conductores de todas las empresas, sin la empresa.
    Dim Solo As Boolean

    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Solo = (Request.QueryString("Solo") = "1")
        Try 'Validar Liga
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), TipoIdentificador.DeUsoUnico)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim NuevoUsuario As New ClassSelvoto
        Select Case NuevoUsuario.Permiso(Application("Conexion"), Session("idenvalidar"), CInt(Val(Request("opcion"))))
            Case 0 'Error de conexion
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Error de Privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Select Case Request("opcion")
                    Case "31"
                        Session("mensaje2") = "Privilegio Denegado: Baja Conductor"
                        Session("mensaje3") = "Opcion: Eliminar Conductor/Vehiculo"
                    Case "34"
                        Session("mensaje2") = "Privilegio Denegado: Consulta Conductor"
                        Session("mensaje3") = "Opcion: Consultar Conductor/Vehiculo"
                    Case "32"
                        Session("mensaje2") = "Privilegio Denegado: Modificar Conductor"
                        Session("mensaje3") = "Opcion: Editar Conductor/Vehiculo"
                    Case "93"
                        Session("mensaje2") = "Privilegio Denegado: Presupuesto Conductor"
                        Session("mensaje3") = "Opcion: Cambiar Presupuesto Disponible"
                    Case "33"
                        Session("mensaje2") = "Privilegio Denegado: Suspender/Activar Conductor"
                        Session("mensaje3") = "Opcion: Suspender Conductor/Vehiculo"
                End Select
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1 'Permiso Concedido
                LUsuario.Text = NuevoUsuario.SobreNombre
                CNumUsuario.Text = NuevoUsuario.NumUsuario
                Select Case Request("opcion")
                    Case "31"
                        Titulo.Text = "Baja de Conductores"
                    Case "34"
                        Titulo.Text = "Consulta de Conductores"
                    Case "32"
                        Titulo.Text = "Modificacion de Conductores"
                    Case "93"
                        Titulo.Text = "Presupuesto Disponible de Conductores"
                    Case "33"
                        Titulo.Text = "Suspender/Activar Conductores"
                End Select
                BtnCambiarEmpresa.Attributes("onclick") = "location='/privivan/conductores/listar_empresas_conductor.aspx?opcion=" & Val(Request("opcion")) & "';"
            Case 2 'No es una sesion Concurrente
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        If Not Page.IsPostBack Then
            Session("Sql") = "Select NumConductor, Identificador, NumEmpresa, EstadoOper, SobreNombre, Nombre, CreditoMax, UnidadDeSaldo, TipoSaldo, " & _
                  "Depto=(Select Descripcion From TDeptos Where NumDepto = TConductores.NumDepto), Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TConductores.NumEmpresa) " & _
                  "From TConductores Where Nombre <> 'BORRADO.' and (NumEmpresa = @NumEmpresa or @Solo = 1) and " & _
                  "(Identificador like '%' + @Busqueda + '%' or SobreNombre like '%' + @Busqueda + '%' or Nombre like '%' + @Busqueda + '%') Order by Nombre"
            DoDataBind(Session("Sql"))
            If Not Solo Then
                '****************************************** Datos de la Empresa ******************************************
                Dim Sql As String = "Select NumEmpresa, RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @NumEmpresa"
                Try
                    Using cn As New SqlConnection(CStr(Application("Conexion")))
                        Dim cmd As New SqlCommand(Sql, cn)
                        cmd.Parameters.AddWithValue("@NumEmpresa", Val(Request("NumEmpresa")))
                        cmd.CommandTimeout = Variables.TimeOutCommand
                        cn.Open()
                        Dim dr As SqlDataReader = cmd.ExecuteReader
                        dr.Read()
                        CNumEmpresa.Text = dr.Item("NumEmpresa")
                        CRazonSocial.Text = dr.Item("RazonSocial")
                        CSiglas.Text = dr.Item("Siglas")
                        CRFC.Text = dr.Item("RFC")
                        dr.Close()
                    End Using
                Catch
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + Request("NumEmpresa") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
            End If
            If Not (Session("CBusqueda2") = "") Then CBusqueda2.Text = Session("CBusqueda2")
            CBusqueda2.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscarConductor');")
        End If
        BtnAlta.Visible = Not Solo
        Table2.Visible = Not Solo
    End Sub

    Sub DoDataBind(ByVal Sql As String)
        Dim ds As New DataSet
        Try
            Using da As New SqlDataAdapter(Sql, CStr(Application("Conexion")))
                da.SelectCommand.Parameters.AddWithValue("@NumEmpresa", Val(Request("NumEmpresa")))
                da.SelectCommand.Parameters.AddWithValue("@Solo", If(Solo, 1, 0))
                da.SelectCommand.Parameters.AddWithValue("@Busqueda", Convert.ToString(Session("CBusqueda2")))
                da.Fill(ds, "TConductores")
            End Using
            DatosConductor.DataSource = ds.Tables("TConductores").DefaultView
            DatosConductor.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        For Each Renglon As DataGridItem In DatosConductor.Items
            If Request("opcion") = "31" Or Request("opcion") = "33" Then Renglon.Cells(6).Attributes("onclick") = "document.forma.Avance.value=0;"
            If Request("opcion") = "93" And Renglon.Cells(9).Text = "2" Then Renglon.Cells(6).Enabled = False
            If Renglon.Cells(8).Text = "0" Then
                Renglon.Cells(4).Text = FormatCurrency(Renglon.Cells(4).Text)
            Else
                Renglon.Cells(4).Text = FormatNumber(Renglon.Cells(4).Text) & " lt"
            End If
            If Renglon.Cells(9).Text = "2" Then
                Renglon.Cells(4).Text = "Carga Libre"
                Renglon.Cells(4).Font.Bold = True
            End If
            If Renglon.Cells(1).Text = "0" Then
                Renglon.BackColor = Drawing.Color.Red
                Renglon.ForeColor = Drawing.Color.White
            End If
        Next
    End Sub

    Sub DatosConductor_PageIndexChanged(ByVal source As Object, ByVal e As DataGridPageChangedEventArgs)
        DatosConductor.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub

    Sub DatosConductor_ItemCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs)
        If e.Item.Cells(0).Text > "0" Then
            Dim Liga As String = "?tipo=" & If(Solo, "2", "1") & "&NumEmpresa=" & e.Item.Cells(10).Text & "&NumConductor=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString
            CNumEmpresa.Text = e.Item.Cells(10).Text
            CNumConductor.Text = e.Item.Cells(0).Text
            CNombre.Text = e.Item.Cells(3).Text
            Select Case Request("opcion")
                Case "31"
                    BajaConductor()
                Case "34", "32", "93"
                    Response.Redirect("/privivan/conductores/modifica_conductor.aspx" & Liga & "&opcion=" & Request("opcion"))
                Case "33"
                    SuspenderActivar()
            End Select
        End If
    End Sub

    Sub BtnBuscarConductor_Click(ByVal sender As Object, ByVal e As EventArgs)
        BuscarConductor()
    End Sub

    Sub BtnLeer_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            CBusqueda2.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), TipoIdentificador.Normal Or TipoIdentificador.Denegar)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=0&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        BuscarConductor()
    End Sub

    Sub BuscarConductor()
        Session("CBusqueda2") = CBusqueda2.Text
        DatosConductor.CurrentPageIndex = 0
        DoDataBind(Session("Sql"))
    End Sub

    Sub BajaConductor()
        Dim cn As SqlConnection = Nothing, tr As SqlTransaction = Nothing, cmd As New SqlCommand, Sql As String = ""
        Try
            cn = New SqlConnection(CStr(Application("Conexion")))
            cn.Open()
            tr = cn.BeginTransaction
            cmd.Connection = cn
            cmd.Transaction = tr
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        'Verificar Si Esta cargando
        Sql = "Select Count(*) as Cuantos From TPosCarga Where EstadoActual = 7 and NumConductor = @NumConductor"
        cmd.Parameters.AddWithValue("@NumConductor", CNumConductor.Text)
        cmd.CommandTimeout = Variables.TimeOutCommand
        cmd.CommandText = Sql
        If CInt(cmd.ExecuteScalar) > 0 Then
            tr.Rollback()
            cn.Close()
            Mensaje.alert("ESTE CONDUCTOR SE ENCUENTRA CARGANDO EN ESTE MOMENTO\n\nTERMINE LA VENTA Y VUELVA A INTERNTARLO")
            Exit Sub
        End If
        Try 'Borrar Conductor y liberar su identificador
            Sql = "Delete From TConductores Where NumConductor = @NumConductor " & _
                  "Update TIdentificadores set TLocalizacionId = @TLocalizacionId, NumProp = 0 Where NumProp = @NumConductor and TLocalizacionId = 5 " & _
                  "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) Values (@NumUsuario, @NumEmpresa, 'Baja de Conductor: ' + @Descripcion)"
            cmd.Parameters.AddWithValue("@TLocalizacionId", CLocalizacion.Value)
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            cmd.Parameters.AddWithValue("@Descripcion", Left(CNombre.Text, 42))
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()
            tr.Commit()
        Catch
            tr.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=202&ref=" + CNumConductor.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        cn.Close()
        DoDataBind(Session("Sql"))
        Avance.Value = "1"
    End Sub

    Sub SuspenderActivar()
        Dim Sql As String = "Declare @EstadoOper int " & _
            "Select @EstadoOper = EstadoOper From TConductores Where NumConductor = @NumConductor " & _
            "Update TConductores Set EstadoOper = CASE WHEN EstadoOper = 0 THEN 1 ELSE 0 END Where NumConductor = @NumConductor " & _
            "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) Values (" & _
            "@NumUsuario, @NumEmpresa, CASE WHEN @EstadoOper = 1 THEN 'Susp de Conductor:' ELSE 'Activar de Conductor:' END + @Descripcion)"
        Try
            Using cn As New SqlConnection(CStr(Application("Conexion")))
                Dim cmd As New SqlCommand(Sql, cn)
                cmd.Parameters.AddWithValue("@NumConductor", CNumConductor.Text)
                cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                cmd.Parameters.AddWithValue("@Descripcion", Left(CNombre.Text, 41))
                cmd.CommandTimeout = Variables.TimeOutCommand
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
            Mensaje.alert("Operacion Completada con Exito")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumConductor.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        DoDataBind(Session("Sql"))
        Avance.Value = "1"
    End Sub

    Sub BtnAlta_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("/privivan/conductores/alta_conductor.aspx?NumEmpresa=" & CNumEmpresa.Text)
    End Sub
</script>
<html>
<head>
<title>Conductores</title>
<script type="text/javascript">
function submitbuscar(boton) {
    if (window.event && window.event.keyCode == 13) { window.event.returnValue = false; document.getElementById(boton).click(); }
}
</script>
</head>
<body>
<uc1:msgBox id="Mensaje" runat="server"></uc1:msgBox>
<form id="forma" name="forma" runat="server">
<input id="idenvalidar" type="hidden" name="idenvalidar" runat="server" />
<input id="idenvalidar2" type="hidden" name="idenvalidar2" runat="server" />
<input id="Avance" type="hidden" name="Avance" runat="server" />
<input id="CLocalizacion" type="hidden" name="CLocalizacion" value="1" runat="server" />
<asp:TextBox ID="CNumEmpresa" runat="server" Visible="False" />
<asp:TextBox ID="CNumConductor" runat="server" Visible="False" />
<asp:TextBox ID="CNombre" runat="server" Visible="False" />
<asp:TextBox ID="CNumUsuario" runat="server" Visible="False" />
<table width="100%">
<tr><td align="center"><asp:Label ID="Titulo" runat="server" /></td>
<td align="right">Usuario: <asp:Label ID="LUsuario" runat="server" /></td></tr>
</table>
<table id="Table2" runat="server" width="100%">
<tr><td>Empresa: <asp:Label ID="CSiglas" runat="server" /> <asp:Label ID="CRazonSocial" runat="server" /> RFC: <asp:Label ID="CRFC" runat="server" />
<input id="BtnCambiarEmpresa" type="button" value="Cambiar Empresa" runat="server" /></td></tr>
</table>
<table width="100%">
<tr><td>Conductor: <asp:TextBox ID="CBusqueda2" runat="server" />
<asp:Button ID="BtnLeer" runat="server" Text="Leer" OnClick="BtnLeer_Click" />
<asp:Button ID="BtnBuscarConductor" runat="server" Text="Buscar" OnClick="BtnBuscarConductor_Click" />
<asp:Button ID="BtnAlta" runat="server" Text="Alta" OnClick="BtnAlta_Click" /></td></tr>
</table>
<asp:DataGrid ID="DatosConductor" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20" Width="100%"
 OnItemCommand="DatosConductor_ItemCommand" OnPageIndexChanged="DatosConductor_PageIndexChanged">
<Columns>
<asp:BoundColumn DataField="NumConductor" HeaderText="No."></asp:BoundColumn>
<asp:BoundColumn DataField="EstadoOper" HeaderText="Edo."></asp:BoundColumn>
<asp:BoundColumn DataField="SobreNombre" HeaderText="Nombre Corto"></asp:BoundColumn>
<asp:BoundColumn DataField="Nombre" HeaderText="Nombre"></asp:BoundColumn>
<asp:BoundColumn DataField="CreditoMax" HeaderText="Disponible"></asp:BoundColumn>
<asp:BoundColumn DataField="Depto" HeaderText="Depto."></asp:BoundColumn>
<asp:ButtonColumn Text="Elegir" CommandName="Edit"></asp:ButtonColumn>
<asp:BoundColumn DataField="Identificador" HeaderText="Identificador"></asp:BoundColumn>
<asp:BoundColumn DataField="UnidadDeSaldo" HeaderText="Unidad"></asp:BoundColumn>
<asp:BoundColumn DataField="TipoSaldo" HeaderText="Tipo Saldo"></asp:BoundColumn>
<asp:BoundColumn DataField="NumEmpresa" HeaderText="Empresa"></asp:BoundColumn>
<asp:BoundColumn DataField="Siglas" HeaderText="Siglas"></asp:BoundColumn>
</Columns>
<PagerStyle Mode="NumericPages"></PagerStyle>
</asp:DataGrid>
</form>
</body>
</html>
