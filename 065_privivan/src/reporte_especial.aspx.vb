Imports System.Data.SqlClient
Partial Class reporte_especial
    Inherits System.Web.UI.Page

End Class
