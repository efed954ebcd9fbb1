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

    ' Under Mono the form of a page with validators renders only the validators' onsubmit and drops its own (the
    ' subm() that selects the lists the code reads): as on .NET, the form's onsubmit runs inside WebForm_OnSubmit.
    Sub Application_PreRequestHandlerExecute(ByVal sender As Object, ByVal e As EventArgs)
        Dim Pagina As UI.Page = TryCast(Context.Handler, UI.Page)
        If Pagina Is Nothing Then Return
        AddHandler Pagina.PreRenderComplete, Sub()
                                                 Dim Forma As UI.HtmlControls.HtmlForm = Pagina.Form
                                                 If Forma Is Nothing OrElse Forma.Attributes("onsubmit") Is Nothing Then Return
                                                 Pagina.ClientScript.RegisterOnSubmitStatement(GetType(UI.HtmlControls.HtmlForm), "OnSubmitScript", Forma.Attributes("onsubmit"))
                                                 Forma.Attributes.Remove("onsubmit")
                                             End Sub
    End Sub
</script>
