<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.verificar_producto_desde_selvoto" %>
