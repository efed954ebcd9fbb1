<%@ Page Language="vb" AutoEventWireup="false" CodeFile="actualizar_folio_CR2.aspx.vb" Inherits="privivan.actualizar_folio_CR2" %>
