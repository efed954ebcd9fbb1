<%@ Application ClassName="privivan_global" Inherits="ASP.global_asax" Language="VB" %>
<script runat="server">
    ' Under Mono a thread of the pool keeps, from an earlier request, the stack mark above which a ThreadAbortException
    ' is raised again at the end of a Catch: a Catch below it keeps the abort of Response.Redirect / Response.End and
    ' the page runs on past the Redirect. Mono clears that mark when an abort is reset, so each request begins with one,
    ' and Response.Redirect and Response.End end the request as on .NET.
    Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Threading.Thread.CurrentThread.Abort()
        Catch ex As Threading.ThreadAbortException
            Threading.Thread.ResetAbort()
        End Try
    End Sub
</script>
