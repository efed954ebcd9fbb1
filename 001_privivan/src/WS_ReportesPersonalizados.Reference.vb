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
''' Proxy for the ReportePersonalizado operation. It sends a procedure name, an array of Parametros
''' and a Clave string, and gets back a RespuestaWS. The XmlInclude registers the Parametros array
''' type with the XML serializer used for these messages.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="WS_ReportesPersonalizadosSoap", [Namespace]:="http://tempuri.org/"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(Parametros()))>  _
Public Class WS_ReportesPersonalizados_
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Created on the first ReportePersonalizadoAsync call and shared by every later async call on
    ''' this instance.
    ''' </summary>
    Private ReportePersonalizadoOperationCompleted As System.Threading.SendOrPostCallback
    
    '''<remarks/>
    Public Sub New()
        MyBase.New
        ' Default endpoint with an explicit port; reassign Url to target another host.
        Me.Url = "http://localhost:1175/centro/ws/ws_reportespersonalizados.asmx"
    End Sub
    
    '''<remarks/>
    Public Event ReportePersonalizadoCompleted As ReportePersonalizadoCompletedEventHandler
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ReportePersonalizado", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ReportePersonalizado(ByVal Procedimiento As String, ByVal Parametros() As Parametros, ByVal Clave As String) As RespuestaWS
        ' The three arguments are serialized by position, so their order must match the service
        ' method. Each element of the Parametros array goes over the wire as a Nombre, Valor and
        ' Tipo triple.
        Dim results() As Object = Me.Invoke("ReportePersonalizado", New Object() {Procedimiento, Parametros, Clave})
        Return CType(results(0),RespuestaWS)
    End Function
    
    '''<remarks/>
    Public Function BeginReportePersonalizado(ByVal Procedimiento As String, ByVal Parametros() As Parametros, ByVal Clave As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' Non-blocking start; the matching EndReportePersonalizado call collects the RespuestaWS
        ' or rethrows the failure.
        Return Me.BeginInvoke("ReportePersonalizado", New Object() {Procedimiento, Parametros, Clave}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndReportePersonalizado(ByVal asyncResult As System.IAsyncResult) As RespuestaWS
        ' Waits if the call has not finished, then returns the first result slot cast to
        ' RespuestaWS.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),RespuestaWS)
    End Function
    
    '''<remarks/>
    Public Overloads Sub ReportePersonalizadoAsync(ByVal Procedimiento As String, ByVal Parametros() As Parametros, ByVal Clave As String)
        ' A Nothing userState gives handlers no token to tell overlapping report requests apart.
        Me.ReportePersonalizadoAsync(Procedimiento, Parametros, Clave, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub ReportePersonalizadoAsync(ByVal Procedimiento As String, ByVal Parametros() As Parametros, ByVal Clave As String, ByVal userState As Object)
        If (Me.ReportePersonalizadoOperationCompleted Is Nothing) Then
            Me.ReportePersonalizadoOperationCompleted = AddressOf Me.OnReportePersonalizadoOperationCompleted
        End If
        ' Completion is posted back through the captured SynchronizationContext to
        ' OnReportePersonalizadoOperationCompleted.
        Me.InvokeAsync("ReportePersonalizado", New Object() {Procedimiento, Parametros, Clave}, Me.ReportePersonalizadoOperationCompleted, userState)
    End Sub
    
    Private Sub OnReportePersonalizadoOperationCompleted(ByVal arg As Object)
        ' With no handler attached, the backing event field is Nothing and the finished report
        ' result is dropped.
        If (Not (Me.ReportePersonalizadoCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Any exception from the request is carried in the event args rather than thrown here.
            RaiseEvent ReportePersonalizadoCompleted(Me, New ReportePersonalizadoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        ' Cancels the pending call started with this same userState.
        MyBase.CancelAsync(userState)
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class Parametros
    
    Private nombreField As String
    
    ''' <summary>
    ''' Valor is typed Object, so the XML serializer writes it with an xsi:type naming its runtime
    ''' type. Only values of types the serializer knows can be sent.
    ''' </summary>
    Private valorField As Object
    
    ''' <summary>
    ''' Tipo travels as the SqlDbType member name, such as Int or VarChar, in the XML.
    ''' </summary>
    Private tipoField As SqlDbType
    
    '''<comentarios/>
    Public Property Nombre() As String
        Get
            Return Me.nombreField
        End Get
        Set
            Me.nombreField = value
        End Set
    End Property
    
    '''<comentarios/>
    Public Property Valor() As Object
        Get
            Return Me.valorField
        End Get
        Set
            Me.valorField = value
        End Set
    End Property
    
    '''<comentarios/>
    Public Property Tipo() As SqlDbType
        Get
            Return Me.tipoField
        End Get
        Set
            Me.tipoField = value
        End Set
    End Property
End Class

'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class RespuestaWS
    
    ''' <summary>
    ''' Same shape as RespuestaWS_DS without a NumError field; absent elements deserialize as
    ''' Nothing.
    ''' </summary>
    Private dsField As System.Data.DataSet
    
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
    Public Property Respuesta() As String
        Get
            Return Me.respuestaField
        End Get
        Set
            Me.respuestaField = value
        End Set
    End Property
End Class

'''<comentarios/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ReportePersonalizadoCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    ''' <summary>
    ''' Keeps the raw results array; the base class stores the error, cancel flag and user token.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<comentarios/>
    Public ReadOnly Property Result() As RespuestaWS
        Get
            ' Rethrows the stored failure, or throws if the call was cancelled, so handlers should
            ' test Error and Cancelled first.
            Me.RaiseExceptionIfNecessary
            ' The first slot is the RespuestaWS produced by the report call.
            Return CType(Me.results(0),RespuestaWS)
        End Get
    End Property
End Class
