' Shows the server's current local date and time in a label whenever the button is clicked.
Imports Microsoft.VisualBasic

Partial Class controles_control_pos_carga2
    Inherits System.Web.UI.UserControl

    Protected Sub btnFecha_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFecha.Click
        ' Formatted with the current culture's default date and time pattern.
        lblNow.Text = Now.ToString()

    End Sub

End Class
