' Builds the page's control tree in code. It adds literal HTML fragments, a head with an empty
' title, and a server form holding one button, each appended to the page in document order.
' FrameworkInitialize runs the base setup, then BuildControlTree, then request validation. Each
' Build function is called once from that chain. BuildButton1 and BuildForm1 also store their
' controls in the Button1 and form1 fields, which the code-behind uses. Auto-event wiring is
' turned off, so handlers must be attached through Handles clauses.
Imports privivan
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    Public Class pruebaws_aspx
        Inherits Global.privivan.pruebaWS
        Implements System.Web.SessionState.IRequiresSessionState

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/pruebaWS.aspx"
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                ' With False, Page_Load-style methods are not bound by name. The code-behind's
                ' Handles clauses do that binding instead.
                Return False
            End Get
        End Property

        Private Function BuildDocumentStart() As LiteralControl
            Return New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
        End Function

        Private Function BuildTitle() As HtmlTitle
            Return New HtmlTitle()
        End Function

        Private Function BuildHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim title As HtmlTitle = BuildTitle()
            ' Adding the title as a parsed child of the head makes it render inside the head
            ' element.
            DirectCast(head, IParserAccessor).AddParsedSubObject(title)
            Return head
        End Function

        Private Function BuildBodyStart() As LiteralControl
            Return New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
        End Function

        Private Function BuildFormStart() As LiteralControl
            Return New LiteralControl(vbCrLf & "    <div>" & vbCrLf & "            ")
        End Function

        Private Function BuildButton1() As Button
            Dim button As New Button()
            ' The field is set before the button joins the tree, so the code-behind's Handles
            ' Button1.Click binds to this instance.
            Me.Button1 = button
            ' The skin is applied before ID, Text and Width are set, so these explicit values
            ' override the skin's values.
            button.ApplyStyleSheetSkin(Me)
            button.ID = "Button1"
            button.Text = "Button"
            button.Width = New Unit(131.0, UnitType.Pixel)
            Return button
        End Function

        Private Function BuildFormEnd() As LiteralControl
            Return New LiteralControl(vbCrLf & "    </div>" & vbCrLf & "    <div>    " & vbCrLf & "    <object id=""myControl1"" name=""myControl1"" classid=""TC.dll#TC.Lid""" & vbCrLf & "    style=""width:100%; height:100%; background-color:ButtonFace; font-family:Arial; font-size:x-small"">" & vbCrLf & "    </object>" & vbCrLf & vbCrLf & "    </div>" & vbCrLf & "    ")
        End Function

        Private Function BuildForm1() As HtmlForm
            Dim form As New HtmlForm()
            Me.form1 = form
            form.ID = "form1"
            Dim parser As IParserAccessor = form
            ' The order of these three calls sets the render order: the opening div, then the
            ' button, then the closing markup with the object element.
            parser.AddParsedSubObject(BuildFormStart())
            parser.AddParsedSubObject(BuildButton1())
            parser.AddParsedSubObject(BuildFormEnd())
            Return form
        End Function

        Private Function BuildDocumentEnd() As LiteralControl
            Return New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Function

        Private Sub BuildControlTree(ByVal ctrl As pruebaws_aspx)
            ' Culture is set up before any child control is created.
            InitializeCulture()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(BuildDocumentStart())
            parser.AddParsedSubObject(BuildHead())
            parser.AddParsedSubObject(BuildBodyStart())
            parser.AddParsedSubObject(BuildForm1())
            parser.AddParsedSubObject(BuildDocumentEnd())
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            ' Runs only after the whole tree exists, and marks the request collections to be
            ' checked when they are later read.
            Request.ValidateInput()
        End Sub
    End Class
End Namespace
