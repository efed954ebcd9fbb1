<%@ Page Language="vb" AutoEventWireup="false" CodeFile="verificar_producto_desde_selvoto.aspx.vb" Inherits="privivan.verificar_producto_desde_selvoto" %>
