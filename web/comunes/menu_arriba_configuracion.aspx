<%@ Page Language="VB" AutoEventWireup="false" CodeFile="menu_arriba_configuracion.aspx.vb" Inherits="ASP.comunes_menu_arriba_configuracion_aspx" %>
