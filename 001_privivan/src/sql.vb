''' <summary>
''' Abstract ASP.NET Page subclass that adds no members of its own.
''' </summary>
Public MustInherit Class sql
    Inherits System.Web.UI.Page

End Class
