' Page class whose Load handler, wired through Handles, performs no work.
Partial Class comunes_subir_vellaro0
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
         
    End Sub

End Class
