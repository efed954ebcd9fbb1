Imports privivan
Imports System.Web.UI

Namespace Global.ASP
Partial Public Class abrir_coves_aspx
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
        ' The base Render is never called, so these writes are the whole output.
        ' Head of the form that posts the station's session to COVES (its address: appSetting "COVES" of web.config).
        writer.Write("<html>" & vbCrLf & "<body onload=""document.forms[0].submit();"">" & vbCrLf & "    <form method=""post"" action=""" & System.Web.Configuration.WebConfigurationManager.AppSettings("COVES") & """>" & vbCrLf & "        <input type=""hidden"" name=""IDSession"" value=""")
        writer.Write(Session("IDSession"))
        writer.Write(""" />" & vbCrLf & "    </form>" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

End Class
End Namespace
