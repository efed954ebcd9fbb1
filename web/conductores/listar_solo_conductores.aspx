<%@ Page Language="VB" AutoEventWireup="true" %>
<script runat="server">
    ' Conductores de todas las empresas (de la búsqueda de conductor de listar_empresas_conductor): la lista de
    ' listar_conductores con Solo=1 en la liga, que se pasa entera.
    Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect("/privivan/conductores/listar_conductores.aspx?Solo=1&" & Request.ServerVariables("QUERY_STRING"))
    End Sub
</script>
