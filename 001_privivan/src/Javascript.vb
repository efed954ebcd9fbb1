''' <summary>
''' Registers a startup script that focuses the element with the given client id in the browser, but
''' only if that element exists.
''' </summary>
Public Module Javascript
	Public Sub SetFocusControl(ByVal ControlName As String, ByVal Pagina As System.Web.UI.Page)
		Dim scriptFocus As String
		scriptFocus = "<script language=""javascript"">" & _
			"  var control = document.getElementById(""" & ControlName & """);" & _
			"  if( control != null ){control.focus();}" & _
			"</script>"
		Pagina.ClientScript.RegisterStartupScript(Pagina.GetType, "Focus", scriptFocus)
	End Sub
End Module
