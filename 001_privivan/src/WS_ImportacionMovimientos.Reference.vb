' Calls a remote SOAP service with two operations, ImportarVenta and EstadoVenta. Each operation
' comes in a blocking form, a Begin/End pair and an event-based Async form. Every form packs its
' arguments, in declared order, into an object array and reads element 0 of the reply as a
' RespuestaWS_Int. In the Async form, the first call creates a cached SendOrPostCallback. When the
' call completes, that callback wraps the outcome in a CompletedEventArgs and raises the matching
' event. The event args hold back any failure until Result is read.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="WS_ImportacionMovimientosSoap", [Namespace]:="http://tempuri.org/")>  _
Public Class WS_ImportacionMovimientos
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Created on the first ImportarVentaAsync call and reused by every later one.
    ''' </summary>
    Private ImportarVentaOperationCompleted As System.Threading.SendOrPostCallback
    
    Private EstadoVentaOperationCompleted As System.Threading.SendOrPostCallback
    
    '''<remarks/>
    Public Sub New()
        MyBase.New
        ' This is only a default endpoint, and callers may reassign Url before invoking.
        Me.Url = "http://localhost/centro/ws/ws_importacionmovimientos.asmx"
    End Sub
    
    '''<remarks/>
    Public Event ImportarVentaCompleted As ImportarVentaCompletedEventHandler
    
    '''<remarks/>
    Public Event EstadoVentaCompleted As EstadoVentaCompletedEventHandler
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ImportarVenta", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ImportarVenta(ByVal NumEs As Integer, ByVal NumMov As Integer, ByVal Siglas As String, ByVal NumDepto As Integer, ByVal NumConductor As Integer, ByVal NumVehiculo As Integer, ByVal Identificador As String, ByVal Fecha As Date, ByVal Descripcion As String, ByVal Producto As String, ByVal Volumen As Decimal, ByVal Precio As Decimal, ByVal Monto As Decimal, ByVal FechaS As String, ByVal Verificacion As String) As RespuestaWS_Int
        ' The array order must match the order the service expects. Both the Date Fecha and the
        ' string FechaS are sent.
        Dim results() As Object = Me.Invoke("ImportarVenta", New Object() {NumEs, NumMov, Siglas, NumDepto, NumConductor, NumVehiculo, Identificador, Fecha, Descripcion, Producto, Volumen, Precio, Monto, FechaS, Verificacion})
        ' A reply element of another type throws InvalidCastException, and a Nothing element comes
        ' back as Nothing.
        Return CType(results(0),RespuestaWS_Int)
    End Function
    
    '''<remarks/>
    Public Function BeginImportarVenta(ByVal NumEs As Integer, ByVal NumMov As Integer, ByVal Siglas As String, ByVal NumDepto As Integer, ByVal NumConductor As Integer, ByVal NumVehiculo As Integer, ByVal Identificador As String, ByVal Fecha As Date, ByVal Descripcion As String, ByVal Producto As String, ByVal Volumen As Decimal, ByVal Precio As Decimal, ByVal Monto As Decimal, ByVal FechaS As String, ByVal Verificacion As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' The returned IAsyncResult must be passed to EndImportarVenta to get the result and to
        ' surface any fault.
        Return Me.BeginInvoke("ImportarVenta", New Object() {NumEs, NumMov, Siglas, NumDepto, NumConductor, NumVehiculo, Identificador, Fecha, Descripcion, Producto, Volumen, Precio, Monto, FechaS, Verificacion}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndImportarVenta(ByVal asyncResult As System.IAsyncResult) As RespuestaWS_Int
        ' EndInvoke waits for the call to finish and rethrows any fault it raised.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),RespuestaWS_Int)
    End Function
    
    '''<remarks/>
    Public Overloads Sub ImportarVentaAsync(ByVal NumEs As Integer, ByVal NumMov As Integer, ByVal Siglas As String, ByVal NumDepto As Integer, ByVal NumConductor As Integer, ByVal NumVehiculo As Integer, ByVal Identificador As String, ByVal Fecha As Date, ByVal Descripcion As String, ByVal Producto As String, ByVal Volumen As Decimal, ByVal Precio As Decimal, ByVal Monto As Decimal, ByVal FechaS As String, ByVal Verificacion As String)
        ' Forwards with a userState of Nothing.
        Me.ImportarVentaAsync(NumEs, NumMov, Siglas, NumDepto, NumConductor, NumVehiculo, Identificador, Fecha, Descripcion, Producto, Volumen, Precio, Monto, FechaS, Verificacion, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub ImportarVentaAsync(ByVal NumEs As Integer, ByVal NumMov As Integer, ByVal Siglas As String, ByVal NumDepto As Integer, ByVal NumConductor As Integer, ByVal NumVehiculo As Integer, ByVal Identificador As String, ByVal Fecha As Date, ByVal Descripcion As String, ByVal Producto As String, ByVal Volumen As Decimal, ByVal Precio As Decimal, ByVal Monto As Decimal, ByVal FechaS As String, ByVal Verificacion As String, ByVal userState As Object)
        ' Lazy creation keeps one delegate instance for every pending call.
        If (Me.ImportarVentaOperationCompleted Is Nothing) Then
            Me.ImportarVentaOperationCompleted = AddressOf Me.OnImportarVentaOperationCompleted
        End If
        ' userState comes back in the completion event and is the key that CancelAsync uses to
        ' pick a pending call.
        Me.InvokeAsync("ImportarVenta", New Object() {NumEs, NumMov, Siglas, NumDepto, NumConductor, NumVehiculo, Identificador, Fecha, Descripcion, Producto, Volumen, Precio, Monto, FechaS, Verificacion}, Me.ImportarVentaOperationCompleted, userState)
    End Sub
    
    Private Sub OnImportarVentaOperationCompleted(ByVal arg As Object)
        ' ImportarVentaCompletedEvent is the event's hidden backing delegate. When no handler is
        ' attached it is Nothing, and the result is dropped.
        If (Not (Me.ImportarVentaCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are passed through unchanged, so a failure
            ' is raised only when the handler reads Result.
            RaiseEvent ImportarVentaCompleted(Me, New ImportarVentaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/EstadoVenta", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function EstadoVenta(ByVal NumMov As Integer) As RespuestaWS_Int
        ' The only argument is NumMov, and the reply has the same RespuestaWS_Int shape as
        ' ImportarVenta.
        Dim results() As Object = Me.Invoke("EstadoVenta", New Object() {NumMov})
        Return CType(results(0),RespuestaWS_Int)
    End Function
    
    '''<remarks/>
    Public Function BeginEstadoVenta(ByVal NumMov As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        Return Me.BeginInvoke("EstadoVenta", New Object() {NumMov}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndEstadoVenta(ByVal asyncResult As System.IAsyncResult) As RespuestaWS_Int
        ' Rethrows any fault from the call started by BeginEstadoVenta.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),RespuestaWS_Int)
    End Function
    
    '''<remarks/>
    Public Overloads Sub EstadoVentaAsync(ByVal NumMov As Integer)
        Me.EstadoVentaAsync(NumMov, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub EstadoVentaAsync(ByVal NumMov As Integer, ByVal userState As Object)
        If (Me.EstadoVentaOperationCompleted Is Nothing) Then
            ' This delegate is cached separately from the ImportarVenta callback, so each
            ' operation completes into its own event.
            Me.EstadoVentaOperationCompleted = AddressOf Me.OnEstadoVentaOperationCompleted
        End If
        Me.InvokeAsync("EstadoVenta", New Object() {NumMov}, Me.EstadoVentaOperationCompleted, userState)
    End Sub
    
    Private Sub OnEstadoVentaOperationCompleted(ByVal arg As Object)
        ' With no EstadoVentaCompleted handler attached, the completion is dropped.
        If (Not (Me.EstadoVentaCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent EstadoVentaCompleted(Me, New EstadoVentaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        ' Cancels the pending call whose userState matches.
        MyBase.CancelAsync(userState)
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class RespuestaWS_Int
    
    ''' <summary>
    ''' Backing fields for the three serialized values. The XML serializer fills them through the
    ''' public properties, so the property names must match the reply's element names.
    ''' </summary>
    Private intField As Integer
    
    Private numErrorField As Integer
    
    Private respuestaField As String
    
    '''<remarks/>
    Public Property Int() As Integer
        Get
            Return Me.intField
        End Get
        Set
            Me.intField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property NumError() As Integer
        Get
            Return Me.numErrorField
        End Get
        Set
            Me.numErrorField = value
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
Public Class ImportarVentaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The raw reply array is kept until Result is read.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As RespuestaWS_Int
        Get
            ' RaiseExceptionIfNecessary throws TargetInvocationException around Error when the
            ' call failed, and InvalidOperationException when it was cancelled.
            Me.RaiseExceptionIfNecessary
            ' Element 0 holds the operation's return value.
            Return CType(Me.results(0),RespuestaWS_Int)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.3038"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class EstadoVentaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As RespuestaWS_Int
        Get
            ' Reading Result after a failed or cancelled EstadoVenta throws here instead of
            ' returning a value.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),RespuestaWS_Int)
        End Get
    End Property
End Class
