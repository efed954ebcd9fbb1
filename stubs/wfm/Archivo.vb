' Stand-in for the outside Windows program /privivan/radecexe/wfm.dll: its call Archivo?archivo=<path> sends the
' user the file that a page has just written at that path (as the pages pass it: Server.MapPath with "/"); only
' files of the web application's folder are sent.
' web.config serves this handler at /privivan/radecexe/wfm.dll/Archivo.
Namespace wfm
    Public Class Archivo
        Implements IHttpHandler

        Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
            Get
                Return True
            End Get
        End Property

        Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
            Dim Ruta As String = context.Request("archivo")
            If String.IsNullOrEmpty(Ruta) OrElse Not IO.File.Exists(Ruta) OrElse
               Not IO.Path.GetFullPath(Ruta).StartsWith(IO.Path.GetFullPath(HttpRuntime.AppDomainAppPath)) Then
                context.Response.StatusCode = 404
                context.Response.Write("No existe el archivo " & HttpUtility.HtmlEncode(Ruta))
                Return
            End If
            context.Response.ContentType = "application/octet-stream"
            context.Response.AddHeader("Content-Disposition", "attachment; filename=" & IO.Path.GetFileName(Ruta))
            context.Response.WriteFile(Ruta)
        End Sub
    End Class
End Namespace
