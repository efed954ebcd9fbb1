Option Explicit On

Imports privivan
Imports System.Data.SqlClient

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class reportes_reportespersonalizados_sincronziar_reportes_bd_aspx
        Inherits privivan.sincronziar_reportes_bd
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/reportes/reportespersonalizados/sincronziar_reportes_bd.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies(6) As String
                dependencies(0) = "~/reportes/reportespersonalizados/sincronziar_reportes_bd.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/reportes/reportespersonalizados/sincronziar_reportes_bd.aspx.vb"
                dependencies(4) = "~/comunes/menu_arriba_configuracion.aspx"
                dependencies(5) = "~/comunes/arriba.asp"
                dependencies(6) = "~/comunes/idents.asp"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
            Me.AspCompatMode = True
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlMensaje() As Global.BunnyBear.msgBox
            Dim ctrl As Global.BunnyBear.msgBox = New Global.BunnyBear.msgBox()
            Me.Mensaje = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Mensaje"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.idenvalidar = ctrl
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar"
            ctrl.Name = "idenvalidar"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar2() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.idenvalidar2 = ctrl
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar2"
            ctrl.Name = "idenvalidar2"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControladaptador() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.adaptador = ctrl
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "adaptador"
            ctrl.Name = "adaptador"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrl As System.Web.UI.HtmlControls.HtmlInputHidden = New System.Web.UI.HtmlControls.HtmlInputHidden()
            Me.opcion = ctrl
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "opcion"
            ctrl.Name = "opcion"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As System.Web.UI.WebControls.Label
            Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
            Me.Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("Sincronizar Reportes Personalizados"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumEs() As System.Web.UI.WebControls.TextBox
            Dim ctrl As System.Web.UI.WebControls.TextBox = New System.Web.UI.WebControls.TextBox()
            Me.CNumEs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumEs"
            ctrl.Visible = False
            ctrl.Columns = 1
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As System.Web.UI.WebControls.TextBox
            Dim ctrl As System.Web.UI.WebControls.TextBox = New System.Web.UI.WebControls.TextBox()
            Me.CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Visible = False
            ctrl.Columns = 1
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCFormato() As System.Web.UI.WebControls.TextBox
            Dim ctrl As System.Web.UI.WebControls.TextBox = New System.Web.UI.WebControls.TextBox()
            Me.CFormato = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CFormato"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As System.Web.UI.WebControls.Label
            Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
            Me.LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLRazonSocialES() As System.Web.UI.WebControls.Label
            Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
            Me.LRazonSocialES = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LRazonSocialES"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnCerrar() As System.Web.UI.WebControls.Button
            Dim ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
            Me.BtnCerrar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnCerrar"
            ctrl.Text = "Cancelar"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnSincronizar() As System.Web.UI.WebControls.Button
            Dim ctrl As System.Web.UI.WebControls.Button = New System.Web.UI.WebControls.Button()
            Me.BtnSincronizar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "BtnSincronizar"
            ctrl.Text = "Sincronizar ->"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLBD() As System.Web.UI.WebControls.Label
            Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
            Me.LBD = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LBD"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            Dim fontNames(0) As String
            fontNames(0) = "Verdana"
            __ctrl.Font.Names = fontNames
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            __ctrl.Width = New System.Web.UI.WebControls.Unit(45.0R, System.Web.UI.WebControls.UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As System.Web.UI.WebControls.BoundColumn
            Dim column As System.Web.UI.WebControls.BoundColumn = New System.Web.UI.WebControls.BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Reporte"
            Me.__BuildControl__control5(column.HeaderStyle)
            Me.__BuildControl__control6(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            __ctrl.Width = New System.Web.UI.WebControls.Unit(45.0R, System.Web.UI.WebControls.UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As System.Web.UI.WebControls.BoundColumn
            Dim column As System.Web.UI.WebControls.BoundColumn = New System.Web.UI.WebControls.BoundColumn()
            column.DataField = "Procedimiento"
            column.HeaderText = "Procedimiento"
            Me.__BuildControl__control8(column.HeaderStyle)
            Me.__BuildControl__control9(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As System.Web.UI.WebControls.BoundColumn
            Dim column As System.Web.UI.WebControls.BoundColumn = New System.Web.UI.WebControls.BoundColumn()
            column.Visible = False
            column.DataField = "Detallado"
            column.HeaderText = "Detallado"
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As System.Web.UI.WebControls.BoundColumn
            Dim column As System.Web.UI.WebControls.BoundColumn = New System.Web.UI.WebControls.BoundColumn()
            column.Visible = False
            column.DataField = "TipoReporte"
            column.HeaderText = "TipoReporte"
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As System.Web.UI.WebControls.BoundColumn
            Dim column As System.Web.UI.WebControls.BoundColumn = New System.Web.UI.WebControls.BoundColumn()
            column.Visible = False
            column.DataField = "RepGas"
            column.HeaderText = "RepGas"
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As System.Web.UI.WebControls.BoundColumn
            Dim column As System.Web.UI.WebControls.BoundColumn = New System.Web.UI.WebControls.BoundColumn()
            column.Visible = False
            column.DataField = "TipoOpcion"
            column.HeaderText = "TipoOpcion"
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As System.Web.UI.WebControls.DataGridColumnCollection)
            Dim colDescripcion As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control4()
            __ctrl.Add(colDescripcion)
            Dim colProcedimiento As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control7()
            __ctrl.Add(colProcedimiento)
            Dim colDetallado As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control10()
            __ctrl.Add(colDetallado)
            Dim colTipoReporte As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control11()
            __ctrl.Add(colTipoReporte)
            Dim colRepGas As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control12()
            __ctrl.Add(colRepGas)
            Dim colTipoOpcion As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control13()
            __ctrl.Add(colTipoOpcion)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As System.Web.UI.WebControls.DataGridPagerStyle)
            __ctrl.Mode = System.Web.UI.WebControls.PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosradec() As System.Web.UI.WebControls.DataGrid
            Dim ctrl As System.Web.UI.WebControls.DataGrid = New System.Web.UI.WebControls.DataGrid()
            Me.Datosradec = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "Datosradec"
            Dim fontNames(0) As String
            fontNames(0) = "Verdana"
            ctrl.Font.Names = fontNames
            ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.XSmall
            ctrl.AutoGenerateColumns = False
            ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
            ctrl.Width = New System.Web.UI.WebControls.Unit(95.0R, System.Web.UI.WebControls.UnitType.Percentage)
            ctrl.ShowFooter = True
            Me.__BuildControl__control2(ctrl.HeaderStyle)
            Me.__BuildControl__control3(ctrl.Columns)
            Me.__BuildControl__control14(ctrl.PagerStyle)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            Dim fontNames(0) As String
            fontNames(0) = "Verdana"
            __ctrl.Font.Names = fontNames
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            __ctrl.Width = New System.Web.UI.WebControls.Unit(45.0R, System.Web.UI.WebControls.UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control19(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As System.Web.UI.WebControls.BoundColumn
            Dim column As System.Web.UI.WebControls.BoundColumn = New System.Web.UI.WebControls.BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Reporte"
            Me.__BuildControl__control18(column.HeaderStyle)
            Me.__BuildControl__control19(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control21(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            __ctrl.Width = New System.Web.UI.WebControls.Unit(45.0R, System.Web.UI.WebControls.UnitType.Percentage)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control22(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            __ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As System.Web.UI.WebControls.BoundColumn
            Dim column As System.Web.UI.WebControls.BoundColumn = New System.Web.UI.WebControls.BoundColumn()
            column.DataField = "Procedimiento"
            column.HeaderText = "Procedimiento"
            Me.__BuildControl__control21(column.HeaderStyle)
            Me.__BuildControl__control22(column.ItemStyle)
            Return column
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control16(ByVal __ctrl As System.Web.UI.WebControls.DataGridColumnCollection)
            Dim colDescripcion As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control17()
            __ctrl.Add(colDescripcion)
            Dim colProcedimiento As System.Web.UI.WebControls.BoundColumn = Me.__BuildControl__control20()
            __ctrl.Add(colProcedimiento)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control23(ByVal __ctrl As System.Web.UI.WebControls.DataGridPagerStyle)
            __ctrl.Mode = System.Web.UI.WebControls.PagerMode.NumericPages
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlDatosXXX() As System.Web.UI.WebControls.DataGrid
            Dim ctrl As System.Web.UI.WebControls.DataGrid = New System.Web.UI.WebControls.DataGrid()
            Me.DatosXXX = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "DatosXXX"
            ctrl.ShowFooter = True
            ctrl.Width = New System.Web.UI.WebControls.Unit(95.0R, System.Web.UI.WebControls.UnitType.Percentage)
            ctrl.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center
            ctrl.AutoGenerateColumns = False
            ctrl.Font.Size = System.Web.UI.WebControls.FontUnit.XSmall
            Dim fontNames(0) As String
            fontNames(0) = "Verdana"
            ctrl.Font.Names = fontNames
            Me.__BuildControl__control15(ctrl.HeaderStyle)
            Me.__BuildControl__control16(ctrl.Columns)
            Me.__BuildControl__control23(ctrl.PagerStyle)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLInfo() As System.Web.UI.WebControls.Label
            Dim ctrl As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
            Me.LInfo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "LInfo"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As System.Web.UI.HtmlControls.HtmlForm
            Dim ctrl As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
            Me.forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim ctrlIdenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrlLRazonSocialES As System.Web.UI.WebControls.Label
            Dim ctrlBtnCerrar, ctrlBtnSincronizar As System.Web.UI.WebControls.Button
            Dim ctrlLBD As System.Web.UI.WebControls.Label
            Dim ctrlDatosradec, ctrlDatosXXX As System.Web.UI.WebControls.DataGrid
            Dim ctrlLInfo As System.Web.UI.WebControls.Label
            Dim ctrlIdenvalidar2, ctrlAdaptador, ctrlOpcion As System.Web.UI.HtmlControls.HtmlInputHidden
            Dim ctrlTitulo As System.Web.UI.WebControls.Label
            Dim ctrlCNumEs, ctrlCNumUsuario, ctrlCFormato As System.Web.UI.WebControls.TextBox
            Dim ctrlLUsuario As System.Web.UI.WebControls.Label
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & StrDup(3, vbTab)))
            ctrlIdenvalidar = Me.__BuildControlidenvalidar()
            parser.AddParsedSubObject(ctrlIdenvalidar)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            ctrlIdenvalidar2 = Me.__BuildControlidenvalidar2()
            parser.AddParsedSubObject(ctrlIdenvalidar2)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            ctrlAdaptador = Me.__BuildControladaptador()
            parser.AddParsedSubObject(ctrlAdaptador)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            ctrlOpcion = Me.__BuildControlopcion()
            parser.AddParsedSubObject(ctrlOpcion)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19998, 1003, True))
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
            ctrlTitulo = Me.__BuildControlTitulo()
            parser.AddParsedSubObject(ctrlTitulo)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>"))
            ctrlCNumEs = Me.__BuildControlCNumEs()
            parser.AddParsedSubObject(ctrlCNumEs)
            ctrlCNumUsuario = Me.__BuildControlCNumUsuario()
            parser.AddParsedSubObject(ctrlCNumUsuario)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & StrDup(6, vbTab)))
            ctrlCFormato = Me.__BuildControlCFormato()
            parser.AddParsedSubObject(ctrlCFormato)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecVerde"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#006600"">" & vbCrLf & StrDup(8, vbTab) & "<td width=""80%""></td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
            ctrlLUsuario = Me.__BuildControlLUsuario()
            parser.AddParsedSubObject(ctrlLUsuario)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td height=""40"">"))
            ctrlLRazonSocialES = Me.__BuildControlLRazonSocialES()
            parser.AddParsedSubObject(ctrlLRazonSocialES)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td height=""40"">" & vbCrLf & StrDup(12, vbTab)))
            ctrlBtnCerrar = Me.__BuildControlBtnCerrar()
            parser.AddParsedSubObject(ctrlBtnCerrar)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21001, 428, True))
            ctrlBtnSincronizar = Me.__BuildControlBtnSincronizar()
            parser.AddParsedSubObject(ctrlBtnSincronizar)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td width=""33%"" align=""middle"">" & vbCrLf & StrDup(12, vbTab)))
            ctrlLBD = Me.__BuildControlLBD()
            parser.AddParsedSubObject(ctrlLBD)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(21429, 267, True))
            ctrlDatosradec = Me.__BuildControlDatosradec()
            parser.AddParsedSubObject(ctrlDatosradec)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""50%"" align=""middle"" valign=""top"">" & vbCrLf & StrDup(9, vbTab)))
            ctrlDatosXXX = Me.__BuildControlDatosXXX()
            parser.AddParsedSubObject(ctrlDatosXXX)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("<br />" & vbCrLf & StrDup(9, vbTab)))
            ctrlLInfo = Me.__BuildControlLInfo()
            parser.AddParsedSubObject(ctrlLInfo)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab)))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As reportes_reportespersonalizados_sincronziar_reportes_bd_aspx)
            Me.InitializeCulture()
            Dim ctrlMensaje As Global.BunnyBear.msgBox = Me.__BuildControlMensaje()
            Dim ctrlForma As System.Web.UI.HtmlControls.HtmlForm
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(ctrlMensaje)
            ctrlForma = Me.__BuildControlforma()
            parser.AddParsedSubObject(ctrlForma)
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            Me.WriteUTF8ResourceString(__w, 21696, 431, True)
            Dim UsuarioSesion As String = CStr(Session("idenvalidar"))
            Dim cn As SqlConnection = Nothing
            Dim cmd As SqlCommand = New SqlCommand()
            Dim RegUsuario As SqlDataReader = Nothing
            Dim Consulta As String
            Dim Preadsql As String
            Dim Conexion As String = CStr(Application("Conexion"))
            Consulta = ""
            Preadsql = ""
            Dim opcion12 As Boolean = False
            Dim opcion95 As Boolean = False
            Dim AccUsers As Boolean = False
            Dim opcion111 As Boolean = False
            Dim opcion112 As Boolean = False
            Dim opcion113 As Boolean = False
            Dim opcion114 As Boolean = False
            Dim opcion91 As Boolean = False
            Dim opcion107 As Boolean = False
            Dim opcion57 As Boolean = False
            Dim opcion59 As Boolean = False
            Dim opcion61 As Boolean = False
            Dim opcion63 As Boolean = False
            Dim opcion137 As Boolean = False
            Dim opcion130 As Boolean = False
            Dim opcion131 As Boolean = False
            Dim opcion69 As Boolean = False

            cn = New SqlConnection(Conexion)
            cn.Open()
            cmd.Connection = cn
            Consulta = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            cmd.CommandText = Consulta
            cmd.Parameters.AddWithValue("@identificador", If(UsuarioSesion, ""))
            RegUsuario = cmd.ExecuteReader()
            While RegUsuario.Read()
                Select Case RegUsuario("opcion")
                    Case "12"
                        opcion12 = True
                    Case "69"
                        opcion69 = True
                    Case "95"
                        opcion95 = True
                    Case "91"
                        opcion91 = True
                    Case "111" '  Baja Centros
                        opcion111 = True
                    Case "112" '  Macuta Centros
                        opcion112 = True
                    Case "113" '  Modificaciones Centros
                        opcion113 = True
                    Case "114" '  Consultas Centro
                        opcion114 = True
                    Case "57"
                        opcion57 = True
                    Case "59"
                        opcion59 = True
                    Case "61"
                        opcion61 = True
                    Case "63"
                        opcion63 = True
                    Case "137"
                        opcion137 = True
                    Case "130"
                        opcion130 = True
                    Case "131"
                        opcion131 = True
                    Case "107"
                        opcion107 = True
                End Select
            End While
            RegUsuario.Close()
            cn.Close()

            Me.WriteUTF8ResourceString(__w, 22127, 2017, True)
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
            If opcion91 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
            End If
            If opcion63 Then
                __w.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
            If opcion91 Then
                __w.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
            End If
            If opcion137 Then
                __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 24144, 1846, True)
            If opcion113 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
            End If
            If opcion111 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
            End If
            If opcion114 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
            End If
            If opcion113 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
            End If
            If opcion113 Or opcion111 Or opcion114 Then
                __w.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 25990, 736, True)
            If opcion95 Then
                __w.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
            End If
            If opcion12 Then
                __w.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
            End If
            If opcion112 Then
                Me.WriteUTF8ResourceString(__w, 26726, 567, True)
            End If
            If opcion91 Then
                Me.WriteUTF8ResourceString(__w, 27293, 321, True)
            End If
            If opcion107 Then
                __w.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</script>")
            Me.WriteUTF8ResourceString(__w, 27614, 1140, False)
            __w.Write(vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            If UCase(Application("BD")) <> "SELVOTO" Then
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            __w.Write("</font>" & vbCrLf)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab))
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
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
            Return -1617266750
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
