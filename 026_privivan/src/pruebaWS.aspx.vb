' Code-behind for the page. Clicking the button asks ReportesPDF to create a PDF at a fixed path
' with fixed numeric arguments. Two handlers print unrecognized XML nodes and attributes to the
' console, and Page_Load is empty.
Imports System.Xml
Imports System.Xml.Serialization

Partial Public Class pruebaWS
    Inherits System.Web.UI.Page

    Protected Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        ReportesPDF.CrearArchivoPDF("D:\SistemasFennotra\VS2008\selvoto\www\privivan\temporales\fax.pdf", 395242, 2, 7787, 3170, 1)
    End Sub


    ''' <summary>
    ''' Matches XmlSerializer's UnknownNode event signature and prints the node's name and text,
    ''' separated by a tab.
    ''' </summary>
    Private Sub serializer_UnknownNode(ByVal sender As Object, ByVal e As XmlNodeEventArgs)
        Console.WriteLine(("Unknown Node:" + e.Name + vbTab + e.Text))
    End Sub

    Private Sub serializer_UnknownAttribute(ByVal sender As Object, ByVal e As XmlAttributeEventArgs)
        Dim attr As System.Xml.XmlAttribute = e.Attr
        Console.WriteLine(("Unknown attribute " + attr.Name + "='" + attr.Value + "'"))
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
End Class
