Imports System.Data.OleDb
Imports System.Web
Imports AccesoBD
Imports System.Web.HttpUtility

Partial Class comprobante_presupuesto
    Inherits System.Web.UI.Page

End Class
