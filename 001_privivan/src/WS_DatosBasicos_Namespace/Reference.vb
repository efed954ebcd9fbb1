Option Strict Off
Option Explicit On

Imports privivan
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Global.WS_DatosBasicos_Namespace
    
    ''' <summary>
    ''' SOAP client proxy for the DatosBasicos operation. Callers can use a blocking call, a
    ''' Begin/End pair, or an event-based call with DatosBasicosCompleted. All three pass the same
    ''' five arguments, in the same order, to the base SoapHttpClientProtocol, which sends them to
    ''' Url.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WS_DatosBasicosSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class WS_DatosBasicos
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first event-based call and reused after that. It routes completion into
        ''' OnDatosBasicosOperationCompleted.
        ''' </summary>
        Private DatosBasicosOperationCompleted As System.Threading.SendOrPostCallback
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' This is the default endpoint; callers can set Url to another address before making a
            ' call.
            Me.Url = "http://localhost:1175/centro/ws/ws_datosbasicos.asmx"
        End Sub
        
        '''<remarks/>
        Public Event DatosBasicosCompleted As DatosBasicosCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DatosBasicos", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DatosBasicos(ByVal Tabla As String, ByVal CamposExtra() As String, ByVal Filtro As String, ByVal Orden As String, ByVal NumRegistros As Integer) As RespuestaWS
            ' The order of the argument array must match the operation's parameter order. The
            ' single return value arrives as results(0), and a SOAP fault is thrown from Invoke.
            Dim results() As Object = Me.Invoke("DatosBasicos", New Object() {Tabla, CamposExtra, Filtro, Orden, NumRegistros})
            Return CType(results(0),RespuestaWS)
        End Function
        
        '''<remarks/>
        Public Function BeginDatosBasicos(ByVal Tabla As String, ByVal CamposExtra() As String, ByVal Filtro As String, ByVal Orden As String, ByVal NumRegistros As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The request starts without blocking. EndDatosBasicos must be called with the
            ' returned IAsyncResult to get the result or the exception.
            Return Me.BeginInvoke("DatosBasicos", New Object() {Tabla, CamposExtra, Filtro, Orden, NumRegistros}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndDatosBasicos(ByVal asyncResult As System.IAsyncResult) As RespuestaWS
            ' EndInvoke throws here any error raised during the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),RespuestaWS)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DatosBasicosAsync(ByVal Tabla As String, ByVal CamposExtra() As String, ByVal Filtro As String, ByVal Orden As String, ByVal NumRegistros As Integer)
            ' Starts the call with no user state, so callers cannot tell overlapping calls apart
            ' in the completion handler.
            Me.DatosBasicosAsync(Tabla, CamposExtra, Filtro, Orden, NumRegistros, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DatosBasicosAsync(ByVal Tabla As String, ByVal CamposExtra() As String, ByVal Filtro As String, ByVal Orden As String, ByVal NumRegistros As Integer, ByVal userState As Object)
            If (Me.DatosBasicosOperationCompleted Is Nothing) Then
                Me.DatosBasicosOperationCompleted = AddressOf Me.OnDatosBasicosOperationCompleted
            End If
            ' InvokeAsync runs the callback through the synchronization context captured when the
            ' call starts, so in a UI or ASP.NET context the event is raised there.
            Me.InvokeAsync("DatosBasicos", New Object() {Tabla, CamposExtra, Filtro, Orden, NumRegistros}, Me.DatosBasicosOperationCompleted, userState)
        End Sub
        
        Private Sub OnDatosBasicosOperationCompleted(ByVal arg As Object)
            ' DatosBasicosCompletedEvent is the backing field that VB creates for the event. It is
            ' Nothing when no handler is attached, and then no event args are built.
            If (Not (Me.DatosBasicosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the raw results, error, cancellation flag and user state into typed args.
                ' Handlers that read Result get any failure thrown at that point.
                RaiseEvent DatosBasicosCompleted(Me, New DatosBasicosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Exposes the base cancellation; a pending call with the same userState completes with
            ' Cancelled set to True.
            MyBase.CancelAsync(userState)
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class RespuestaWS
        
        ''' <summary>
        ''' Backs DS, the data set carried in the response. XML serialization reads and writes it
        ''' through the public property.
        ''' </summary>
        Private dsField As System.Data.DataSet
        
        ''' <summary>
        ''' Backs Respuesta, the status text sent next to the data set.
        ''' </summary>
        Private respuestaField As String
        
        '''<remarks/>
        Public Property DS() As System.Data.DataSet
            Get
                Return Me.dsField
            End Get
            Set
                Me.dsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Respuesta() As String
            Get
                Return Me.respuestaField
            End Get
            Set
                Me.respuestaField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DatosBasicosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw return values from the completed call. Element 0 is the RespuestaWS.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the proxy above, builds these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As RespuestaWS
            Get
                ' Throws a TargetInvocationException that wraps the call's error, or an
                ' InvalidOperationException if the call was cancelled, before the result is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),RespuestaWS)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038")>  _
    Public Delegate Sub DatosBasicosCompletedEventHandler(ByVal sender As Object, ByVal e As DatosBasicosCompletedEventArgs)
End Namespace

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.Serializable(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Enum Buscando
    
    '''<remarks/>
    Empresas
    
    '''<remarks/>
    Conductores
    
    '''<remarks/>
    Vehiculos
    
    '''<remarks/>
    Deptos
    
    '''<remarks/>
    Productos
End Enum

Namespace Global.WS_DatosBasicos_Namespace
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.Serializable(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Enum SqlDbType
    
    '''<remarks/>
    BigInt
    
    '''<remarks/>
    Binary
    
    '''<remarks/>
    Bit
    
    '''<remarks/>
    [Char]
    
    '''<remarks/>
    DateTime
    
    '''<remarks/>
    [Decimal]
    
    '''<remarks/>
    Float
    
    '''<remarks/>
    Image
    
    '''<remarks/>
    Int
    
    '''<remarks/>
    Money
    
    '''<remarks/>
    NChar
    
    '''<remarks/>
    NText
    
    '''<remarks/>
    NVarChar
    
    '''<remarks/>
    Real
    
    '''<remarks/>
    UniqueIdentifier
    
    '''<remarks/>
    SmallDateTime
    
    '''<remarks/>
    SmallInt
    
    '''<remarks/>
    SmallMoney
    
    '''<remarks/>
    Text
    
    '''<remarks/>
    Timestamp
    
    '''<remarks/>
    TinyInt
    
    '''<remarks/>
    VarBinary
    
    '''<remarks/>
    VarChar
    
    '''<remarks/>
    [Variant]
    
    '''<remarks/>
    Xml
    
    '''<remarks/>
    Udt
    
    '''<remarks/>
    Structured
    
    '''<remarks/>
    [Date]
    
    '''<remarks/>
    Time
    
    '''<remarks/>
    DateTime2
    
    '''<remarks/>
    DateTimeOffset
End Enum
End Namespace

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038")>  _
Public Delegate Sub ImportarVentaCompletedEventHandler(ByVal sender As Object, ByVal e As ImportarVentaCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038")>  _
Public Delegate Sub InfoEmpresaCompletedEventHandler(ByVal sender As Object, ByVal e As InfoEmpresaCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038")>  _
Public Delegate Sub ReportePersonalizadoCompletedEventHandler(ByVal sender As Object, ByVal e As ReportePersonalizadoCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038")>  _
Public Delegate Sub EstadoVentaCompletedEventHandler(ByVal sender As Object, ByVal e As EstadoVentaCompletedEventArgs)
