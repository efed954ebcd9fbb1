Option Strict On
Option Explicit On

Imports privivan
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class facturacion_mantenimiento_facturas_reimpresion_factura_aspx
    Inherits privivan.reimpresion_factura
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/facturacion/mantenimiento_facturas/reimpresion_factura.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies As String() = New String(8) {}
            dependencies(0) = "~/facturacion/mantenimiento_facturas/reimpresion_factura.aspx"
            dependencies(1) = "~/facturacion/mantenimiento_facturas/factura.aspx.vb"
            dependencies(2) = "~/facturacion/mantenimiento_facturas/factura.aspx"
            dependencies(3) = "~/facturacion/mantenimiento_facturas/reimpresion_factura.aspx.vb"
            dependencies(4) = "~/comunes/menu_arriba_operacion.aspx"
            dependencies(5) = "~/comunes/arriba.asp"
            dependencies(6) = "~/comunes/sql.aspx"
            dependencies(7) = "~/comunes/sql.aspx.vb"
            dependencies(8) = "~/comunes/idents.asp"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        idenvalidar = hidden
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "idenvalidar"
        hidden.Name = "idenvalidar"
        Return hidden
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        idenvalidar2 = hidden
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "idenvalidar2"
        hidden.Name = "idenvalidar2"
        Return hidden
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        adaptador = hidden
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "adaptador"
        hidden.Name = "adaptador"
        Return hidden
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim hidden As HtmlInputHidden = New HtmlInputHidden()
        opcion = hidden
        CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
        hidden.ID = "opcion"
        hidden.Name = "opcion"
        Return hidden
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCDescripcionSerie() As TextBox
        Dim box As TextBox = New TextBox()
        CDescripcionSerie = box
        box.ApplyStyleSheetSkin(Me)
        box.ID = "CDescripcionSerie"
        box.Columns = 1
        box.Visible = False
        Return box
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldebug() As TextBox
        Dim box As TextBox = New TextBox()
        debug = box
        box.ApplyStyleSheetSkin(Me)
        box.ID = "debug"
        box.TextMode = TextBoxMode.MultiLine
        Return box
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim form As HtmlForm = New HtmlForm()
        forma = form
        form.ID = "forma"
        form.Name = "forma"
        Dim hiddenIdenvalidar, hiddenIdenvalidar2, hiddenAdaptador, hiddenOpcion As HtmlInputHidden
        Dim boxDescripcionSerie, boxDebug As TextBox
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        hiddenIdenvalidar = __BuildControlidenvalidar()
        parser.AddParsedSubObject(hiddenIdenvalidar)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        hiddenIdenvalidar2 = __BuildControlidenvalidar2()
        parser.AddParsedSubObject(hiddenIdenvalidar2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        hiddenAdaptador = __BuildControladaptador()
        parser.AddParsedSubObject(hiddenAdaptador)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        hiddenOpcion = __BuildControlopcion()
        parser.AddParsedSubObject(hiddenOpcion)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1003, 1003, True))
        boxDescripcionSerie = __BuildControlCDescripcionSerie()
        parser.AddParsedSubObject(boxDescripcionSerie)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        boxDebug = __BuildControldebug()
        parser.AddParsedSubObject(boxDebug)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        Return form
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As facturacion_mantenimiento_facturas_reimpresion_factura_aspx)
        InitializeCulture()
        Dim form As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<html>" & vbCrLf & vbTab & "<body>" & vbCrLf & vbTab & vbTab))
        form = __BuildControlforma()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 479533420
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
