Imports privivan
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class comunes_comprobante_cargo_abono_ticket_aspx
        Inherits Global.privivan.comprobante_cargo_abono_ticket
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean

        Private Shared __stringResource As Object

        Private Shared __fileDependencies As Object

        Private Shared __PageInspector_SetTraceDataMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/comunes/comprobante_cargo_abono_ticket.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies(3) As String
                dependencies(0) = "~/comunes/comprobante_cargo_abono_ticket.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/comunes/comprobante_cargo_abono_ticket.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl(vbCrLf & "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">" & vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & vbTab & vbTab & "<LINK href=""/privivan/css/Estilo1.css"" rel=""stylesheet""></LINK>" & vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function imprimir()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbTab & vbTab & vbTab & "window.print();" & vbCrLf & vbTab & vbTab & vbTab & "window.close();" & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body onload=""imprimir();"">" & vbCrLf & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 194, 290, True})
            Return ctrl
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
        Private Function __BuildControl__control3() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""><br />" & vbCrLf & vbTab & vbTab & vbTab & "<font size=""1"">" & vbCrLf & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 530, 96, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRazonSocialES() As Label
            Dim ctrl As Label = New Label()
            Me.LRazonSocialES = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LRazonSocialES"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 626, 58, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl("<br />" & vbCrLf & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 684, 11, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRFCES() As Label
            Dim ctrl As Label = New Label()
            Me.LRFCES = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LRFCES"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 695, 50, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl("<br />" & vbCrLf & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & ".................................<br />" & vbCrLf & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 745, 66, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRazonSocial() As Label
            Dim ctrl As Label = New Label()
            Me.LRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LRazonSocial"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 811, 56, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl("<br />" & vbCrLf & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 867, 11, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRFC() As Label
            Dim ctrl As Label = New Label()
            Me.LRFC = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LRFC"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 878, 48, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl("<br />" & vbCrLf & vbTab & vbTab & vbTab & ".................................<br />" & vbCrLf & vbTab & vbTab & vbTab & "<font size=""2"">Tipo Movimiento:</font>")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 926, 93, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLTipoMov() As Label
            Dim ctrl As Label = New Label()
            Me.LTipoMov = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LTipoMov"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1019, 52, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl("<br />" & vbCrLf & vbTab & vbTab & vbTab & ".................................<br />" & vbCrLf & vbTab & vbTab & vbTab & "<font size=""2"">Folio:</font>")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1071, 83, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLNumMov() As Label
            Dim ctrl As Label = New Label()
            Me.LNumMov = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LNumMov"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1154, 51, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl("<br />" & vbCrLf & vbTab & vbTab & vbTab & "<font size=""2"">Fecha:</font>")
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1205, 39, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLFecha() As Label
            Dim ctrl As Label = New Label()
            Me.LFecha = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LFecha"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1244, 50, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl("<br />" & vbCrLf & vbTab & vbTab & vbTab & "<font size=""2"">Descripcion:</font>" & vbCrLf & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1294, 50, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLDescripcion() As Label
            Dim ctrl As Label = New Label()
            Me.LDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LDescripcion"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1344, 56, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl("<br />" & vbCrLf & vbTab & vbTab & vbTab & "<font size=""2"">Monto:</font>" & vbCrLf & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1400, 44, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLMonto() As Label
            Dim ctrl As Label = New Label()
            Me.LMonto = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LMonto"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1444, 50, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl("<br />" & vbCrLf & vbTab & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1494, 11, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLCB() As Label
            Dim ctrl As Label = New Label()
            Me.LCB = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LCB"
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1505, 47, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl("<br /></font>" & vbCrLf & vbTab & vbTab)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1552, 17, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlForm1() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            Me.Form1 = ctrl
            ctrl.ID = "Form1"
            ctrl.Method = "post"
            Dim ctrl1 As LiteralControl = Me.__BuildControl__control3()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(ctrl1)
            Dim ctrl2 As Label = Me.__BuildControlLRazonSocialES()
            parser.AddParsedSubObject(ctrl2)
            Dim ctrl3 As LiteralControl = Me.__BuildControl__control4()
            parser.AddParsedSubObject(ctrl3)
            Dim ctrl4 As Label = Me.__BuildControlLRFCES()
            parser.AddParsedSubObject(ctrl4)
            Dim ctrl5 As LiteralControl = Me.__BuildControl__control5()
            parser.AddParsedSubObject(ctrl5)
            Dim ctrl6 As Label = Me.__BuildControlLRazonSocial()
            parser.AddParsedSubObject(ctrl6)
            Dim ctrl7 As LiteralControl = Me.__BuildControl__control6()
            parser.AddParsedSubObject(ctrl7)
            Dim ctrl8 As Label = Me.__BuildControlLRFC()
            parser.AddParsedSubObject(ctrl8)
            Dim ctrl9 As LiteralControl = Me.__BuildControl__control7()
            parser.AddParsedSubObject(ctrl9)
            Dim ctrl10 As Label = Me.__BuildControlLTipoMov()
            parser.AddParsedSubObject(ctrl10)
            Dim ctrl11 As LiteralControl = Me.__BuildControl__control8()
            parser.AddParsedSubObject(ctrl11)
            Dim ctrl12 As Label = Me.__BuildControlLNumMov()
            parser.AddParsedSubObject(ctrl12)
            Dim ctrl13 As LiteralControl = Me.__BuildControl__control9()
            parser.AddParsedSubObject(ctrl13)
            Dim ctrl14 As Label = Me.__BuildControlLFecha()
            parser.AddParsedSubObject(ctrl14)
            Dim ctrl15 As LiteralControl = Me.__BuildControl__control10()
            parser.AddParsedSubObject(ctrl15)
            Dim ctrl16 As Label = Me.__BuildControlLDescripcion()
            parser.AddParsedSubObject(ctrl16)
            Dim ctrl17 As LiteralControl = Me.__BuildControl__control11()
            parser.AddParsedSubObject(ctrl17)
            Dim ctrl18 As Label = Me.__BuildControlLMonto()
            parser.AddParsedSubObject(ctrl18)
            Dim ctrl19 As LiteralControl = Me.__BuildControl__control12()
            parser.AddParsedSubObject(ctrl19)
            Dim ctrl20 As Label = Me.__BuildControlLCB()
            parser.AddParsedSubObject(ctrl20)
            Dim ctrl21 As LiteralControl = Me.__BuildControl__control13()
            parser.AddParsedSubObject(ctrl21)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 484, 1092, False})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As LiteralControl
            Dim ctrl As LiteralControl = New LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1576, 21, True})
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As comunes_comprobante_cargo_abono_ticket_aspx)
            Me.InitializeCulture()
            Dim ctrl1 As LiteralControl = Me.__BuildControl__control2()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(ctrl1)
            Dim ctrl2 As HtmlForm = Me.__BuildControlForm1()
            parser.AddParsedSubObject(ctrl2)
            Dim ctrl3 As LiteralControl = Me.__BuildControl__control14()
            parser.AddParsedSubObject(ctrl3)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1423301287
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
