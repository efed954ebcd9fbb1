Option Strict On
Option Explicit On


Imports privivan
Namespace Global.ASP

<Global.System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()>  _
Public Class pp_getposcargas_aspx
    Inherits Global.privivan.GetPosCargas
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared __initialized As Boolean

    Private Shared __fileDependencies As Object

    Private Shared __PageInspector_SetTraceDataMethod As Global.System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.AppRelativeVirtualPath = "~/PP/GetPosCargas.aspx"
        If (Not Global.ASP.pp_getposcargas_aspx.__initialized) Then
            Global.ASP.pp_getposcargas_aspx.__fileDependencies = Me.GetWrappedFileDependencies(New String() {"~/PP/GetPosCargas.aspx", "~/comunes/sql.aspx", "~/comunes/sql.aspx.vb", "~/PP/GetPosCargas.aspx.vb"})
            Global.ASP.pp_getposcargas_aspx.__initialized = true
        End If
        Me.Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return false
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control2() As Global.System.Web.UI.LiteralControl
        Dim __ctrl As Global.System.Web.UI.LiteralControl

        __ctrl = New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"<html>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&"<body>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9))

        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 158, 21, true})

        Return __ctrl
    End Function

    Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As Global.System.Reflection.MethodInfo
        Dim inspectorTraceHelpers As Global.System.Type = Global.System.Type.[GetType]("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", false, false)
        If (inspectorTraceHelpers IsNot Nothing) Then
            Return inspectorTraceHelpers.GetMethod(helperName)
        Else
            Return Nothing
        End If
    End Function

    Private Sub __PageInspector_SetTraceData(ByVal ParamArray parameters() As Object)
        If (__PageInspector_SetTraceDataMethod IsNot Nothing) Then
            __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control3() As Global.System.Web.UI.LiteralControl
        Dim __ctrl As Global.System.Web.UI.LiteralControl

        __ctrl = New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9))

        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 225, 5, true})

        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlRespuesta() As Global.System.Web.UI.WebControls.Label
        Dim __ctrl As Global.System.Web.UI.WebControls.Label

        __ctrl = New Global.System.Web.UI.WebControls.Label

        Me.Respuesta = __ctrl

        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Respuesta"

        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 230, 53, false})

        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control4() As Global.System.Web.UI.LiteralControl
        Dim __ctrl As Global.System.Web.UI.LiteralControl

        __ctrl = New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&Global.Microsoft.VisualBasic.ChrW(9))

        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 283, 4, true})

        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControlforma() As Global.System.Web.UI.HtmlControls.HtmlForm
        Dim __ctrl As Global.System.Web.UI.HtmlControls.HtmlForm

        __ctrl = New Global.System.Web.UI.HtmlControls.HtmlForm

        Me.forma = __ctrl

        __ctrl.ID = "forma"
        __ctrl.Method = "post"
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl,Global.System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(Me.__BuildControl__control3)

        __parser.AddParsedSubObject(Me.__BuildControlRespuesta)

        __parser.AddParsedSubObject(Me.__BuildControl__control4)

        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 179, 115, false})

        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function __BuildControl__control5() As Global.System.Web.UI.LiteralControl
        Dim __ctrl As Global.System.Web.UI.LiteralControl

        __ctrl = New Global.System.Web.UI.LiteralControl(""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&Global.Microsoft.VisualBasic.ChrW(9)&"</body>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"</html>"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))

        Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 294, 21, true})

        Return __ctrl
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub __BuildControlTree(ByVal __ctrl As Global.ASP.pp_getposcargas_aspx)
        Me.InitializeCulture
        Dim __parser As Global.System.Web.UI.IParserAccessor = CType(__ctrl,Global.System.Web.UI.IParserAccessor)

        __parser.AddParsedSubObject(Me.__BuildControl__control2)

        __parser.AddParsedSubObject(Me.__BuildControlforma)

        __parser.AddParsedSubObject(Me.__BuildControl__control5)

    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(Global.ASP.pp_getposcargas_aspx.__fileDependencies)
        Me.Request.ValidateInput
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1380375646
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Sub ProcessRequest(ByVal context As Global.System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
