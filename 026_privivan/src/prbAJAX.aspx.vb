' Shows the server's current date and time in the label whenever the button is clicked.
Partial Public Class prbAJAX

    Inherits System.Web.UI.Page

    Protected Sub btnFecha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFecha.Click
        lblNow.Text = Now.ToString
    End Sub

End Class
