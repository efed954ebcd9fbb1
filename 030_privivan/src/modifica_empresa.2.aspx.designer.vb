Option Strict On
Option Explicit On

Partial Public Class modifica_empresa
    Inherits System.Web.UI.Page


End Class
