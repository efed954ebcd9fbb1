Partial Public Class kiosco
    Inherits System.Web.UI.Page

End Class
