Option Explicit On

Imports privivan
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class gasolinera_administracion_corteturno_listar_cortes_turno_edicion_pc_aspx
    Inherits Global.privivan.listar_cortes_turno_edicion_pc
    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/gasolinera/administracion/corteturno/listar_cortes_turno_edicion_pc.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencias(6) As String
            dependencias(0) = "~/gasolinera/administracion/corteturno/listar_cortes_turno_edicion_pc.aspx"
            dependencias(1) = "~/comunes/sql.aspx"
            dependencias(2) = "~/comunes/sql.aspx.vb"
            dependencias(3) = "~/gasolinera/administracion/corteturno/listar_cortes_turno_edicion_pc.aspx.vb"
            dependencias(4) = "~/comunes/menu_arriba_operacion.aspx"
            dependencias(5) = "~/comunes/arriba.asp"
            dependencias(6) = "~/comunes/idents.asp"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencias)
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

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlMensaje() As Global.BunnyBear.msgBox
        Dim ctrl As New Global.BunnyBear.msgBox()
        Me.Mensaje = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Mensaje"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        Me.idenvalidar = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar"
        ctrl.Name = "idenvalidar"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        Me.idenvalidar2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar2"
        ctrl.Name = "idenvalidar2"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        Me.adaptador = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "adaptador"
        ctrl.Name = "adaptador"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        Me.opcion = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "opcion"
        ctrl.Name = "opcion"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlTitulo() As Label
        Dim ctrl As New Label()
        Me.Titulo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Editar Cortes de Turno"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim ctrl As New TextBox()
        Me.CNumUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumUsuario"
        ctrl.Columns = 1
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCNumEs() As TextBox
        Dim ctrl As New TextBox()
        Me.CNumEs = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumEs"
        ctrl.Columns = 1
        ctrl.Visible = False
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlLUsuario() As Label
        Dim ctrl As New Label()
        Me.LUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUsuario"
        ctrl.CssClass = "Labels"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCFechaInicial() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        Me.CFechaInicial = ctrl
        ctrl.ID = "CFechaInicial"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
        ctrl.Size = 10
        ctrl.Name = "CFechaInicial"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVFechaInicial() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        Me.VFechaInicial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VFechaInicial"
        ctrl.ErrorMessage = "*"
        ctrl.ControlToValidate = "CFechaInicial"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlREFechaInicial() As CompareValidator
        Dim ctrl As New CompareValidator()
        Me.REFechaInicial = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REFechaInicial"
        ctrl.ErrorMessage = "dd-mm-aaaa"
        ctrl.ControlToValidate = "CFechaInicial"
        ctrl.Operator = ValidationCompareOperator.GreaterThan
        ctrl.ValueToCompare = "01-01-2003"
        ctrl.Type = ValidationDataType.Date
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtnBuscar() As Button
        Dim ctrl As New Button()
        Me.BtnBuscar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnBuscar"
        ctrl.Text = "Buscar Cortes"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtnBuscarUltimoEditado() As Button
        Dim ctrl As New Button()
        Me.BtnBuscarUltimoEditado = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnBuscarUltimoEditado"
        ctrl.Text = "Buscar Siguiente Corte a Editar"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlBtnCancela() As Button
        Dim ctrl As New Button()
        Me.BtnCancela = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnCancela"
        ctrl.Text = "Cancelar"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlCFechaFinal() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        Me.CFechaFinal = ctrl
        ctrl.ID = "CFechaFinal"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
        ctrl.Size = 10
        ctrl.Name = "CFechaInicial"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlVFechaFinal() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        Me.VFechaFinal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VFechaFinal"
        ctrl.ErrorMessage = "*"
        ctrl.ControlToValidate = "CFechaFinal"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlREFechaFinal() As CompareValidator
        Dim ctrl As New CompareValidator()
        Me.REFechaFinal = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REFechaFinal"
        ctrl.ErrorMessage = "dd-mm-aaaa"
        ctrl.ControlToValidate = "CFechaFinal"
        ctrl.Operator = ValidationCompareOperator.GreaterThan
        ctrl.ValueToCompare = "01-01-2003"
        ctrl.Type = ValidationDataType.Date
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlChkDetallesPosCarga() As CheckBox
        Dim ctrl As New CheckBox()
        Me.ChkDetallesPosCarga = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "ChkDetallesPosCarga"
        ctrl.Text = "Imprimir Detalles por Posicion de Carga"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlChkDetallesDesp() As CheckBox
        Dim ctrl As New CheckBox()
        Me.ChkDetallesDesp = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "ChkDetallesDesp"
        ctrl.Text = "Imprimir Detalles por Despachador"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlChkDetalles() As CheckBox
        Dim ctrl As New CheckBox()
        Me.ChkDetalles = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "ChkDetalles"
        ctrl.Text = "Imprimir Detalles de Corte de Turno"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlChkImprimirSimplificado() As CheckBox
        Dim ctrl As New CheckBox()
        Me.ChkImprimirSimplificado = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
        ctrl.ID = "ChkImprimirSimplificado"
        ctrl.Text = "Imprimir Reporte Completo"
        ctrl.Checked = True
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Names = New String() {"Verdana"}
        __ctrl.Font.Bold = True
        __ctrl.Wrap = False
        __ctrl.HorizontalAlign = HorizontalAlign.Center
        __ctrl.ForeColor = System.Drawing.Color.White
        __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control5(ByVal __ctrl As TableItemStyle)
        __ctrl.Font.Bold = True
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control4() As BoundColumn
        Dim ctrl As New BoundColumn()
        ctrl.DataField = "NumCorteTurno"
        ctrl.HeaderText = "No. Corte"
        Me.__BuildControl__control5(ctrl.ItemStyle)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control7(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control6() As BoundColumn
        Dim ctrl As New BoundColumn()
        ctrl.DataField = "Fecha"
        ctrl.HeaderText = "Fecha"
        Me.__BuildControl__control7(ctrl.ItemStyle)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control9(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control8() As BoundColumn
        Dim ctrl As New BoundColumn()
        ctrl.DataField = "FechaEdicion"
        ctrl.HeaderText = "Fecha Edicion"
        Me.__BuildControl__control9(ctrl.ItemStyle)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control10() As BoundColumn
        Dim ctrl As New BoundColumn()
        ctrl.DataField = "Descripcion"
        ctrl.HeaderText = "Descripcion"
        Me.__BuildControl__control11(ctrl.ItemStyle)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control13(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control12() As HyperLinkColumn
        Dim ctrl As New HyperLinkColumn()
        ctrl.Text = "Capturar Detalles"
        ctrl.DataNavigateUrlField = "NumCorteTurno"
        ctrl.DataNavigateUrlFormatString = "capturar_aceites.aspx?NumCorteTurno={0}"
        Me.__BuildControl__control13(ctrl.ItemStyle)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control15(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control14() As HyperLinkColumn
        Dim ctrl As New HyperLinkColumn()
        ctrl.Visible = False
        ctrl.Text = "Capturar Dinero etc."
        ctrl.DataNavigateUrlField = "NumCorteTurno"
        ctrl.DataNavigateUrlFormatString = "capturar_dinero.aspx?NumCorteTurno={0}"
        Me.__BuildControl__control15(ctrl.ItemStyle)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control17(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control16() As BoundColumn
        Dim ctrl As New BoundColumn()
        ctrl.Visible = False
        ctrl.DataField = "NumCorteTurno"
        Me.__BuildControl__control17(ctrl.ItemStyle)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control19(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control18() As ButtonColumn
        Dim ctrl As New ButtonColumn()
        ctrl.Text = "Imprimir"
        ctrl.CommandName = "Delete"
        Me.__BuildControl__control19(ctrl.ItemStyle)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control20() As BoundColumn
        Dim ctrl As New BoundColumn()
        ctrl.Visible = False
        ctrl.DataField = "ProximoEditar"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control21() As BoundColumn
        Dim ctrl As New BoundColumn()
        ctrl.Visible = False
        ctrl.DataField = "UltimoEditado"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control24() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CausesValidation = False
        ctrl.CommandName = "Update"
        ctrl.OnClientClick = "SeguroDeCerrar();"
        ctrl.Text = "Cerrar Corte"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control23(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & New String(" "c, 40)))
        Dim boton As LinkButton = Me.__BuildControl__control24()
        parser.AddParsedSubObject(boton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & New String(" "c, 36)))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control22() As TemplateColumn
        Dim ctrl As New TemplateColumn()
        ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control23))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControl__control25() As BoundColumn
        Dim ctrl As New BoundColumn()
        ctrl.Visible = False
        ctrl.DataField = "CorteCerrado"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control3(ByVal __ctrl As DataGridColumnCollection)
        __ctrl.Add(Me.__BuildControl__control4())
        __ctrl.Add(Me.__BuildControl__control6())
        __ctrl.Add(Me.__BuildControl__control8())
        __ctrl.Add(Me.__BuildControl__control10())
        __ctrl.Add(Me.__BuildControl__control12())
        __ctrl.Add(Me.__BuildControl__control14())
        __ctrl.Add(Me.__BuildControl__control16())
        __ctrl.Add(Me.__BuildControl__control18())
        __ctrl.Add(Me.__BuildControl__control20())
        __ctrl.Add(Me.__BuildControl__control21())
        __ctrl.Add(Me.__BuildControl__control22())
        __ctrl.Add(Me.__BuildControl__control25())
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControl__control26(ByVal __ctrl As DataGridPagerStyle)
        __ctrl.Mode = PagerMode.NumericPages
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlDatosCortes() As DataGrid
        Dim ctrl As New DataGrid()
        Me.DatosCortes = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DatosCortes"
        ctrl.Width = New Unit(95.0R, UnitType.Percentage)
        ctrl.Font.Names = New String() {"Verdana"}
        ctrl.Font.Size = FontUnit.XSmall
        ctrl.AllowPaging = True
        ctrl.AutoGenerateColumns = False
        ctrl.HorizontalAlign = HorizontalAlign.Center
        ctrl.ShowFooter = True
        Me.__BuildControl__control2(ctrl.HeaderStyle)
        Me.__BuildControl__control3(ctrl.Columns)
        Me.__BuildControl__control26(ctrl.PagerStyle)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Function __BuildControlforma() As HtmlForm
        Dim ctrl As New HtmlForm()
        Me.forma = ctrl
        ctrl.ID = "forma"
        CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        ctrl.Name = "forma"
        Dim mensajeCtrl As Global.BunnyBear.msgBox = Me.__BuildControlMensaje()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(mensajeCtrl)
        parser.AddParsedSubObject(Me.__BuildControlidenvalidar())
        parser.AddParsedSubObject(Me.__BuildControlidenvalidar2())
        parser.AddParsedSubObject(Me.__BuildControladaptador())
        parser.AddParsedSubObject(Me.__BuildControlopcion())
        parser.AddParsedSubObject(Me.__BuildControlTitulo())
        parser.AddParsedSubObject(Me.__BuildControlCNumUsuario())
        parser.AddParsedSubObject(Me.__BuildControlCNumEs())
        parser.AddParsedSubObject(Me.__BuildControlLUsuario())
        parser.AddParsedSubObject(Me.__BuildControlCFechaInicial())
        parser.AddParsedSubObject(Me.__BuildControlVFechaInicial())
        parser.AddParsedSubObject(Me.__BuildControlREFechaInicial())
        parser.AddParsedSubObject(Me.__BuildControlBtnBuscar())
        parser.AddParsedSubObject(Me.__BuildControlBtnBuscarUltimoEditado())
        parser.AddParsedSubObject(Me.__BuildControlBtnCancela())
        parser.AddParsedSubObject(Me.__BuildControlCFechaFinal())
        parser.AddParsedSubObject(Me.__BuildControlVFechaFinal())
        parser.AddParsedSubObject(Me.__BuildControlREFechaFinal())
        parser.AddParsedSubObject(Me.__BuildControlChkDetallesPosCarga())
        parser.AddParsedSubObject(Me.__BuildControlChkDetallesDesp())
        parser.AddParsedSubObject(Me.__BuildControlChkDetalles())
        parser.AddParsedSubObject(Me.__BuildControlChkImprimirSimplificado())
        parser.AddParsedSubObject(Me.__BuildControlDatosCortes())
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
        Return ctrl
    End Function

    Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & vbTab & vbTab)
        __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
        If UCase(Application("BD")) <> "SELVOTO" Then
            Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
        End If
        __w.Write("</font>" & vbCrLf)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab)
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf)
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf)
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf)
        parameterContainer.Controls(4).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 9321, 1003, True)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & New String(ControlChars.Tab, 4) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 5) & "<td align=""middle"">")
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 4) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 4) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 5) & "<td>" & vbCrLf & New String(ControlChars.Tab, 6) & "<hr>" & vbCrLf & New String(ControlChars.Tab, 6))
        parameterContainer.Controls(6).RenderControl(__w)
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 4) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 4) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 5) & "<td>" & vbCrLf & New String(ControlChars.Tab, 6) & "<table class=""TablaSecVerde"" cellSpacing=""0"" align=""center"">" & vbCrLf & New String(ControlChars.Tab, 7) & "<tr bgColor=""#006600"">" & vbCrLf & New String(ControlChars.Tab, 8) & "<td width=""80%"">Búsqueda de Cortes de Turno</td>" & vbCrLf & New String(ControlChars.Tab, 8) & "<td width=""20%"">Usuario:" & vbCrLf & New String(ControlChars.Tab, 9))
        parameterContainer.Controls(8).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 7) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 7) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 8) & "<td colSpan=""2"">" & vbCrLf & New String(ControlChars.Tab, 9) & "<table id=""T1"" class=""TablaAncha"">" & vbCrLf & New String(ControlChars.Tab, 10) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td>Fecha Inicial</td>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td>")
        parameterContainer.Controls(9).RenderControl(__w)
        __w.Write(vbCrLf & New String(ControlChars.Tab, 12))
        parameterContainer.Controls(10).RenderControl(__w)
        parameterContainer.Controls(11).RenderControl(__w)
        __w.Write(vbCrLf & New String(" "c, 48))
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write(vbCrLf & New String(" "c, 48))
        parameterContainer.Controls(13).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td align=""right"">&nbsp;" & vbCrLf & New String(ControlChars.Tab, 12))
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 10) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 10) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td>Fecha Final" & vbCrLf & New String(ControlChars.Tab, 11) & "</td>" & vbCrLf & New String(ControlChars.Tab, 11) & "<td>")
        parameterContainer.Controls(15).RenderControl(__w)
        __w.Write(vbCrLf & New String(ControlChars.Tab, 12))
        parameterContainer.Controls(16).RenderControl(__w)
        parameterContainer.Controls(17).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 10324, 305, True)
        parameterContainer.Controls(18).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 13) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 13) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 14) & "<td></td>" & vbCrLf & New String(ControlChars.Tab, 14) & "<td>")
        parameterContainer.Controls(19).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 13) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 13) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 14) & "<td></td>" & vbCrLf & New String(ControlChars.Tab, 14) & "<td>")
        parameterContainer.Controls(20).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 13) & "</tr>" & vbCrLf & New String(ControlChars.Tab, 13) & "<tr>" & vbCrLf & New String(ControlChars.Tab, 14) & "<td></td>" & vbCrLf & New String(ControlChars.Tab, 14) & "<td>")
        parameterContainer.Controls(21).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 10629, 287, True)
        parameterContainer.Controls(22).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & New String(ControlChars.Tab, 4) & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_administracion_corteturno_listar_cortes_turno_edicion_pc_aspx)
        Me.InitializeCulture()
        Dim formulario As HtmlForm = Me.__BuildControlforma()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(formulario)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 10916, 431, True)
        Dim identificador As String = CStr(Session("idenvalidar"))
        Dim conexion As SqlConnection = Nothing
        Dim comando As New SqlCommand()
        Dim lector As SqlDataReader = Nothing
        Dim cadenaConexion As String = CStr(Application("Conexion"))
        Dim sql As String = ""
        Dim cortesPC As String = ""
        Dim opcion11 As Boolean = False
        Dim opcion12 As Boolean = False
        Dim opcion13 As Boolean = False
        Dim opcion14 As Boolean = False
        Dim opcion15 As Boolean = False
        Dim opcion31 As Boolean = False
        Dim opcion32 As Boolean = False
        Dim opcion93 As Boolean = False
        Dim opcion33 As Boolean = False
        Dim opcion34 As Boolean = False
        Dim opcion21 As Boolean = False
        Dim opcion22 As Boolean = False
        Dim opcion23 As Boolean = False
        Dim opcion24 As Boolean = False
        Dim opcion25 As Boolean = False
        Dim opcion41 As Boolean = False
        Dim opcion42 As Boolean = False
        Dim opcion43 As Boolean = False
        Dim opcion44 As Boolean = False
        Dim opcion95 As Boolean = False
        Dim opcion53 As Boolean = False
        Dim modoDespacho As Boolean = False
        Dim permitido As Boolean = False
        Dim opcion111 As Boolean = False
        Dim opcion112 As Boolean = False
        Dim opcion113 As Boolean = False
        Dim opcion114 As Boolean = False
        Dim opcion91 As Boolean = False
        Dim opcion101 As Boolean = False
        Dim opcion139 As Boolean = False
        Dim opcion65 As Boolean = False
        Dim opcion67 As Boolean = False
        Dim opcion107 As Boolean = False
        Dim opcion57 As Boolean = False
        Dim opcion59 As Boolean = False
        Dim opcion61 As Boolean = False
        Dim opcion63 As Boolean = False
        Dim opcion73 As Boolean = False
        Dim opcion75 As Boolean = False
        Dim opcion77 As Boolean = False
        Dim opcion79 As Boolean = False
        Dim opcion99 As Boolean = False
        Dim opcion133 As Boolean = False
        Dim opcion81 As Boolean = False
        Dim opcion83 As Boolean = False
        Dim opcion85 As Boolean = False
        Dim opcion87 As Boolean = False
        Dim opcion89 As Boolean = False
        Dim opcion130 As Boolean = False
        Dim opcion131 As Boolean = False
        Dim opcion135 As Boolean = False
        Dim opcion137 As Boolean = False
        Dim opcion69 As Boolean = False
        Dim hayCentros As Boolean = False
        Dim opcion127 As Boolean = False
        Dim opcion129 As Boolean = False
        Dim opcion150 As Boolean = False
        Dim menuCentros As String

        conexion = New SqlConnection(cadenaConexion)
        Try
        conexion.Open()
        comando.Connection = conexion
        sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        comando.CommandText = sql
        comando.Parameters.AddWithValue("@identificador", If(identificador, ""))
        lector = comando.ExecuteReader()
        While lector.Read()
            Select Case If(IsDBNull(lector("opcion")), "", lector("opcion"))
                Case "11"
                    opcion11 = True
                Case "12"
                    opcion12 = True
                Case "13"
                    opcion13 = True
                Case "14"
                    opcion14 = True
                Case "15"
                    opcion15 = True
                Case "31"
                    opcion31 = True
                Case "32"
                    opcion32 = True
                Case "93"
                    opcion93 = True
                Case "33"
                    opcion33 = True
                Case "34"
                    opcion34 = True
                Case "21"
                    opcion21 = True
                Case "22"
                    opcion22 = True
                Case "23"
                    opcion23 = True
                Case "24"
                    opcion24 = True
                Case "25"
                    opcion25 = True
                Case "41"
                    opcion41 = True
                Case "42"
                    opcion42 = True
                Case "43"
                    opcion43 = True
                Case "44"
                    opcion44 = True
                Case "69"
                    opcion69 = True
                Case "95"
                    opcion95 = True
                Case "53"
                    opcion53 = True
                Case "91"
                    opcion91 = True
                Case "101"
                    opcion101 = True
                Case "139"
                    opcion139 = True
                Case "65"
                    opcion65 = True
                Case "67"
                    opcion67 = True
                Case "111"
                    opcion111 = True
                Case "112"
                    opcion112 = True
                Case "113"
                    opcion113 = True
                Case "114"
                    opcion114 = True
                Case "57"
                    opcion57 = True
                Case "59"
                    opcion59 = True
                Case "61"
                    opcion61 = True
                Case "63"
                    opcion63 = True
                Case "73"
                    opcion73 = True
                Case "75"
                    opcion75 = True
                Case "77"
                    opcion77 = True
                Case "79"
                    opcion79 = True
                Case "133"
                    opcion133 = True
                Case "131"
                    opcion131 = True
                Case "135"
                    opcion135 = True
                Case "137"
                    opcion137 = True
                Case "99"
                    opcion99 = True
                Case "81"
                    opcion81 = True
                Case "83"
                    opcion83 = True
                Case "85"
                    opcion85 = True
                Case "87"
                    opcion87 = True
                Case "89"
                    opcion89 = True
                Case "130"
                    opcion130 = True
                Case "127"
                    opcion127 = True
                Case "129"
                    opcion129 = True
                Case "150"
                    opcion150 = True
                Case "107"
                    opcion107 = True
            End Select
        End While
        lector.Close()

        sql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
        comando.CommandText = sql
        lector = comando.ExecuteReader()
        While lector.Read()
            If lector("Opcion") = "1" Then
                cortesPC = "1"
                Session("cortesPC") = "1"
            Else
                cortesPC = "0"
                Session("cortesPC") = "0"
            End If
        End While
        lector.Close()

        sql = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
        Session("FacturacionElectronica") = "0"
        comando.CommandText = sql
        lector = comando.ExecuteReader()
        While lector.Read()
            If lector("FE") = "1" Or lector("FE") = "2" Then
                Session("FacturacionElectronica") = "1"
                If lector("FE") = "1" Then
                    Session("MetodoFacturacionE") = "BUZONFISCAL"
                Else
                    Session("MetodoFacturacionE") = ""
                End If
            Else
                Session("FacturacionElectronica") = "0"
                Session("MetodoFacturacionE") = ""
            End If
        End While
        lector.Close()

        sql = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
        comando.CommandText = sql
        lector = comando.ExecuteReader()
        While lector.Read()
            If lector("ModoDeDespacho") = "0" Then
                modoDespacho = False
            Else
                modoDespacho = True
            End If
        End While
        lector.Close()

        menuCentros = ""
        sql = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
        comando.CommandText = sql
        lector = comando.ExecuteReader()
        While lector.Read()
            menuCentros = menuCentros & "aI(""text=" & HttpUtility.JavaScriptStringEncode(Trim(CStr(lector("Descripcion")))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(CStr(lector("NumCentro"))) & ";"");"
            hayCentros = True
        End While
        permitido = True
        If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
            permitido = False
        End If
        Finally
            If lector IsNot Nothing Then lector.Close()
            conexion.Close()
        End Try

        Me.WriteUTF8ResourceString(__w, 11347, 2127, False)
        __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
        If opcion129 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
        If opcion150 Or opcion73 Or opcion79 Or opcion99 Or opcion133 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
        End If
        If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion13 Then
            __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;"");" & vbCrLf)
            If hayCentros Then
                __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;"");" & vbCrLf)
            If hayCentros Then
                __w.Write(vbCrLf & "aI(""text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;"");" & vbCrLf)
        End If
        If opcion87 Then
            __w.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;"");" & vbCrLf)
        End If
        If opcion85 Then
            __w.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;"");" & vbCrLf)
        End If
        If opcion107 Then
            Me.WriteUTF8ResourceString(__w, 13474, 384, True)
        End If
        If opcion23 Then
            Me.WriteUTF8ResourceString(__w, 13858, 350, True)
        End If
        If opcion53 And cortesPC = "0" Then
            Me.WriteUTF8ResourceString(__w, 14208, 340, True)
        End If
        If opcion53 And cortesPC = "1" Then
            Me.WriteUTF8ResourceString(__w, 14548, 680, True)
        End If
        If opcion101 Then
            __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
        End If
        If opcion139 Then
            __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
        End If
        If opcion127 Then
            Me.WriteUTF8ResourceString(__w, 15228, 333, True)
        End If
        If opcion65 Then
            __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
        End If
        If opcion53 And modoDespacho Then
            __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
        End If
        Me.WriteUTF8ResourceString(__w, 15561, 1038, True)
        If opcion57 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
        End If
        If opcion59 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
            __w.Write(menuCentros)
            __w.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
        End If
        If opcion61 Then
            __w.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
        End If
        If opcion137 Then
            __w.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
        End If
        If opcion89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion79 Then
            __w.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
        End If
        If opcion99 Then
            __w.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
        End If
        If opcion150 Then
            __w.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
        End If
        If opcion59 Then
            __w.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
        End If
        If opcion83 Then
            __w.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
        End If
        If opcion87 Then
            __w.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
        End If
        If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion99 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
            Me.WriteUTF8ResourceString(__w, 16599, 456, True)
        End If
        If opcion81 Then
            __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion77 Then
            Me.WriteUTF8ResourceString(__w, 17055, 289, True)
        End If
        If opcion75 Then
            __w.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
        End If
        If opcion73 Then
            __w.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
        End If
        If opcion73 Or opcion77 Then
            __w.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If opcion131 Or opcion133 Or opcion135 Or opcion137 Then
            __w.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
        End If
        If opcion131 Then
            __w.Write(vbCrLf & "aI(""text=Crear Vales;url=/privivan/vales/crear_vales.aspx;"");" & vbCrLf)
        End If
        If opcion131 Then
            __w.Write(vbCrLf & "aI(""text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;"");" & vbCrLf)
        End If
        If opcion133 Then
            __w.Write(vbCrLf & "aI(""text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;"");" & vbCrLf)
        End If
        If opcion135 Then
            __w.Write(vbCrLf & "aI(""text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;"");" & vbCrLf)
        End If
        If opcion137 Then
            __w.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
        End If
        If opcion137 Then
            __w.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}</script>")
        Me.WriteUTF8ResourceString(__w, 17344, 1305, False)
        Me.WriteUTF8ResourceString(__w, 18649, 465, True)
        __w.Write(vbCrLf & vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/privivan/js/Calendar.js""></SCRIPT>" & vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "function SeguroDeCerrar()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbTab & vbTab & vbTab & "if (!confirm(""Cerrar el corte de turno?"")) window.event.returnValue = false;" & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 17007497
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return Me.AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        Me.AsyncPageEndProcessRequest(ar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
