''' <summary>
''' Takes a single uploaded file from the Archivo input. On accept, the browser-supplied name is cut
''' down to its last path part, its final extension is checked against a list of refused types, its
''' size is checked against 1 MB, and the file is saved in the application's temporales folder.
''' Every outcome, whether refusal, error or success, is written to Label1, and the page swaps the
''' upload panel for the result panel. Button1 swaps the panels back for another upload.
''' </summary>
Public Class subirarchivo2
    Inherits System.Web.UI.Page

    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents Archivo As System.Web.UI.HtmlControls.HtmlInputFile
    Protected WithEvents BtnAceptar As System.Web.UI.WebControls.Button
    Protected WithEvents BtnCancelar As System.Web.UI.WebControls.Button
    Protected WithEvents PanelCargar As System.Web.UI.WebControls.Panel
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    Protected WithEvents PanelCargado As System.Web.UI.WebControls.Panel
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

    Protected idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "


#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
       
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Label1.Text = ""
        Dim rutaArchivo As String
        ' The path is built before the Try so the catch can remove it from the error text.
        ' GetFileName keeps only the name part of what the browser sent, so "C:\docs\a.txt"
        ' becomes "a.txt".
        rutaArchivo = Server.MapPath("/privivan/temporales/") + "\" + System.IO.Path.GetFileName(Archivo.PostedFile.FileName)
        Try

            Dim lista As Array
            ' Trailing dots and spaces are trimmed before the split, so "Informe.ASPX. " is
            ' checked as "aspx". The last piece is taken as the extension, and a name with no dot
            ' is checked as a whole.
            lista = LCase(System.IO.Path.GetFileName(Archivo.PostedFile.FileName)).TrimEnd(". ".ToCharArray()).Split(".")
            If Array.IndexOf(New String() {"exe", "com", "bat", "sys", "dll", "inf", "ini", "asp", "aspx", "asa", "asax", "ascx", "ashx", "asmx", "axd", "cer", "cdx", "config", "cshtml", "vbhtml", "master", "rem", "soap", "svc", "shtml", "shtm", "stm", "idc", "htr", "php", "pl", "cgi", "jsp", "cs", "vb", "resx", "licx", "xamlx", "ps1", "vbs"}, CStr(lista(UBound(lista)))) >= 0 Then
                Label1.Text = "Tipo de Archivo no Permitido"
            Else
                ' 1048576 bytes is 1 MB. A 1572864-byte file is refused and reported as 1.50MB.
                If Archivo.PostedFile.ContentLength > 1048576 Then
                    Label1.Text = "El Archivo sobrepasa el tamaño Permitido que es de 1MB" + "<br /><br />El Tamaño de el Archivo es " + FormatNumber(Archivo.PostedFile.ContentLength / 1048576, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) + "MB"
                Else
                    Archivo.PostedFile.SaveAs(rutaArchivo)
                End If
            End If
        Catch ex As Exception
            Label1.Text = Err.Description
            ' Removes the full server path from the exception message before it is shown.
            Label1.Text = Replace(Label1.Text, rutaArchivo, "")
            Label1.ForeColor = Drawing.Color.Red
        End Try
       
        ' Label1 was cleared at the start, so empty text here means there was no refusal and no
        ' exception.
        If Label1.Text = "" Then
            Label1.Text = "Archivo Cargado"
            Label1.ForeColor = Drawing.Color.Black
        End If

        PanelCargar.Visible = False
        PanelCargado.Visible = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PanelCargar.Visible = True
        PanelCargado.Visible = False
        Label1.Text = "CARGANDO..."
    End Sub

End Class
