Option Explicit On

Imports privivan
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient

Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class gasolinera_operacion_despachadoresenpc_despachadoresenpc_aspx
    Inherits Global.privivan.despachadoresenPC
    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies As String() = New String(4) {}
            dependencies(0) = "~/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx"
            dependencies(1) = "~/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx.vb"
            dependencies(2) = "~/comunes/menu_arriba_operacion.aspx"
            dependencies(3) = "~/comunes/arriba.asp"
            dependencies(4) = "~/comunes/idents.asp"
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
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        Me.idenvalidar = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "idenvalidar"
        __ctrl.Name = "idenvalidar"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        Me.idenvalidar2 = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "idenvalidar2"
        __ctrl.Name = "idenvalidar2"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        Me.adaptador = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "adaptador"
        __ctrl.Name = "adaptador"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim __ctrl As HtmlInputHidden
        __ctrl = New HtmlInputHidden()
        Me.opcion = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "opcion"
        __ctrl.Name = "opcion"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlToolkitScriptManager1() As Global.AjaxControlToolkit.ToolkitScriptManager
        Dim __ctrl As Global.AjaxControlToolkit.ToolkitScriptManager
        __ctrl = New Global.AjaxControlToolkit.ToolkitScriptManager()
        Me.ToolkitScriptManager1 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "ToolkitScriptManager1"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        Me.Titulo = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Titulo"
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl("Despachadores en Posiciones de Carga"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLUsuario() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        Me.LUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LUsuario"
        __ctrl.CssClass = "Labels"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As ListItem
        Dim __ctrl As ListItem
        __ctrl = New ListItem()
        __ctrl.Text = "AMBOS LADOS"
        __ctrl.Value = ""
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As ListItem
        Dim __ctrl As ListItem
        __ctrl = New ListItem()
        __ctrl.Text = "LADO A"
        __ctrl.Value = "A"
        __ctrl.Selected = True
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As ListItem
        Dim __ctrl As ListItem
        __ctrl = New ListItem()
        __ctrl.Text = "LADO B"
        __ctrl.Value = "B"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
        Dim __ctrl1 As ListItem = Me.__BuildControl__control3()
        __ctrl.Add(__ctrl1)
        Dim __ctrl2 As ListItem = Me.__BuildControl__control4()
        __ctrl.Add(__ctrl2)
        Dim __ctrl3 As ListItem = Me.__BuildControl__control5()
        __ctrl.Add(__ctrl3)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlrbLado() As RadioButtonList
        Dim __ctrl As RadioButtonList
        __ctrl = New RadioButtonList()
        Me.rbLado = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        __ctrl.RepeatDirection = RepeatDirection.Horizontal
        __ctrl.ID = "rbLado"
        __ctrl.Visible = False
        __ctrl.AutoPostBack = True
        Me.__BuildControl__control2(__ctrl.Items)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLadoGasolinera() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        Me.LadoGasolinera = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LadoGasolinera"
        __ctrl.Visible = False
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;font-size:16px;")
        __ctrl.ID = "lblDispensario"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control7
        Return __ctrl
    End Function

    Public Sub __DataBinding__control7(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As Label = CType(sender, Label)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("Dispensario"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size:14px;")
        __ctrl.ID = "lblPosCarga1"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control8
        Return __ctrl
    End Function

    Public Sub __DataBinding__control8(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As Label = CType(sender, Label)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("PosCarga1"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblDespachador1"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control9
        Return __ctrl
    End Function

    Public Sub __DataBinding__control9(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As Label = CType(sender, Label)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("Despachador1"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblPosCarga2"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control10
        Return __ctrl
    End Function

    Public Sub __DataBinding__control10(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As Label = CType(sender, Label)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("PosCarga2"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblDespachador2"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control11
        Return __ctrl
    End Function

    Public Sub __DataBinding__control11(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As Label = CType(sender, Label)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("Despachador2"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As LinkButton
        Dim __ctrl As LinkButton
        __ctrl = New LinkButton()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LinkButton1"
        __ctrl.CommandName = "edit"
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl("Edit"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control6(ByVal __ctrl As Control)
        Dim __ctrl1, __ctrl2, __ctrl3, __ctrl4, __ctrl5 As Label
        Dim __ctrl6 As LinkButton
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "                        <table border=""1"" style=""width:250px;background-color:White"">" & vbCrLf & "                                                        <tr>" & vbCrLf & "                                                            <td colspan=""2"" align=""center"">"))
        __ctrl1 = Me.__BuildControl__control7()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                        </tr>" & vbCrLf & "                                                        <tr>" & vbCrLf & "                                                            <td align=""center"">"))
        __ctrl2 = Me.__BuildControl__control8()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New LiteralControl("<br />"))
        __ctrl3 = Me.__BuildControl__control9()
        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                            <td align=""center"">"))
        __ctrl4 = Me.__BuildControl__control10()
        __parser.AddParsedSubObject(__ctrl4)
        __parser.AddParsedSubObject(New LiteralControl("<br />"))
        __ctrl5 = Me.__BuildControl__control11()
        __parser.AddParsedSubObject(__ctrl5)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                        </tr>" & vbCrLf & "                                                    </table>"))
        __ctrl6 = Me.__BuildControl__control12()
        __parser.AddParsedSubObject(__ctrl6)
        __parser.AddParsedSubObject(New LiteralControl("<br /><br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "                    "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-weight:bold;font-size:16px;")
        __ctrl.ID = "lblDispensario"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control14
        Return __ctrl
    End Function

    Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As Label = CType(sender, Label)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("Dispensario"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblNumPosCarga1"
        __ctrl.Visible = False
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control15
        Return __ctrl
    End Function

    Public Sub __DataBinding__control15(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As Label = CType(sender, Label)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("NumPosCarga1"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size:14px;")
        __ctrl.ID = "lblPosCarga1"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control16
        Return __ctrl
    End Function

    Public Sub __DataBinding__control16(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As Label = CType(sender, Label)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("PosCarga1"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As TextBox
        Dim __ctrl As TextBox
        __ctrl = New TextBox()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "background-color:Silver;width:150px;text-align:center;font-size:15px;border-style:dashed")
        __ctrl.ID = "txtDespachador1"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control17
        Return __ctrl
    End Function

    Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As TextBox = CType(sender, TextBox)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("Despachador1"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As Global.AjaxControlToolkit.AutoCompleteExtender
        Dim __ctrl As Global.AjaxControlToolkit.AutoCompleteExtender
        __ctrl = New Global.AjaxControlToolkit.AutoCompleteExtender()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.Enabled = True
        __ctrl.ID = "AutoCompleteExtender1"
        __ctrl.MinimumPrefixLength = 1
        __ctrl.CompletionInterval = 300
        __ctrl.CompletionSetCount = 10
        __ctrl.TargetControlID = "txtDespachador1"
        __ctrl.ServiceMethod = "BuscarDespachador"
        __ctrl.ServicePath = "/privivan/ws/WSBusquedas.asmx"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblMensaje1"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size:12px")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblNumPosCarga2"
        __ctrl.Visible = False
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control20
        Return __ctrl
    End Function

    Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As Label = CType(sender, Label)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("NumPosCarga2"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size:14px;")
        __ctrl.ID = "lblPosCarga2"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control21
        Return __ctrl
    End Function

    Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As Label = CType(sender, Label)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("PosCarga2"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As TextBox
        Dim __ctrl As TextBox
        __ctrl = New TextBox()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "background-color:Silver;width:150px;text-align:center;font-size:15px;border-style:dashed")
        __ctrl.ID = "txtDespachador2"
        AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control22
        Return __ctrl
    End Function

    Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Container As DataListItem
        Dim target As TextBox = CType(sender, TextBox)
        Container = CType(target.BindingContainer, DataListItem)
        target.Text = System.Convert.ToString(Me.Eval("Despachador2"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As Global.AjaxControlToolkit.AutoCompleteExtender
        Dim __ctrl As Global.AjaxControlToolkit.AutoCompleteExtender
        __ctrl = New Global.AjaxControlToolkit.AutoCompleteExtender()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.Enabled = True
        __ctrl.ID = "AutoCompleteExtender2"
        __ctrl.MinimumPrefixLength = 1
        __ctrl.CompletionInterval = 300
        __ctrl.CompletionSetCount = 10
        __ctrl.TargetControlID = "txtDespachador2"
        __ctrl.ServiceMethod = "BuscarDespachador"
        __ctrl.ServicePath = "/privivan/ws/WSBusquedas.asmx"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As Label
        Dim __ctrl As Label
        __ctrl = New Label()
        __ctrl.TemplateControl = Me
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "lblMensaje2"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size:12px")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control13(ByVal __ctrl As Control)
        Dim __ctrl1, __ctrl2, __ctrl3 As Label
        Dim __ctrl4 As TextBox
        Dim __ctrl5 As Global.AjaxControlToolkit.AutoCompleteExtender
        Dim __ctrl6, __ctrl7, __ctrl8 As Label
        Dim __ctrl9 As TextBox
        Dim __ctrl10 As Global.AjaxControlToolkit.AutoCompleteExtender
        Dim __ctrl11 As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 302, True))
        __ctrl1 = Me.__BuildControl__control14()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                        </tr>" & vbCrLf & "                                                        <tr>" & vbCrLf & "                                                            <td align=""center"">"))
        __ctrl2 = Me.__BuildControl__control15()
        __parser.AddParsedSubObject(__ctrl2)
        __ctrl3 = Me.__BuildControl__control16()
        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New LiteralControl("<br />"))
        __ctrl4 = Me.__BuildControl__control17()
        __parser.AddParsedSubObject(__ctrl4)
        __ctrl5 = Me.__BuildControl__control18()
        __parser.AddParsedSubObject(__ctrl5)
        __parser.AddParsedSubObject(New LiteralControl("<br />"))
        __ctrl6 = Me.__BuildControl__control19()
        __parser.AddParsedSubObject(__ctrl6)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                            <td align=""center"">"))
        __ctrl7 = Me.__BuildControl__control20()
        __parser.AddParsedSubObject(__ctrl7)
        __ctrl8 = Me.__BuildControl__control21()
        __parser.AddParsedSubObject(__ctrl8)
        __parser.AddParsedSubObject(New LiteralControl("<br />"))
        __ctrl9 = Me.__BuildControl__control22()
        __parser.AddParsedSubObject(__ctrl9)
        __ctrl10 = Me.__BuildControl__control23()
        __parser.AddParsedSubObject(__ctrl10)
        __parser.AddParsedSubObject(New LiteralControl("<br />"))
        __ctrl11 = Me.__BuildControl__control24()
        __parser.AddParsedSubObject(__ctrl11)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                                        </tr>" & vbCrLf & "                                                    </table><br />" & vbCrLf & "                                                "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control25(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Center
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldlPosCargas() As DataList
        Dim __ctrl As DataList
        __ctrl = New DataList()
        Me.dlPosCargas = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.EditItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control6))
        __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control13))
        __ctrl.Width = New Unit(100.0R, UnitType.Percentage)
        __ctrl.RepeatColumns = 3
        __ctrl.RepeatDirection = RepeatDirection.Horizontal
        __ctrl.ID = "dlPosCargas"
        Me.__BuildControl__control25(__ctrl.ItemStyle)
        AddHandler __ctrl.EditCommand, AddressOf Me.dlPosCargas_EditCommand
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnAceptar() As Button
        Dim __ctrl As Button
        __ctrl = New Button()
        Me.btnAceptar = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.Text = "Aplicar Cambios"
        __ctrl.Width = New Unit(350.0R, UnitType.Pixel)
        __ctrl.ID = "btnAceptar"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtDespachadorTodos() As TextBox
        Dim __ctrl As TextBox
        __ctrl = New TextBox()
        Me.txtDespachadorTodos = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "background-color:Silver;width:150px;text-align:center;font-size:15px;border-style:dashed")
        __ctrl.ID = "txtDespachadorTodos"
        __ctrl.Text = ""
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlAutoCompleteExtender1() As Global.AjaxControlToolkit.AutoCompleteExtender
        Dim __ctrl As Global.AjaxControlToolkit.AutoCompleteExtender
        __ctrl = New Global.AjaxControlToolkit.AutoCompleteExtender()
        Me.AutoCompleteExtender1 = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.Enabled = True
        __ctrl.ID = "AutoCompleteExtender1"
        __ctrl.MinimumPrefixLength = 1
        __ctrl.CompletionInterval = 300
        __ctrl.CompletionSetCount = 10
        __ctrl.TargetControlID = "txtDespachadorTodos"
        __ctrl.ServiceMethod = "BuscarDespachador"
        __ctrl.ServicePath = "/privivan/ws/WSBusquedas.asmx"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnTodos() As Button
        Dim __ctrl As Button
        __ctrl = New Button()
        Me.btnTodos = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.Text = "Asignar un Despachador a todas las posiciones"
        __ctrl.ID = "btnTodos"
        __ctrl.Width = New Unit(350.0R, UnitType.Pixel)
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim __ctrl As HtmlForm
        __ctrl = New HtmlForm()
        Me.forma = __ctrl
        __ctrl.ID = "forma"
        CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        __ctrl.Name = "forma"
        Dim __ctrl1 As HtmlInputHidden
        Dim __ctrl9 As DataList
        Dim __ctrl10 As Button
        Dim __ctrl11 As TextBox
        Dim __ctrl12 As Global.AjaxControlToolkit.AutoCompleteExtender
        Dim __ctrl13 As Button
        Dim __ctrl2, __ctrl3, __ctrl4 As HtmlInputHidden
        Dim __ctrl5 As Global.AjaxControlToolkit.ToolkitScriptManager
        Dim __ctrl6, __ctrl7 As Label
        Dim __ctrl8 As RadioButtonList
        Dim __ctrl14 As Label
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        __ctrl1 = Me.__BuildControlidenvalidar()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        __ctrl2 = Me.__BuildControlidenvalidar2()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        __ctrl3 = Me.__BuildControladaptador()
        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        __ctrl4 = Me.__BuildControlopcion()
        __parser.AddParsedSubObject(__ctrl4)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(302, 1003, True))
        __ctrl5 = Me.__BuildControlToolkitScriptManager1()
        __parser.AddParsedSubObject(__ctrl5)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <table class=""TablaPrincipal"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td align=""middle"">"))
        __ctrl6 = Me.__BuildControlTitulo()
        __parser.AddParsedSubObject(__ctrl6)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1305, 268, True))
        __ctrl7 = Me.__BuildControlLUsuario()
        __parser.AddParsedSubObject(__ctrl7)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1573, 337, True))
        __ctrl8 = Me.__BuildControlrbLado()
        __parser.AddParsedSubObject(__ctrl8)
        __ctrl14 = Me.__BuildControlLadoGasolinera()
        __parser.AddParsedSubObject(__ctrl14)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            </tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <tr>" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            " & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "                <td>"))
        __ctrl9 = Me.__BuildControldlPosCargas()
        __parser.AddParsedSubObject(__ctrl9)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </td>                                                                                     " & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            </tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "                <td align=""center"">"))
        __ctrl10 = Me.__BuildControlbtnAceptar()
        __parser.AddParsedSubObject(__ctrl10)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1910, 433, True))
        __ctrl11 = Me.__BuildControltxtDespachadorTodos()
        __parser.AddParsedSubObject(__ctrl11)
        __ctrl12 = Me.__BuildControlAutoCompleteExtender1()
        __parser.AddParsedSubObject(__ctrl12)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "                            <td>"))
        __ctrl13 = Me.__BuildControlbtnTodos()
        __parser.AddParsedSubObject(__ctrl13)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2343, 311, True))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_operacion_despachadoresenpc_despachadoresenpc_aspx)
        Me.InitializeCulture()
        Dim __ctrl1 As HtmlForm = Me.__BuildControlforma()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(__ctrl1)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 2654, 436, True)
        Dim permiso130, sRep, reportesVales, pagosCuenta, facturaPV, autoservicio, modificarFacturas, cancPagosCuenta, ventasDiferidas, ventasTicket As Boolean
        Dim strCommand As SqlCommand
        Dim strConnection As SqlConnection
        Dim permiso91, permiso114, permiso15, permiso34, permiso25, reporteFacturas, permiso44, consultas, consultarCorte As Boolean
        Dim CortesPC As String
        Dim crearVales, permiso113, cancelacionVentas, permiso32, permiso22, permiso42, permiso111, permiso31, permiso21, permiso11, permiso41, facturaContado, facturaEspecial, facturaDeposito, facturaRapida, facturaTickets, facturaVales, finalizarManual As Boolean
        Dim identificador As String
        Dim listados, permiso69, preventa As Boolean
        Dim menuCentros As String
        Dim modo, eliminarVentas, permiso93, estadoVales As Boolean
        Dim strdatareader As SqlDataReader
        Dim reimpresionTickets, reimpresionFacturas, reportesEmpresa, reportesGasolinera, permiso63 As Boolean
        Dim strConsulta, cnn As String
        Dim permiso33, permiso24, permiso14, permiso43, hayCentros, pagoElectronico, permiso112, permiso95 As Boolean
        If Session("Usuario_COVES") > 0 Then
        Else
            identificador = Session("idenvalidar")
            strConnection = Nothing
            strCommand = New SqlCommand
            strdatareader = Nothing
            cnn = Application("Conexion")
            strConsulta = ""
            CortesPC = ""

            permiso11 = False
            cancelacionVentas = False
            ventasTicket = False
            permiso14 = False
            permiso15 = False
            permiso31 = False
            permiso32 = False
            permiso93 = False
            permiso33 = False
            permiso34 = False
            permiso21 = False
            permiso22 = False
            ventasDiferidas = False
            permiso24 = False
            permiso25 = False
            permiso41 = False
            permiso42 = False
            permiso43 = False
            permiso44 = False
            permiso95 = False
            consultarCorte = False
            modo = False
            sRep = False
            permiso111 = False
            permiso112 = False
            permiso113 = False
            permiso114 = False
            permiso91 = False
            reimpresionTickets = False
            pagoElectronico = False
            finalizarManual = False
            autoservicio = False
            preventa = False
            reportesEmpresa = False
            reportesGasolinera = False
            listados = False
            permiso63 = False
            facturaContado = False
            facturaDeposito = False
            facturaEspecial = False
            facturaRapida = False
            facturaTickets = False
            facturaVales = False
            modificarFacturas = False
            reimpresionFacturas = False
            cancPagosCuenta = False
            pagosCuenta = False
            reporteFacturas = False
            permiso130 = False
            crearVales = False
            estadoVales = False
            reportesVales = False
            permiso69 = False
            hayCentros = False
            eliminarVentas = False
            consultas = False
            facturaPV = False

            strConnection = New SqlConnection(cnn)
            Try
            strConnection.Open()
            strCommand.Connection = strConnection

            strConsulta = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            strCommand.CommandText = strConsulta
            strCommand.Parameters.AddWithValue("@identificador", If(identificador, ""))

            strdatareader = strCommand.ExecuteReader
            Do While strdatareader.Read()
                Select Case Convert.ToString(strdatareader("opcion"))
                    Case "11"
                        permiso11 = True
                    Case "12"
                        cancelacionVentas = True
                    Case "13"
                        ventasTicket = True
                    Case "14"
                        permiso14 = True
                    Case "15"
                        permiso15 = True
                    Case "31"
                        permiso31 = True
                    Case "32"
                        permiso32 = True
                    Case "93"
                        permiso93 = True
                    Case "33"
                        permiso33 = True
                    Case "34"
                        permiso34 = True
                    Case "21"
                        permiso21 = True
                    Case "22"
                        permiso22 = True
                    Case "23"
                        ventasDiferidas = True
                    Case "24"
                        permiso24 = True
                    Case "25"
                        permiso25 = True
                    Case "41"
                        permiso41 = True
                    Case "42"
                        permiso42 = True
                    Case "43"
                        permiso43 = True
                    Case "44"
                        permiso44 = True
                    Case "69"
                        permiso69 = True
                    Case "95"
                        permiso95 = True
                    Case "53"
                        consultarCorte = True
                    Case "91"
                        permiso91 = True
                    Case "101"
                        reimpresionTickets = True
                    Case "139"
                        pagoElectronico = True
                    Case "65"
                        finalizarManual = True
                    Case "67"
                        autoservicio = True
                    Case "111"
                        permiso111 = True
                    Case "112"
                        permiso112 = True
                    Case "113"
                        permiso113 = True
                    Case "114"
                        permiso114 = True
                    Case "57"
                        reportesEmpresa = True
                    Case "59"
                        reportesGasolinera = True
                    Case "61"
                        listados = True
                    Case "63"
                        permiso63 = True
                    Case "73"
                        facturaContado = True
                    Case "75"
                        facturaDeposito = True
                    Case "77"
                        facturaEspecial = True
                    Case "79"
                        facturaRapida = True
                    Case "133"
                        facturaVales = True
                    Case "131"
                        crearVales = True
                    Case "135"
                        estadoVales = True
                    Case "137"
                        reportesVales = True
                    Case "99"
                        facturaTickets = True
                    Case "81"
                        modificarFacturas = True
                    Case "83"
                        reimpresionFacturas = True
                    Case "85"
                        cancPagosCuenta = True
                    Case "87"
                        pagosCuenta = True
                    Case "89"
                        reporteFacturas = True
                    Case "130"
                        permiso130 = True
                    Case "127"
                        eliminarVentas = True
                    Case "129"
                        consultas = True
                    Case "150"
                        facturaPV = True
                    Case "107"
                        preventa = True
                End Select
            Loop
            strdatareader.Close()

            'Para revisar si son solo cortes por producto
            strConsulta = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
            strCommand.CommandText = strConsulta

            strdatareader = strCommand.ExecuteReader
            Do While strdatareader.Read()
                If strdatareader("Opcion") = "1" Then
                    CortesPC = "1"
                    Session("cortesPC") = "1"
                Else
                    CortesPC = "0"
                    Session("cortesPC") = "0"
                End If
            Loop
            strdatareader.Close()

            'para determinar si la facturacion electronica se incorpora en la primera opción.
            strConsulta = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
            Session("FacturacionElectronica") = "0"
            strCommand.CommandText = strConsulta

            strdatareader = strCommand.ExecuteReader
            Do While strdatareader.Read()
                If strdatareader("FE") = "1" Or strdatareader("FE") = "2" Then
                    Session("FacturacionElectronica") = "1"
                    If strdatareader("FE") = "1" Then
                        Session("MetodoFacturacionE") = "BUZONFISCAL"
                    Else
                        Session("MetodoFacturacionE") = ""
                    End If
                Else
                    Session("FacturacionElectronica") = "0"
                    Session("MetodoFacturacionE") = ""
                End If
            Loop
            strdatareader.Close()

            strConsulta = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
            strCommand.CommandText = strConsulta

            strdatareader = strCommand.ExecuteReader
            Do While strdatareader.Read()
                If strdatareader("ModoDeDespacho") = "0" Then
                    modo = False
                Else
                    modo = True
                End If
            Loop
            strdatareader.Close()

            menuCentros = ""

            strConsulta = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            strCommand.CommandText = strConsulta

            strdatareader = strCommand.ExecuteReader
            Do While strdatareader.Read()
                menuCentros = menuCentros & "aI(""text=" & HttpUtility.JavaScriptStringEncode(Trim(strdatareader("Descripcion"))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(strdatareader("NumCentro")) & ";"");"
                hayCentros = True
            Loop
            sRep = True

            If Not permiso69 And Not permiso95 And cancelacionVentas And Not consultarCorte And permiso114 Then
                sRep = False
            End If

            Finally
                If strdatareader IsNot Nothing Then strdatareader.Close()
                strConnection.Close()
            End Try

            Me.WriteUTF8ResourceString(__w, 3090, 2127, False)
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
            If consultas Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            If facturaPV Or facturaContado Or facturaRapida Or facturaTickets Or facturaVales Or modificarFacturas Or reimpresionFacturas Or cancPagosCuenta Or pagosCuenta Or reporteFacturas Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
            End If
            If facturaContado Or facturaDeposito Or facturaEspecial Or facturaRapida Or modificarFacturas Or reimpresionFacturas Or cancPagosCuenta Or pagosCuenta Or reporteFacturas Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If ventasTicket Then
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
            If pagosCuenta Then
                __w.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;"");" & vbCrLf)
            End If
            If cancPagosCuenta Then
                __w.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;"");" & vbCrLf)
            End If
            If preventa Then
                Me.WriteUTF8ResourceString(__w, 5217, 384, True)
            End If
            If ventasDiferidas Then
                Me.WriteUTF8ResourceString(__w, 5601, 350, True)
            End If
            If consultarCorte And CortesPC = "0" Then
                Me.WriteUTF8ResourceString(__w, 5951, 340, True)
            End If
            If consultarCorte And CortesPC = "1" Then
                Me.WriteUTF8ResourceString(__w, 6291, 680, True)
            End If
            If reimpresionTickets Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
            End If
            If pagoElectronico Then
                __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
            End If
            If eliminarVentas Then
                Me.WriteUTF8ResourceString(__w, 6971, 333, True)
            End If
            If finalizarManual Then
                __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
            End If
            If consultarCorte And modo Then
                __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 7304, 1038, True)
            If reportesEmpresa Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
            End If
            If reportesGasolinera Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
                __w.Write(menuCentros)
                __w.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
            End If
            If listados Then
                __w.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
            End If
            If reportesVales Then
                __w.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
            End If
            If reporteFacturas Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If facturaRapida Then
                __w.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
            End If
            If facturaTickets Then
                __w.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
            End If
            If facturaPV Then
                __w.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
            End If
            If reportesGasolinera Then
                __w.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
            End If
            If reimpresionFacturas Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
            End If
            If pagosCuenta Then
                __w.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
            End If
            If facturaContado Or facturaDeposito Or facturaEspecial Or facturaRapida Or facturaTickets Or modificarFacturas Or reimpresionFacturas Or cancPagosCuenta Or pagosCuenta Or reporteFacturas Then
                Me.WriteUTF8ResourceString(__w, 8342, 456, True)
            End If
            If modificarFacturas Then
                __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If facturaEspecial Then
                Me.WriteUTF8ResourceString(__w, 8798, 289, True)
            End If
            If facturaDeposito Then
                __w.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
            End If
            If facturaContado Then
                __w.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
            End If
            If facturaContado Or facturaEspecial Then
                __w.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If crearVales Or facturaVales Or estadoVales Or reportesVales Then
                __w.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
            End If
            If crearVales Then
                __w.Write(vbCrLf & "aI(""text=Crear Vales;url=/privivan/vales/crear_vales.aspx;"");" & vbCrLf)
            End If
            If crearVales Then
                __w.Write(vbCrLf & "aI(""text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;"");" & vbCrLf)
            End If
            If facturaVales Then
                __w.Write(vbCrLf & "aI(""text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;"");" & vbCrLf)
            End If
            If estadoVales Then
                __w.Write(vbCrLf & "aI(""text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;"");" & vbCrLf)
            End If
            If reportesVales Then
                __w.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
            End If
            If reportesVales Then
                __w.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}</script>")
            Me.WriteUTF8ResourceString(__w, 9087, 1305, False)
        End If
        Me.WriteUTF8ResourceString(__w, 10392, 303, True)
        __w.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf)
        __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
        If UCase(Application("BD")) <> "SELVOTO" Then
            Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
        End If
        __w.Write("</font>" & vbCrLf)
        __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>")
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
        Return -771639907
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return Me.AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        Me.AsyncPageEndProcessRequest(ar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
