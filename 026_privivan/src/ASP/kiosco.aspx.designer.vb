Option Strict On
Option Explicit On


Imports privivan
Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class kiosco_aspx
        Inherits Global.privivan.kiosco
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean

        Private Shared __stringResource As Object

        Private Shared __fileDependencies As Object

        Private Shared __PageInspector_SetTraceDataMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/kiosco.aspx"
            If Not kiosco_aspx.__initialized Then
                kiosco_aspx.__stringResource = Nothing
                Dim dependencies(1) As String
                dependencies(0) = "~/kiosco.aspx"
                dependencies(1) = "~/kiosco.aspx.vb"
                kiosco_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                kiosco_aspx.__initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.LiteralControl
            Dim __ctrl As New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 93, 68, True})
            Return __ctrl
        End Function

        Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As System.Reflection.MethodInfo
            Dim helperType As System.Type = System.Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
            If helperType IsNot Nothing Then
                Return helperType.GetMethod(helperName)
            Else
                Return Nothing
            End If
        End Function

        Private Sub __PageInspector_SetTraceData(ByVal parameters As Object())
            If __PageInspector_SetTraceDataMethod IsNot Nothing Then
                __PageInspector_SetTraceDataMethod.Invoke(Nothing, parameters)
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As System.Web.UI.HtmlControls.HtmlMeta
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlMeta()
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
            __ctrl.Content = "text/html; charset=utf-8"
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 184, 68, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As System.Web.UI.HtmlControls.HtmlTitle
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlTitle()
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 258, 15, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As System.Web.UI.LiteralControl
            Dim __ctrl As New System.Web.UI.LiteralControl(vbCrLf & "    <script>" & vbCrLf & "        function abrirFull(url) {" & vbCrLf & "            var params = ['height=' + screen.height,'width=' + screen.width, 'fullscreen=yes'].join(',');" & vbCrLf & "            var popup = window.open(url, 'popup_window', params);" & vbCrLf & "            popup.moveTo(0, 0);" & vbCrLf & "        }" & vbCrLf & "    </script>" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 273, 284, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlHead
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim metaControl As System.Web.UI.HtmlControls.HtmlMeta = Me.__BuildControl__control4()
            Dim titleControl As System.Web.UI.HtmlControls.HtmlTitle
            Dim scriptControl As System.Web.UI.LiteralControl
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(metaControl)
            titleControl = Me.__BuildControl__control5()
            parser.AddParsedSubObject(titleControl)
            scriptControl = Me.__BuildControl__control6()
            parser.AddParsedSubObject(scriptControl)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 161, 403, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As System.Web.UI.LiteralControl
            Dim __ctrl As New System.Web.UI.LiteralControl(vbCrLf & "<body style="" background-image:url(/privivan/design/texturaclara.jpg); height:100%"">" & vbCrLf & "    ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 564, 92, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As System.Web.UI.LiteralControl
            Dim __ctrl As New System.Web.UI.LiteralControl(vbCrLf &
                "    <div style=""width: 99%; height: 100%; position: absolute; top: 0px; text-align: center; vertical-align: middle;"">" & vbCrLf &
                "        <table style=""width:100%; height:100%"">" & vbCrLf &
                "            <tr>" & vbCrLf &
                "                <td style=""text-align:center"" colspan=""3""><img src=""/privivan/design/SeleccioneUnaOpcion.png"" /></td>" & vbCrLf &
                "            </tr>" & vbCrLf &
                "            <tr style=""height:100%"">" & vbCrLf &
                "                <td style=""width:49%;font-size:20px;font-family:Arial""><img height=""180px"" alt=""GasPremia"" src=""/privivan/design/GasPremia.gif"" onclick=""abrirFull('/gaspremia/Terminal.aspx?Kiosco=1');"" /><br /><br />Sistema de Puntos</td>" & vbCrLf &
                "                <td style=""width:2%""><img src=""/privivan/design/separador.bmp"" /></td>" & vbCrLf &
                "                <td style=""width:49%;font-size:20px;font-family:Arial""><img height=""180px"" alt=""GasPremia"" src=""/privivan/design/efactura_logo.gif"" onclick=""abrirFull('/facturas/autofactura.aspx?Kiosco=1');"" /><br /><br />Auto-Factura</td>" & vbCrLf &
                "            </tr>" & vbCrLf &
                "        </table>" & vbCrLf &
                "    </div>       " & vbCrLf &
                "    ")
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 708, 993, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
            Dim __ctrl As New System.Web.UI.HtmlControls.HtmlForm()
            Me.form1 = __ctrl
            __ctrl.ID = "form1"
            CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "height:100%")
            Dim contentControl As System.Web.UI.LiteralControl = Me.__BuildControl__control8()
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(contentControl)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 656, 1052, False})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As System.Web.UI.LiteralControl
            Dim __ctrl As New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {__ctrl, Nothing, 1708, 20, True})
            Return __ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As kiosco_aspx)
            Me.InitializeCulture()
            Dim docTypeControl As System.Web.UI.LiteralControl = Me.__BuildControl__control2()
            Dim headControl As System.Web.UI.HtmlControls.HtmlHead
            Dim bodyControl As System.Web.UI.LiteralControl
            Dim formControl As System.Web.UI.HtmlControls.HtmlForm
            Dim closingControl As System.Web.UI.LiteralControl
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(docTypeControl)
            headControl = Me.__BuildControl__control3()
            parser.AddParsedSubObject(headControl)
            bodyControl = Me.__BuildControl__control7()
            parser.AddParsedSubObject(bodyControl)
            formControl = Me.__BuildControlform1()
            parser.AddParsedSubObject(formControl)
            closingControl = Me.__BuildControl__control9()
            parser.AddParsedSubObject(closingControl)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(kiosco_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(kiosco_aspx.__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -134377919
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class
End Namespace
