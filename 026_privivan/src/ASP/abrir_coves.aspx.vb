Imports privivan
Imports System.Web.UI

Namespace Global.ASP
Partial Public Class abrir_coves_aspx
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        ' The base Render is never called, so these two writes are the whole output.
        writer.Write(Session("IDSession"))
        writer.Write(""" />" & vbCrLf & "    </form>" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

End Class
End Namespace
