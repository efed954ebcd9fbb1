' Stand-in for the outside message-box control (assembly msgBox): the page calls alert(texto) and the
' message is shown to the user, as a browser alert, when the page renders.
Namespace BunnyBear
    Public Class msgBox
        Inherits System.Web.UI.WebControls.WebControl

        Private Mensajes As New List(Of String)

        Public Sub alert(ByVal Texto As String)
            Mensajes.Add(Texto)
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            For Each Texto As String In Mensajes
                writer.Write("<script type=""text/javascript"">alert(" & HttpUtility.JavaScriptStringEncode(Texto, True) & ");</script>")
            Next
        End Sub
    End Class
End Namespace

Namespace LorleVel
    Public Class msgBox
        Inherits BunnyBear.msgBox
    End Class
End Namespace
