Option Strict On
Option Explicit On

Imports privivan
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
Partial Public Class reportes_repgasolinera_reporte_gasolinera_aspx

    '''<summary>
    '''Control forma.
    '''</summary>
    '''<remarks>
    '''Campo generado automáticamente.
    '''Para modificarlo, mueva la declaración del campo del archivo del diseñador al archivo de código subyacente.
    '''</remarks>
    Protected WithEvents forma As HtmlForm
End Class
End Namespace
