<%@ Page Language="VB" ClassName="comunes_menu_arriba_configuracion_pagina" AutoEventWireup="false" Inherits="ASP.comunes_menu_arriba_configuracion_aspx" %>
