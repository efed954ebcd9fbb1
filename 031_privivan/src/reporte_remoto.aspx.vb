Imports CrystalDecisions.CrystalReports.Engine


Partial Class reporte_remoto
    Inherits System.Web.UI.Page

End Class
