' Routes the page's accept-button click straight to ActualizarEmpresa, passing no event data.
Partial Public Class modifica_empresa
    Inherits System.Web.UI.Page

    Private Sub BtnAceptar_Click(sender As Object, e As EventArgs) Handles BtnAceptar.Click
        ActualizarEmpresa()
    End Sub

End Class
