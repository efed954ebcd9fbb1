<%@ Page Language="vb" AutoEventWireup="false" Inherits="privivan.actualizar_folio_CR2" %>
