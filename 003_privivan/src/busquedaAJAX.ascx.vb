Imports System.Web.UI
Imports System.Web.UI.WebControls

' Control ~/controles/busquedaAJAX.ascx: caja de texto con autocompletado contra el servicio
' /privivan/ws/WSBusquedas.asmx (MetodoServicio = BuscarProducto o BuscarDespachador). El servicio
' contesta "Valor,Texto"; lo elegido queda en la caja y la página lo lee con Texto, Valor y Descripcion.
Partial Public Class controles_busquedaAJAX
    Inherits System.Web.UI.UserControl

    Public Const RutaServicio As String = "/privivan/ws/WSBusquedas.asmx"

    Protected WithEvents txtBusqueda As System.Web.UI.WebControls.TextBox
    Protected WithEvents aceBusqueda As Global.AjaxControlToolkit.AutoCompleteExtender

    Private Buscando_ As String = ""
    Private MetodoServicio_ As String = ""
    Private AnchoTXT_ As String = ""

    ' Lo que se busca ("Producto", "Despachador"); sale en la ayuda de la caja.
    Public Property Buscando() As String
        Get
            Return Buscando_
        End Get
        Set(ByVal value As String)
            Buscando_ = value
        End Set
    End Property

    ' Método web de WSBusquedas que da las sugerencias.
    Public Property MetodoServicio() As String
        Get
            Return MetodoServicio_
        End Get
        Set(ByVal value As String)
            MetodoServicio_ = value
        End Set
    End Property

    ' Ancho de la caja en pixeles.
    Public Property AnchoTXT() As String
        Get
            Return AnchoTXT_
        End Get
        Set(ByVal value As String)
            AnchoTXT_ = value
        End Set
    End Property

    ' Lo escrito o elegido en la caja, tal cual.
    Public Property Texto() As String
        Get
            Return txtBusqueda.Text
        End Get
        Set(ByVal value As String)
            txtBusqueda.Text = value
        End Set
    End Property

    ' El número elegido de la lista ("15,ACEITE" da "15"); si no se eligió de la lista, lo escrito.
    Public ReadOnly Property Valor() As String
        Get
            Dim Numero As String = "", Resto As String = ""
            If SepararValor(txtBusqueda.Text, Numero, Resto) Then Return Numero
            Return txtBusqueda.Text.Trim()
        End Get
    End Property

    ' El texto elegido de la lista ("15,ACEITE" da "ACEITE"); si no se eligió de la lista, "".
    Public ReadOnly Property Descripcion() As String
        Get
            Dim Numero As String = "", Resto As String = ""
            If SepararValor(txtBusqueda.Text, Numero, Resto) Then Return Resto
            Return ""
        End Get
    End Property

    ' True si el texto tiene la forma "número,texto" de las sugerencias del servicio.
    Public Shared Function SepararValor(ByVal Texto As String, ByRef Numero As String, ByRef Resto As String) As Boolean
        If Texto Is Nothing Then Return False
        Dim Coma As Integer = Texto.IndexOf(","c)
        If Coma <= 0 Then Return False
        Dim Antes As String = Texto.Substring(0, Coma).Trim()
        Dim Entero As Integer
        If Not Integer.TryParse(Antes, Entero) Then Return False
        Numero = Entero.ToString()
        Resto = Texto.Substring(Coma + 1).Trim()
        Return True
    End Function

    Public Sub Limpiar()
        txtBusqueda.Text = ""
    End Sub

    ' Pone el cursor en la caja al cargar la página.
    Public Sub Enfocar()
        txtBusqueda.Focus()
    End Sub

    Protected Overrides Sub OnPreRender(ByVal e As System.EventArgs)
        ' Las propiedades llegan después de construir los controles; se aplican antes de que el
        ' extensor registre su script.
        aceBusqueda.ServicePath = RutaServicio
        aceBusqueda.ServiceMethod = MetodoServicio_
        Dim Ancho As Integer
        If Integer.TryParse(AnchoTXT_, Ancho) AndAlso Ancho > 0 Then txtBusqueda.Width = Unit.Pixel(Ancho)
        If Buscando_ <> "" Then txtBusqueda.ToolTip = "Buscar " & Buscando_
        MyBase.OnPreRender(e)
    End Sub

End Class

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class controles_busquedaajax_ascx
        Inherits Global.privivan.controles_busquedaAJAX

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/controles/busquedaAJAX.ascx"
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            txtBusqueda = New TextBox
            txtBusqueda.ID = "txtBusqueda"
            txtBusqueda.Attributes("autocomplete") = "off"
            Controls.Add(txtBusqueda)
            aceBusqueda = New Global.AjaxControlToolkit.AutoCompleteExtender
            aceBusqueda.ID = "aceBusqueda"
            aceBusqueda.TargetControlID = "txtBusqueda"
            aceBusqueda.MinimumPrefixLength = 2
            aceBusqueda.CompletionInterval = 300
            aceBusqueda.CompletionSetCount = 10
            Controls.Add(aceBusqueda)
        End Sub
    End Class
End Namespace
