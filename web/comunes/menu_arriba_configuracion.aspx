<%@ Page Language="VB" AutoEventWireup="false" Inherits="ASP.comunes_menu_arriba_configuracion_aspx" %>
