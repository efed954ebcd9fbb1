' ASP.NET page class whose only own member is an empty constructor.
Imports System.Web.UI.HtmlControls

Partial Public Class modifica_empresa
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Adds no setup beyond what the base Page constructor does.
    ''' </summary>
    Public Sub New()
    End Sub


End Class
