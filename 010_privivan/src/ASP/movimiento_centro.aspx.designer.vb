Imports privivan
Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_consultas_movimientos_movimiento_centro_aspx
        Inherits privivan.movimiento_centro
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object
        Private Shared __PageInspector_SetTraceDataMethod As System.Reflection.MethodInfo = __PageInspector_LoadHelper("SetTraceData")

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/gasolinera/consultas/movimientos/movimiento_centro.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies(3) As String
                dependencies(0) = "~/gasolinera/consultas/movimientos/movimiento_centro.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/gasolinera/consultas/movimientos/movimiento_centro.aspx.vb"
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
        Private Function __BuildControl__control2() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "<html>" & vbCrLf & vbTab & "<head>" & vbCrLf & StrDup(2, vbTab) & "<LINK href=""/privivan/css/Estilo3.css"" rel=""stylesheet""></LINK>" & vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 168, 107, True})
            Return literal
        End Function

        Private Shared Function __PageInspector_LoadHelper(ByVal helperName As String) As System.Reflection.MethodInfo
            Dim helperType As Type = Type.GetType("Microsoft.VisualStudio.Web.PageInspector.Runtime.WebForms.TraceHelpers, Microsoft.VisualStudio.Web.PageInspector.Tracing, Version=2.3.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", False, False)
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
        Private Function __BuildControl__control3() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">" & vbCrLf & StrDup(6, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 339, 94, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & StrDup(7, vbTab) & "<table class=""TablaSecAzul"">" & vbCrLf & StrDup(8, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(9, vbTab) & "<td>Datos Movimiento</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(8, vbTab) & "<tr>" & vbCrLf & StrDup(9, vbTab) & "<td>" & vbCrLf & StrDup(10, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Empresa</td>" & vbCrLf & StrDup(12, vbTab) & "<td colSpan=""3"">" & vbCrLf & StrDup(13, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 486, 279, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRazonSocial() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            LRazonSocial = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "LRazonSocial"
            label.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 765, 73, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Siglas</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 838, 102, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLSiglas() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            LSiglas = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "LSiglas"
            label.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 940, 68, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Folio</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 1008, 66, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLFolio() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            LFolio = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "LFolio"
            label.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 1074, 67, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Despachador</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 1141, 107, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLDespachador() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            LDespachador = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "LDespachador"
            label.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 1248, 73, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Fecha</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 1321, 66, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLFecha() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            LFecha = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "LFecha"
            label.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 1387, 67, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Num Es.</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 1454, 103, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLNumEs() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            LNumEs = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "LNumEs"
            label.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 1557, 67, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Fecha Fact.</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 1624, 72, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLFechaFact() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            LFechaFact = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "LFechaFact"
            label.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 1696, 71, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Pos. de Carga</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 1767, 109, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLPosCarga() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            LPosCarga = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "LPosCarga"
            label.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 1876, 70, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Saldo</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 1946, 66, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLSaldo() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            LSaldo = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "LSaldo"
            label.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 2012, 67, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(11, vbTab) & "<tr>" & vbCrLf & StrDup(12, vbTab) & "<td>Factura</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 2079, 103, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLFactura() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            LFactura = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "LFactura"
            label.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 2182, 69, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(12, vbTab) & "<td>Num Centro</td>" & vbCrLf & StrDup(12, vbTab) & "<td>" & vbCrLf & StrDup(13, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 2251, 71, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLNumCentro() As System.Web.UI.WebControls.Label
            Dim label As New System.Web.UI.WebControls.Label()
            LNumCentro = label
            label.ApplyStyleSheetSkin(Me)
            CType(label, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            label.ID = "LNumCentro"
            label.Font.Bold = True
            Me.__PageInspector_SetTraceData(New Object() {label, Nothing, 2322, 90, False})
            Return label
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "</table>" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 2412, 99, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanel() As System.Web.UI.WebControls.Panel
            Dim newPanel As New System.Web.UI.WebControls.Panel()
            Panel = newPanel
            newPanel.ApplyStyleSheetSkin(Me)
            newPanel.ID = "Panel"
            newPanel.Visible = False
            Dim literal4 As System.Web.UI.LiteralControl = __BuildControl__control4()
            Dim fechaLabel As System.Web.UI.WebControls.Label
            Dim literal9 As System.Web.UI.LiteralControl
            Dim numEsLabel As System.Web.UI.WebControls.Label
            Dim literal10 As System.Web.UI.LiteralControl
            Dim fechaFactLabel As System.Web.UI.WebControls.Label
            Dim literal11 As System.Web.UI.LiteralControl
            Dim posCargaLabel As System.Web.UI.WebControls.Label
            Dim literal12 As System.Web.UI.LiteralControl
            Dim saldoLabel As System.Web.UI.WebControls.Label
            Dim literal13 As System.Web.UI.LiteralControl
            Dim razonSocialLabel, facturaLabel As System.Web.UI.WebControls.Label
            Dim literal14 As System.Web.UI.LiteralControl
            Dim numCentroLabel As System.Web.UI.WebControls.Label
            Dim literal15, literal5 As System.Web.UI.LiteralControl
            Dim siglasLabel As System.Web.UI.WebControls.Label
            Dim literal6 As System.Web.UI.LiteralControl
            Dim folioLabel As System.Web.UI.WebControls.Label
            Dim literal7 As System.Web.UI.LiteralControl
            Dim despachadorLabel As System.Web.UI.WebControls.Label
            Dim literal8 As System.Web.UI.LiteralControl
            Dim parser As System.Web.UI.IParserAccessor = newPanel
            parser.AddParsedSubObject(literal4)
            razonSocialLabel = __BuildControlLRazonSocial()
            parser.AddParsedSubObject(razonSocialLabel)
            literal5 = __BuildControl__control5()
            parser.AddParsedSubObject(literal5)
            siglasLabel = __BuildControlLSiglas()
            parser.AddParsedSubObject(siglasLabel)
            literal6 = __BuildControl__control6()
            parser.AddParsedSubObject(literal6)
            folioLabel = __BuildControlLFolio()
            parser.AddParsedSubObject(folioLabel)
            literal7 = __BuildControl__control7()
            parser.AddParsedSubObject(literal7)
            despachadorLabel = __BuildControlLDespachador()
            parser.AddParsedSubObject(despachadorLabel)
            literal8 = __BuildControl__control8()
            parser.AddParsedSubObject(literal8)
            fechaLabel = __BuildControlLFecha()
            parser.AddParsedSubObject(fechaLabel)
            literal9 = __BuildControl__control9()
            parser.AddParsedSubObject(literal9)
            numEsLabel = __BuildControlLNumEs()
            parser.AddParsedSubObject(numEsLabel)
            literal10 = __BuildControl__control10()
            parser.AddParsedSubObject(literal10)
            fechaFactLabel = __BuildControlLFechaFact()
            parser.AddParsedSubObject(fechaFactLabel)
            literal11 = __BuildControl__control11()
            parser.AddParsedSubObject(literal11)
            posCargaLabel = __BuildControlLPosCarga()
            parser.AddParsedSubObject(posCargaLabel)
            literal12 = __BuildControl__control12()
            parser.AddParsedSubObject(literal12)
            saldoLabel = __BuildControlLSaldo()
            parser.AddParsedSubObject(saldoLabel)
            literal13 = __BuildControl__control13()
            parser.AddParsedSubObject(literal13)
            facturaLabel = __BuildControlLFactura()
            parser.AddParsedSubObject(facturaLabel)
            literal14 = __BuildControl__control14()
            parser.AddParsedSubObject(literal14)
            numCentroLabel = __BuildControlLNumCentro()
            parser.AddParsedSubObject(numCentroLabel)
            literal15 = __BuildControl__control15()
            parser.AddParsedSubObject(literal15)
            Me.__PageInspector_SetTraceData(New Object() {newPanel, Nothing, 433, 2090, False})
            Return newPanel
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & StrDup(6, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 2523, 8, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & StrDup(7, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(8, vbTab) & "<tr>" & vbCrLf & StrDup(9, vbTab) & "<td align=""middle"">No se Encontro el Movimiento" & vbCrLf & StrDup(9, vbTab) & "</td>" & vbCrLf & StrDup(8, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 2586, 163, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanelNo() As System.Web.UI.WebControls.Panel
            Dim newPanel As New System.Web.UI.WebControls.Panel()
            PanelNo = newPanel
            newPanel.ApplyStyleSheetSkin(Me)
            newPanel.ID = "PanelNo"
            newPanel.Visible = False
            Dim literal17 As System.Web.UI.LiteralControl = __BuildControl__control17()
            Dim parser As System.Web.UI.IParserAccessor = newPanel
            parser.AddParsedSubObject(literal17)
            Me.__PageInspector_SetTraceData(New Object() {newPanel, Nothing, 2531, 230, False})
            Return newPanel
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 2761, 33, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            forma = form
            form.ID = "forma"
            form.Name = "forma"
            CType(form, System.Web.UI.IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim literal3 As System.Web.UI.LiteralControl = __BuildControl__control3()
            Dim mainPanel As System.Web.UI.WebControls.Panel
            Dim literal16 As System.Web.UI.LiteralControl
            Dim noPanel As System.Web.UI.WebControls.Panel
            Dim literal18 As System.Web.UI.LiteralControl
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(literal3)
            mainPanel = __BuildControlPanel()
            parser.AddParsedSubObject(mainPanel)
            literal16 = __BuildControl__control16()
            parser.AddParsedSubObject(literal16)
            noPanel = __BuildControlPanelNo()
            parser.AddParsedSubObject(noPanel)
            literal18 = __BuildControl__control18()
            parser.AddParsedSubObject(literal18)
            Me.__PageInspector_SetTraceData(New Object() {form, Nothing, 275, 2526, False})
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Me.__PageInspector_SetTraceData(New Object() {literal, Nothing, 2801, 21, True})
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_consultas_movimientos_movimiento_centro_aspx)
            InitializeCulture()
            Dim literal2 As System.Web.UI.LiteralControl = __BuildControl__control2()
            Dim form As System.Web.UI.HtmlControls.HtmlForm
            Dim literal19 As System.Web.UI.LiteralControl
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal2)
            form = __BuildControlforma()
            parser.AddParsedSubObject(form)
            literal19 = __BuildControl__control19()
            parser.AddParsedSubObject(literal19)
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
            Return 1129547683
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
