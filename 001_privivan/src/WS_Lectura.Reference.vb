Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

''' <summary>
''' Client proxy for the InfoEmpresa SOAP operation. Its blocking, Begin/End and event-based call
''' styles all send the same two arguments, Siglas then Busqueda, and all take the reply from the
''' first slot of the returned array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="WS_LecturaSoap", [Namespace]:="http://tempuri.org/")>  _
Public Class WS_Lectura
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Completion delegate that the first InfoEmpresaAsync call creates; later async calls reuse
    ''' the same instance.
    ''' </summary>
    Private InfoEmpresaOperationCompleted As System.Threading.SendOrPostCallback
    
    '''<remarks/>
    Public Sub New()
        MyBase.New
        ' Default endpoint; set Url after construction to send requests to a different server.
        Me.Url = "http://localhost/centro/ws/ws_lectura.asmx"
    End Sub
    
    '''<remarks/>
    Public Event InfoEmpresaCompleted As InfoEmpresaCompletedEventHandler
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InfoEmpresa", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function InfoEmpresa(ByVal Siglas As String, ByVal Busqueda As Buscando) As RespuestaWS_DS
        ' The argument array is positional and must follow the service's parameter order. A SOAP
        ' fault comes back as an exception thrown from Invoke, so nothing is returned in that
        ' case.
        Dim results() As Object = Me.Invoke("InfoEmpresa", New Object() {Siglas, Busqueda})
        Return CType(results(0),RespuestaWS_DS)
    End Function
    
    '''<remarks/>
    Public Function BeginInfoEmpresa(ByVal Siglas As String, ByVal Busqueda As Buscando, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Starts the request without blocking; pass the returned IAsyncResult to EndInfoEmpresa to
        ' get the reply or the failure.
        Return Me.BeginInvoke("InfoEmpresa", New Object() {Siglas, Busqueda}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndInfoEmpresa(ByVal asyncResult As System.IAsyncResult) As RespuestaWS_DS
        ' Blocks until the request started by BeginInfoEmpresa ends, and rethrows any error raised
        ' by that call.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),RespuestaWS_DS)
    End Function
    
    '''<remarks/>
    Public Overloads Sub InfoEmpresaAsync(ByVal Siglas As String, ByVal Busqueda As Buscando)
        ' Sends Nothing as userState, so the completion event carries no caller token to match it
        ' to this call.
        Me.InfoEmpresaAsync(Siglas, Busqueda, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub InfoEmpresaAsync(ByVal Siglas As String, ByVal Busqueda As Buscando, ByVal userState As Object)
        If (Me.InfoEmpresaOperationCompleted Is Nothing) Then
            Me.InfoEmpresaOperationCompleted = AddressOf Me.OnInfoEmpresaOperationCompleted
        End If
        ' Returns at once. When the request finishes, the base class runs
        ' OnInfoEmpresaOperationCompleted through the SynchronizationContext captured here.
        Me.InvokeAsync("InfoEmpresa", New Object() {Siglas, Busqueda}, Me.InfoEmpresaOperationCompleted, userState)
    End Sub
    
    Private Sub OnInfoEmpresaOperationCompleted(ByVal arg As Object)
        ' InfoEmpresaCompletedEvent is the backing field VB creates for the event. It is Nothing
        ' while no handler is attached, and the finished result is then discarded.
        If (Not (Me.InfoEmpresaCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Packs the raw results, error, cancel flag and token. The stored error only surfaces
            ' when a handler reads Result.
            RaiseEvent InfoEmpresaCompleted(Me, New InfoEmpresaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        ' Pass the same userState given to InfoEmpresaAsync to cancel that call.
        MyBase.CancelAsync(userState)
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class RespuestaWS_DS
    
    ''' <summary>
    ''' Reply fields are filled by XML deserialization. A missing element leaves DS or Respuesta as
    ''' Nothing and NumError as 0.
    ''' </summary>
    Private dsField As System.Data.DataSet
    
    Private numErrorField As Integer
    
    Private respuestaField As String
    
    '''<comentarios/>
    Public Property DS() As System.Data.DataSet
        Get
            Return Me.dsField
        End Get
        Set
            Me.dsField = value
        End Set
    End Property
    
    '''<comentarios/>
    Public Property NumError() As Integer
        Get
            Return Me.numErrorField
        End Get
        Set
            Me.numErrorField = value
        End Set
    End Property
    
    '''<comentarios/>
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
Public Class InfoEmpresaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    ''' <summary>
    ''' Friend, so only code in this assembly, such as the proxy's completion handler, can build
    ''' these arguments.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As RespuestaWS_DS
        Get
            ' Throws a TargetInvocationException that wraps the call's error, or an
            ' InvalidOperationException if the call was cancelled. Check Error and Cancelled
            ' before reading Result.
            Me.RaiseExceptionIfNecessary
            ' The first slot holds the deserialized reply, the same value the synchronous
            ' InfoEmpresa returns.
            Return CType(Me.results(0),RespuestaWS_DS)
        End Get
    End Property
End Class
