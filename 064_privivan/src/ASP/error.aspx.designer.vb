Option Strict On
Option Explicit On


Imports privivan
Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class comunes_error_aspx
    Inherits privivan._error
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object
    Private Shared __PageInspector_SetTraceDataMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")
    Private Shared __PageInspector_BeginRenderTracingMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("BeginRenderTracing")
    Private Shared __PageInspector_EndRenderTracingMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("EndRenderTracing")

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/comunes/error.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies As String() = New String(3) {}
            dependencies(0) = "~/comunes/error.aspx"
            dependencies(1) = "~/comunes/sql.aspx"
            dependencies(2) = "~/comunes/sql.aspx.vb"
            dependencies(3) = "~/comunes/error.aspx.vb"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLabel1() As System.Web.UI.WebControls.Label
        Dim ctrl As New System.Web.UI.WebControls.Label()
        Label1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Label1"
        ctrl.Font.Bold = True
        ctrl.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.Larger
        ctrl.Font.Names = New String() {"Verdana"}
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 505, 127, False})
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

    Private Sub __PageInspector_BeginRenderTracing(ByVal parameters As Object())
        If __PageInspector_BeginRenderTracingMethod IsNot Nothing Then
            __PageInspector_BeginRenderTracingMethod.Invoke(Nothing, parameters)
        End If
    End Sub

    Private Sub __PageInspector_EndRenderTracing(ByVal parameters As Object())
        If __PageInspector_EndRenderTracingMethod IsNot Nothing Then
            __PageInspector_EndRenderTracingMethod.Invoke(Nothing, parameters)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlIDSession() As System.Web.UI.WebControls.Label
        Dim ctrl As New System.Web.UI.WebControls.Label()
        IDSession = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "IDSession"
        ctrl.Font.Bold = True
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 732, 70, False})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLabel2() As System.Web.UI.WebControls.Label
        Dim ctrl As New System.Web.UI.WebControls.Label()
        Label2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Label2"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 859, 50, False})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLabel3() As System.Web.UI.WebControls.Label
        Dim ctrl As New System.Web.UI.WebControls.Label()
        Label3 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Label3"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 943, 50, False})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLabel4() As System.Web.UI.WebControls.Label
        Dim ctrl As New System.Web.UI.WebControls.Label()
        Label4 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Label4"
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1027, 50, False})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLError() As System.Web.UI.WebControls.Label
        Dim ctrl As New System.Web.UI.WebControls.Label()
        LError = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LError"
        ctrl.ForeColor = System.Drawing.Color.Red
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1155, 66, False})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLSQL() As System.Web.UI.WebControls.Label
        Dim ctrl As New System.Web.UI.WebControls.Label()
        LSQL = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LSQL"
        ctrl.ForeColor = System.Drawing.Color.Red
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1306, 64, False})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.ForeColor = System.Drawing.Color.White
        __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldg() As System.Web.UI.WebControls.DataGrid
        Dim ctrl As New System.Web.UI.WebControls.DataGrid()
        dg = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "dg"
        ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.Smaller
        __BuildControl__control2(ctrl.HeaderStyle)
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 1475, 152, False})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As System.Web.UI.LiteralControl
        Dim ctrl As New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2173, 8, True})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As System.Web.UI.LiteralControl
        Dim ctrl As New System.Web.UI.LiteralControl("Descargar Terminal Vellaro (LID)")
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2280, 31, True})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnLID() As System.Web.UI.WebControls.HyperLink
        Dim ctrl As New System.Web.UI.WebControls.HyperLink()
        BtnLID = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnLID"
        ctrl.Visible = False
        ctrl.NavigateUrl = "/privivan/utilerias/TC.exe"
        Dim text As System.Web.UI.LiteralControl = __BuildControl__control4()
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        parser.AddParsedSubObject(text)
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2181, 146, False})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As System.Web.UI.LiteralControl
        Dim ctrl As New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab)
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2327, 7, True})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlforma() As System.Web.UI.HtmlControls.HtmlForm
        Dim ctrl As New System.Web.UI.HtmlControls.HtmlForm()
        forma = ctrl
        ctrl.ID = "forma"
        ctrl.Name = "forma"
        Dim leading As System.Web.UI.LiteralControl = __BuildControl__control3()
        Dim link As System.Web.UI.WebControls.HyperLink
        Dim trailing As System.Web.UI.LiteralControl
        Dim parser As System.Web.UI.IParserAccessor = ctrl
        parser.AddParsedSubObject(leading)
        link = __BuildControlBtnLID()
        parser.AddParsedSubObject(link)
        trailing = __BuildControl__control5()
        parser.AddParsedSubObject(trailing)
        Me.__PageInspector_SetTraceData(New Object() {ctrl, Nothing, 2128, 213, False})
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As comunes_error_aspx)
        InitializeCulture()
        Dim title As System.Web.UI.WebControls.Label = __BuildControlLabel1()
        Dim session, label2Ctrl, label3Ctrl, label4Ctrl, errorLabel, sqlLabel As System.Web.UI.WebControls.Label
        Dim grid As System.Web.UI.WebControls.DataGrid
        Dim form As System.Web.UI.HtmlControls.HtmlForm
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(title)
        session = __BuildControlIDSession()
        parser.AddParsedSubObject(session)
        label2Ctrl = __BuildControlLabel2()
        parser.AddParsedSubObject(label2Ctrl)
        label3Ctrl = __BuildControlLabel3()
        parser.AddParsedSubObject(label3Ctrl)
        label4Ctrl = __BuildControlLabel4()
        parser.AddParsedSubObject(label4Ctrl)
        errorLabel = __BuildControlLError()
        parser.AddParsedSubObject(errorLabel)
        sqlLabel = __BuildControlLSQL()
        parser.AddParsedSubObject(sqlLabel)
        grid = __BuildControldg()
        parser.AddParsedSubObject(grid)
        form = __BuildControlforma()
        parser.AddParsedSubObject(form)
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 145, 360, True})
        Me.WriteUTF8ResourceString(__w, 0, 360, True)
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
        parameterContainer.Controls(0).RenderControl(__w)
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 632, 100, True})
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "    <td>ID Sesion: [")
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
        parameterContainer.Controls(1).RenderControl(__w)
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 802, 57, True})
        __w.Write(vbCrLf & "                    ]</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>")
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
        parameterContainer.Controls(2).RenderControl(__w)
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 909, 34, True})
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>")
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
        parameterContainer.Controls(3).RenderControl(__w)
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 993, 34, True})
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>")
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
        parameterContainer.Controls(4).RenderControl(__w)
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 1077, 78, True})
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td><hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>")
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
        parameterContainer.Controls(5).RenderControl(__w)
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 1221, 85, True})
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>")
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
        parameterContainer.Controls(6).RenderControl(__w)
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 1370, 105, True})
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td align=center>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab)
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
        parameterContainer.Controls(7).RenderControl(__w)
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 1627, 273, True})
        Me.WriteUTF8ResourceString(__w, 360, 273, True)
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 1900, 174, False})
        If Request("back") = "0" Then
            Response.Write("location='/privivan/selvoto.aspx';")
        Else
            Dim backSteps As Integer
            If Integer.TryParse(Request("back"), backSteps) Then
                Response.Write("history.go(" & backSteps.ToString() & ")")
            Else
                Response.Write("history.go()")
            End If
        End If
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 2074, 54, True})
        __w.Write(""" type=""button"" value=""Aceptar"" name=""Button1"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab)
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
        parameterContainer.Controls(8).RenderControl(__w)
        Me.__PageInspector_BeginRenderTracing(New Object() {__w, "/privivan/comunes/error.aspx", 2341, 54, True})
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        Me.__PageInspector_EndRenderTracing(New Object() {__w})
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
        Return -795977782
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
