Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_operacion_puntoventa_punto_venta_aceites_aspx
        Inherits Global.gasolinera_operacion_puntoventa_punto_venta_aceites
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/gasolinera/operacion/puntoventa/punto_venta_aceites.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies() As String = New String(6) {}
                dependencies(0) = "~/gasolinera/operacion/puntoventa/punto_venta_aceites.aspx"
                dependencies(1) = "~/gasolinera/operacion/puntoventa/punto_venta_aceites.aspx.vb"
                dependencies(2) = "~/controles/busquedaAJAX.ascx"
                dependencies(3) = "~/controles/busquedaAJAX.ascx.vb"
                dependencies(4) = "~/comunes/menu_arriba_operacion.aspx"
                dependencies(5) = "~/comunes/cuadro_mensaje.asp"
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

        <DebuggerNonUserCode()>
        Private Function __BuildControlMensaje() As BunnyBear.msgBox
            Dim __ctrl As New BunnyBear.msgBox()
            Me.Mensaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Mensaje"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            Me.idenvalidar = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "idenvalidar"
            __ctrl.Name = "idenvalidar"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            Me.idenvalidar2 = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "idenvalidar2"
            __ctrl.Name = "idenvalidar2"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            Me.adaptador = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "adaptador"
            __ctrl.Name = "adaptador"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim __ctrl As New HtmlInputHidden()
            Me.opcion = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            __ctrl.ID = "opcion"
            __ctrl.Name = "opcion"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlToolkitScriptManager1() As AjaxControlToolkit.ToolkitScriptManager
            Dim __ctrl As New AjaxControlToolkit.ToolkitScriptManager()
            Me.ToolkitScriptManager1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ToolkitScriptManager1"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim __ctrl As New Label()
            Me.Titulo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl("Punto de Venta"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCTotal() As TextBox
            Dim __ctrl As New TextBox()
            Me.CTotal = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CTotal"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCCantidad() As TextBox
            Dim __ctrl As New TextBox()
            Me.CCantidad = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CCantidad"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As TextBox
            Dim __ctrl As New TextBox()
            Me.CDescripcion = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CDescripcion"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCPrecio() As TextBox
            Dim __ctrl As New TextBox()
            Me.CPrecio = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CPrecio"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCImporte() As TextBox
            Dim __ctrl As New TextBox()
            Me.CImporte = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CImporte"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCTipo() As TextBox
            Dim __ctrl As New TextBox()
            Me.CTipo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CTipo"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCCodigo() As TextBox
            Dim __ctrl As New TextBox()
            Me.CCodigo = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CCodigo"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumMov() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumMov = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumMov"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCProducto() As TextBox
            Dim __ctrl As New TextBox()
            Me.CProducto = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CProducto"
            __ctrl.Columns = 1
            __ctrl.Visible = False
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumExhibidorProductos() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumExhibidorProductos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumExhibidorProductos"
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumUsuario"
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumDespachador() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumDespachador = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumDespachador"
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumEs() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumEs = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumEs"
            __ctrl.Columns = 1
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCNumImpresora() As TextBox
            Dim __ctrl As New TextBox()
            Me.CNumImpresora = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CNumImpresora"
            __ctrl.Columns = 1
            __ctrl.Width = New Unit(16.0R, UnitType.Pixel)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCDisponibles() As TextBox
            Dim __ctrl As New TextBox()
            Me.CDisponibles = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CDisponibles"
            __ctrl.Columns = 1
            __ctrl.Width = New Unit(16.0R, UnitType.Pixel)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim __ctrl As New Label()
            Me.LUsuario = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LUsuario"
            __ctrl.CssClass = "Labels"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblDespachador() As Label
            Dim __ctrl As New Label()
            Me.lblDespachador = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblDespachador"
            __ctrl.Text = "Despachador"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDespachador() As TextBox
            Dim __ctrl As New TextBox()
            Me.txtDespachador = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "txtDespachador"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnBuscarDespachador() As Button
            Dim __ctrl As New Button()
            Me.btnBuscarDespachador = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "btnBuscarDespachador"
            __ctrl.Text = "Leer"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLNombre() As Label
            Dim __ctrl As New Label()
            Me.LNombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LNombre"
            __ctrl.Font.Bold = True
            __ctrl.CssClass = "Labels"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLSobreNombre() As Label
            Dim __ctrl As New Label()
            Me.LSobreNombre = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LSobreNombre"
            __ctrl.Font.Bold = True
            __ctrl.CssClass = "Labels"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblExhibidor() As Label
            Dim __ctrl As New Label()
            Me.lblExhibidor = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.Font.Bold = True
            __ctrl.ID = "lblExhibidor"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLNingun() As Label
            Dim __ctrl As New Label()
            Me.LNingun = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "LNingun"
            __ctrl.Font.Names = New String() {"Tahoma"}
            __ctrl.Font.Size = FontUnit.XXLarge
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl("Ningún Producto Agregado"))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As TableItemStyle)
            __ctrl.Wrap = False
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Size = FontUnit.Larger
            __ctrl.Font.Names = New String() {"Tahoma"}
            __ctrl.Font.Bold = True
            __ctrl.Wrap = False
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ForeColor = System.Drawing.Color.White
            __ctrl.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Size = FontUnit.XLarge
            __ctrl.Font.Names = New String() {"Tahoma"}
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.Visible = False
            __ctrl.DataField = "Codigo"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(15.0R, UnitType.Percentage)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Size = FontUnit.Larger
            __ctrl.Font.Names = New String() {"Tahoma"}
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "Cantidad"
            __ctrl.HeaderText = "Cantidad"
            Me.__BuildControl__control8(__ctrl.HeaderStyle)
            Me.__BuildControl__control9(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(40.0R, UnitType.Percentage)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Size = FontUnit.Larger
            __ctrl.Font.Names = New String() {"Tahoma"}
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "Descripcion"
            __ctrl.HeaderText = "Descripcion"
            Me.__BuildControl__control11(__ctrl.HeaderStyle)
            Me.__BuildControl__control12(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(15.0R, UnitType.Percentage)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Size = FontUnit.Larger
            __ctrl.Font.Names = New String() {"Tahoma"}
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "Precio"
            __ctrl.HeaderText = "Precio"
            Me.__BuildControl__control14(__ctrl.HeaderStyle)
            Me.__BuildControl__control15(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(20.0R, UnitType.Percentage)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(ByVal __ctrl As TableItemStyle)
            __ctrl.Font.Size = FontUnit.Larger
            __ctrl.Font.Names = New String() {"Tahoma"}
            __ctrl.Font.Bold = True
            __ctrl.HorizontalAlign = HorizontalAlign.Right
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.DataField = "Importe"
            __ctrl.HeaderText = "Importe"
            Me.__BuildControl__control17(__ctrl.HeaderStyle)
            Me.__BuildControl__control18(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As Button
            Dim __ctrl As New Button()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Button1"
            __ctrl.Font.Names = New String() {"Tahoma"}
            __ctrl.Font.Size = FontUnit.Larger
            __ctrl.Text = "Eliminar"
            __ctrl.Font.Bold = True
            __ctrl.Width = New Unit(100.0R, UnitType.Pixel)
            __ctrl.Height = New Unit(40.0R, UnitType.Pixel)
            __ctrl.CausesValidation = False
            __ctrl.CommandName = "Delete"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control20(ByVal __ctrl As Control)
            Dim eliminarButton As Button
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            eliminarButton = Me.__BuildControl__control21()
            parser.AddParsedSubObject(eliminarButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(15, vbTab)))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control22(ByVal __ctrl As TableItemStyle)
            __ctrl.Width = New Unit(10.0R, UnitType.Percentage)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control23(ByVal __ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As TemplateColumn
            Dim __ctrl As New TemplateColumn()
            __ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control20))
            Me.__BuildControl__control22(__ctrl.HeaderStyle)
            Me.__BuildControl__control23(__ctrl.ItemStyle)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.Visible = False
            __ctrl.DataField = "Producto"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As BoundColumn
            Dim __ctrl As New BoundColumn()
            __ctrl.Visible = False
            __ctrl.DataField = "NumMov"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(ByVal __ctrl As DataGridColumnCollection)
            Dim codigoColumn As BoundColumn = Me.__BuildControl__control6()
            __ctrl.Add(codigoColumn)
            Dim cantidadColumn As BoundColumn = Me.__BuildControl__control7()
            __ctrl.Add(cantidadColumn)
            Dim descripcionColumn As BoundColumn = Me.__BuildControl__control10()
            __ctrl.Add(descripcionColumn)
            Dim precioColumn As BoundColumn = Me.__BuildControl__control13()
            __ctrl.Add(precioColumn)
            Dim importeColumn As BoundColumn = Me.__BuildControl__control16()
            __ctrl.Add(importeColumn)
            Dim eliminarColumn As TemplateColumn = Me.__BuildControl__control19()
            __ctrl.Add(eliminarColumn)
            Dim productoColumn As BoundColumn = Me.__BuildControl__control24()
            __ctrl.Add(productoColumn)
            Dim numMovColumn As BoundColumn = Me.__BuildControl__control25()
            __ctrl.Add(numMovColumn)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlDatosProductos() As DataGrid
            Dim __ctrl As New DataGrid()
            Me.DatosProductos = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "DatosProductos"
            __ctrl.Font.Names = New String() {"Verdana"}
            __ctrl.Font.Size = FontUnit.XSmall
            __ctrl.BackColor = System.Drawing.Color.White
            __ctrl.AutoGenerateColumns = False
            __ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            __ctrl.ShowFooter = True
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            Me.__BuildControl__control2(__ctrl.ItemStyle)
            Me.__BuildControl__control3(__ctrl.HeaderStyle)
            Me.__BuildControl__control4(__ctrl.FooterStyle)
            Me.__BuildControl__control5(__ctrl.Columns)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBusquedaProducto() As controles_busquedaajax_ascx
            Dim __ctrl As New controles_busquedaajax_ascx()
            Me.BusquedaProducto = __ctrl
            __ctrl.InitializeAsUserControl(Me.Page)
            __ctrl.ID = "BusquedaProducto"
            __ctrl.Buscando = "Producto"
            __ctrl.MetodoServicio = "BuscarProducto"
            __ctrl.AnchoTXT = "300"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnBuscar() As Button
            Dim __ctrl As New Button()
            Me.BtnBuscar = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "visibility:hidden")
            __ctrl.ID = "BtnBuscar"
            __ctrl.Text = "Buscar Producto"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblMensaje() As Label
            Dim __ctrl As New Label()
            Me.lblMensaje = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "lblMensaje"
            __ctrl.ForeColor = System.Drawing.Color.Red
            __ctrl.Font.Bold = True
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnFinalizarVenta() As BtnVELLARO.BotonEnviar
            Dim __ctrl As New BtnVELLARO.BotonEnviar()
            Me.BtnFinalizarVenta = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "BtnFinalizarVenta"
            __ctrl.Text = "Finalizar Venta"
            __ctrl.TextoEnviando = "ESPERE..."
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkImprimirTicket() As CheckBox
            Dim __ctrl As New CheckBox()
            Me.chkImprimirTicket = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "chkImprimirTicket"
            __ctrl.Text = "Imprimir Ticket"
            __ctrl.Checked = True
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlpnlX() As Panel
            Dim __ctrl As New Panel()
            Me.pnlX = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "pnlX"
            __ctrl.DefaultButton = "BtnBuscar"
            Dim ctrlBusquedaProducto As controles_busquedaajax_ascx
            Dim ctrlBtnBuscar As Button
            Dim ctrlLblMensaje As Label
            Dim ctrlBtnFinalizarVenta As BtnVELLARO.BotonEnviar
            Dim ctrlChkImprimirTicket As CheckBox
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(12, vbTab) & "            <table>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td align=""middle""><strong>PRODUCTO</strong></td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td vAlign=""center"" align=""middle"">"))
            ctrlBusquedaProducto = Me.__BuildControlBusquedaProducto()
            parser.AddParsedSubObject(ctrlBusquedaProducto)
            ctrlBtnBuscar = Me.__BuildControlBtnBuscar()
            parser.AddParsedSubObject(ctrlBtnBuscar)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(13, vbTab) & "    <td valign=""center"" align=""center"">"))
            ctrlLblMensaje = Me.__BuildControllblMensaje()
            parser.AddParsedSubObject(ctrlLblMensaje)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td align=""middle""><font face=""Tahoma"" size=""1""><strong>Codigo de Barras</strong></font></td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td align=""middle"">"))
            ctrlBtnFinalizarVenta = Me.__BuildControlBtnFinalizarVenta()
            parser.AddParsedSubObject(ctrlBtnFinalizarVenta)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(14, vbTab) & "</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td align=""middle"">"))
            ctrlChkImprimirTicket = Me.__BuildControlchkImprimirTicket()
            parser.AddParsedSubObject(ctrlChkImprimirTicket)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(12, vbTab) & "</table>" & vbCrLf & Space(63)))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim __ctrl As New HtmlForm()
            Me.forma = __ctrl
            __ctrl.ID = "forma"
            __ctrl.Name = "forma"
            CType(__ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            __ctrl.Method = "post"
            Dim ctrlIdenvalidar As HtmlInputHidden = Me.__BuildControlidenvalidar()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(ctrlIdenvalidar)
            Dim ctrlIdenvalidar2 As HtmlInputHidden = Me.__BuildControlidenvalidar2()
            parser.AddParsedSubObject(ctrlIdenvalidar2)
            Dim ctrlAdaptador As HtmlInputHidden = Me.__BuildControladaptador()
            parser.AddParsedSubObject(ctrlAdaptador)
            Dim ctrlOpcion As HtmlInputHidden = Me.__BuildControlopcion()
            parser.AddParsedSubObject(ctrlOpcion)
            Dim ctrlScriptManager As AjaxControlToolkit.ToolkitScriptManager = Me.__BuildControlToolkitScriptManager1()
            parser.AddParsedSubObject(ctrlScriptManager)
            Dim ctrlTitulo As Label = Me.__BuildControlTitulo()
            parser.AddParsedSubObject(ctrlTitulo)
            Dim ctrlCTotal As TextBox = Me.__BuildControlCTotal()
            parser.AddParsedSubObject(ctrlCTotal)
            Dim ctrlCCantidad As TextBox = Me.__BuildControlCCantidad()
            parser.AddParsedSubObject(ctrlCCantidad)
            Dim ctrlCDescripcion As TextBox = Me.__BuildControlCDescripcion()
            parser.AddParsedSubObject(ctrlCDescripcion)
            Dim ctrlCPrecio As TextBox = Me.__BuildControlCPrecio()
            parser.AddParsedSubObject(ctrlCPrecio)
            Dim ctrlCImporte As TextBox = Me.__BuildControlCImporte()
            parser.AddParsedSubObject(ctrlCImporte)
            Dim ctrlCTipo As TextBox = Me.__BuildControlCTipo()
            parser.AddParsedSubObject(ctrlCTipo)
            Dim ctrlCCodigo As TextBox = Me.__BuildControlCCodigo()
            parser.AddParsedSubObject(ctrlCCodigo)
            Dim ctrlCNumMov As TextBox = Me.__BuildControlCNumMov()
            parser.AddParsedSubObject(ctrlCNumMov)
            Dim ctrlCProducto As TextBox = Me.__BuildControlCProducto()
            parser.AddParsedSubObject(ctrlCProducto)
            Dim ctrlCNumExhibidorProductos As TextBox = Me.__BuildControlCNumExhibidorProductos()
            parser.AddParsedSubObject(ctrlCNumExhibidorProductos)
            Dim ctrlCNumUsuario As TextBox = Me.__BuildControlCNumUsuario()
            parser.AddParsedSubObject(ctrlCNumUsuario)
            Dim ctrlCNumDespachador As TextBox = Me.__BuildControlCNumDespachador()
            parser.AddParsedSubObject(ctrlCNumDespachador)
            Dim ctrlCNumEs As TextBox = Me.__BuildControlCNumEs()
            parser.AddParsedSubObject(ctrlCNumEs)
            Dim ctrlCNumImpresora As TextBox = Me.__BuildControlCNumImpresora()
            parser.AddParsedSubObject(ctrlCNumImpresora)
            Dim ctrlCDisponibles As TextBox = Me.__BuildControlCDisponibles()
            parser.AddParsedSubObject(ctrlCDisponibles)
            Dim ctrlLUsuario As Label = Me.__BuildControlLUsuario()
            parser.AddParsedSubObject(ctrlLUsuario)
            Dim ctrlLblDespachador As Label = Me.__BuildControllblDespachador()
            parser.AddParsedSubObject(ctrlLblDespachador)
            Dim ctrlTxtDespachador As TextBox = Me.__BuildControltxtDespachador()
            parser.AddParsedSubObject(ctrlTxtDespachador)
            Dim ctrlBtnBuscarDespachador As Button = Me.__BuildControlbtnBuscarDespachador()
            parser.AddParsedSubObject(ctrlBtnBuscarDespachador)
            Dim ctrlLNombre As Label = Me.__BuildControlLNombre()
            parser.AddParsedSubObject(ctrlLNombre)
            Dim ctrlLSobreNombre As Label = Me.__BuildControlLSobreNombre()
            parser.AddParsedSubObject(ctrlLSobreNombre)
            Dim ctrlLblExhibidor As Label = Me.__BuildControllblExhibidor()
            parser.AddParsedSubObject(ctrlLblExhibidor)
            Dim ctrlLNingun As Label = Me.__BuildControlLNingun()
            parser.AddParsedSubObject(ctrlLNingun)
            Dim ctrlDatosProductos As DataGrid = Me.__BuildControlDatosProductos()
            parser.AddParsedSubObject(ctrlDatosProductos)
            Dim ctrlPnlX As Panel = Me.__BuildControlpnlX()
            parser.AddParsedSubObject(ctrlPnlX)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return __ctrl
        End Function

        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & vbTab & vbTab & vbCrLf & StrDup(3, vbTab))
            If Session("mensaje") = "1" Then
                __w.Write("<script language=""javascript""> " & vbCrLf & vbTab & "var direccion,pag;" & vbCrLf & " " & vbTab & "var xMax = screen.width, yMax = screen.height;" & vbCrLf & " " & vbTab & "var xOffset = (xMax - 400)/2, yOffset = (yMax - 300)/2; " & vbTab & vbCrLf & "      direccion=""mensaje1=")
                __w.Write(Session("mensaje1"))
                __w.Write("&mensaje2=")
                __w.Write(Session("mensaje2"))
                __w.Write("&mensaje3=")
                __w.Write(Session("mensaje3"))
                __w.Write("&mensaje4=")
                __w.Write(Session("mensaje4"))
                __w.Write(""";" & vbCrLf & "      pag=window.showModalDialog('/privivan/comunes/mensajes.asp?'+direccion,'message','dialogHeight: 290px; dialogWidth: 350px; dialogTop: 150px; dialogLeft: 150px; edge: Sunken; center: Yes; help: No; resizable: No; status: No;'); " & vbCrLf & "</script>")
                Session("mensaje") = ""
                Session("mensaje1") = ""
                Session("mensaje2") = ""
                Session("mensaje3") = ""
                Session("mensaje4") = ""
            End If
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf)
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf)
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf)
            parameterContainer.Controls(3).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 0, 1003, True)
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write("    " & vbCrLf & StrDup(3, vbTab) & "<table width=""100%"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""center"">")
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td vAlign=""top"" align=""middle"">" & vbCrLf & StrDup(6, vbTab) & "<!--Empieza el Contenido-->" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(7, vbTab) & "<tr style=""DISPLAY: none"">" & vbCrLf & StrDup(8, vbTab) & "<td>")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write("<br />" & vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(7).RenderControl(__w)
            parameterContainer.Controls(8).RenderControl(__w)
            parameterContainer.Controls(9).RenderControl(__w)
            parameterContainer.Controls(10).RenderControl(__w)
            parameterContainer.Controls(11).RenderControl(__w)
            parameterContainer.Controls(12).RenderControl(__w)
            parameterContainer.Controls(13).RenderControl(__w)
            parameterContainer.Controls(14).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(15).RenderControl(__w)
            parameterContainer.Controls(16).RenderControl(__w)
            parameterContainer.Controls(17).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(18).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(19).RenderControl(__w)
            __w.Write(vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(20).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1003, 363, True)
            parameterContainer.Controls(21).RenderControl(__w)
            __w.Write("</font></td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td colspan=""2"">" & vbCrLf & StrDup(12, vbTab) & "<table class=""TablaAngosta"">" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td height=""19"">")
            parameterContainer.Controls(22).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "<td height=""19"">")
            parameterContainer.Controls(23).RenderControl(__w)
            __w.Write("&nbsp;")
            parameterContainer.Controls(24).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "<td></td>" & vbCrLf & StrDup(14, vbTab) & "<td></td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td colspan=""2"">")
            parameterContainer.Controls(25).RenderControl(__w)
            __w.Write("&nbsp;")
            parameterContainer.Controls(26).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(14, vbTab) & "<td >&nbsp;</td>" & vbCrLf & StrDup(14, vbTab) & "<td>")
            parameterContainer.Controls(27).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1366, 341, True)
            parameterContainer.Controls(28).RenderControl(__w)
            parameterContainer.Controls(29).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1707, 418, True)
            parameterContainer.Controls(30).RenderControl(__w)
            __w.Write(" " & vbCrLf & StrDup(12, vbTab) & "        </td>" & vbCrLf & StrDup(12, vbTab) & "    </tr>" & vbCrLf & StrDup(12, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab) & "<!--Termina el Contenido--></td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & vbTab & vbTab)
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_operacion_puntoventa_punto_venta_aceites_aspx)
            Me.InitializeCulture()
            Dim ctrlMensaje As BunnyBear.msgBox = Me.__BuildControlMensaje()
            Dim ctrlForma As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(ctrlMensaje)
            ctrlForma = Me.__BuildControlforma()
            parser.AddParsedSubObject(ctrlForma)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 2125, 445, True)
            Dim idenvalidar As String = CStr(Session("idenvalidar"))
            Dim conex As SqlConnection = Nothing
            Dim cmd As New SqlCommand()
            Dim rs As SqlDataReader = Nothing
            Dim cadenaConexion As String = CStr(Application("Conexion"))
            Dim query As String
            Dim cortesPC As String
            Dim menu_centros As String
            Dim opcion11, opcion12, opcion13, opcion14, opcion15 As Boolean
            Dim opcion31, opcion32, opcion93, opcion33, opcion34 As Boolean
            Dim opcion21, opcion22, opcion23, opcion24, opcion25 As Boolean
            Dim opcion41, opcion42, opcion43, opcion44, opcion69 As Boolean
            Dim opcion95, opcion53, opcion91, opcion101, opcion139 As Boolean
            Dim opcion65, opcion67, opcion111, opcion112, opcion113 As Boolean
            Dim opcion114, opcion57, opcion59, opcion61, opcion63 As Boolean
            Dim opcion73, opcion75, opcion77, opcion79, opcion133 As Boolean
            Dim opcion131, opcion135, opcion137, opcion99, opcion81 As Boolean
            Dim opcion83, opcion85, opcion87, opcion89, opcion130 As Boolean
            Dim opcion127, opcion129, opcion150, opcion107 As Boolean
            Dim ModoDeDespacho, centros, permitido As Boolean

            query = ""
            cortesPC = ""
            opcion11 = False
            opcion12 = False
            opcion13 = False
            opcion14 = False
            opcion15 = False
            opcion31 = False
            opcion32 = False
            opcion93 = False
            opcion33 = False
            opcion34 = False
            opcion21 = False
            opcion22 = False
            opcion23 = False
            opcion24 = False
            opcion25 = False
            opcion41 = False
            opcion42 = False
            opcion43 = False
            opcion44 = False
            opcion95 = False
            opcion53 = False
            ModoDeDespacho = False
            permitido = False
            opcion111 = False
            opcion112 = False
            opcion113 = False
            opcion114 = False
            opcion91 = False
            opcion101 = False
            opcion139 = False
            opcion65 = False
            opcion67 = False
            opcion107 = False
            opcion57 = False
            opcion59 = False
            opcion61 = False
            opcion63 = False
            opcion73 = False
            opcion75 = False
            opcion77 = False
            opcion79 = False
            opcion99 = False
            opcion133 = False
            opcion81 = False
            opcion83 = False
            opcion85 = False
            opcion87 = False
            opcion89 = False
            opcion130 = False
            opcion131 = False
            opcion135 = False
            opcion137 = False
            opcion69 = False
            centros = False
            opcion127 = False
            opcion129 = False
            opcion150 = False

            conex = New SqlConnection(cadenaConexion)
            Try
            conex.Open()
            cmd.Connection = conex
            query = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            cmd.CommandText = query
            cmd.Parameters.AddWithValue("@identificador", If(idenvalidar, ""))
            rs = cmd.ExecuteReader()

            While rs.Read()
                Select Case rs("opcion").ToString()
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
            rs.Close()

            'Abrimos el TEstaciones y obtenemos el campo OpcionesEstacion para conocer si es cortes por PC'
            query = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
            cmd.CommandText = query
            rs = cmd.ExecuteReader()
            While rs.Read()
                If rs("Opcion") = "1" Then
                    cortesPC = "1"
                    'Guardamos en la sessio
                    Session("cortesPC") = "1"
                Else
                    cortesPC = "0"
                    Session("cortesPC") = "0"
                End If
            End While
            rs.Close()

            'Abrimos el TEstaciones y obtenemos el campo OpcionesEstacion para conocer si se factura manual o el boton de avanzar'
            query = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 7, 1) From TEstaciones Where NumEs > 0"
            query = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
            Session("FacturacionElectronica") = "0"
            cmd.CommandText = query
            rs = cmd.ExecuteReader()
            While rs.Read()
                If rs("FE") = "1" Or rs("FE") = "2" Then
                    Session("FacturacionElectronica") = "1"
                    If rs("FE") = "1" Then
                        Session("MetodoFacturacionE") = "BUZONFISCAL"
                    Else
                        Session("MetodoFacturacionE") = "" '>PAC Adicional
                    End If
                Else
                    Session("FacturacionElectronica") = "0"
                    Session("MetodoFacturacionE") = "" '>PAC Adicional
                End If
            End While
            rs.Close()

            query = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
            cmd.CommandText = query
            rs = cmd.ExecuteReader()
            While rs.Read()
                If rs("ModoDeDespacho") = "0" Then
                    ModoDeDespacho = False
                Else
                    ModoDeDespacho = True
                End If
            End While
            rs.Close()

            menu_centros = ""
            query = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            cmd.CommandText = query
            rs = cmd.ExecuteReader()
            'Este cliclo es para obtener los centros existentes en el Concentrador
            While rs.Read()
                menu_centros = menu_centros & "aI(""text=" & System.Web.HttpUtility.JavaScriptStringEncode(Trim(CStr(rs("Descripcion")))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(CStr(rs("NumCentro"))) & ";"");"
                centros = True
            End While

            permitido = True
            If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
                permitido = False
            End If

            Finally
                If rs IsNot Nothing Then rs.Close()
                conex.Close()
            End Try

            Me.WriteUTF8ResourceString(__w, 2570, 2127, False)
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
                If centros Then
                    __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;"");" & vbCrLf)
                If centros Then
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
                Me.WriteUTF8ResourceString(__w, 4697, 384, True)
            End If
            If opcion23 Then
                Me.WriteUTF8ResourceString(__w, 5081, 350, True)
            End If
            If opcion53 And cortesPC = "0" Then
                Me.WriteUTF8ResourceString(__w, 5431, 340, True)
            End If
            If opcion53 And cortesPC = "1" Then
                Me.WriteUTF8ResourceString(__w, 5771, 680, True)
            End If
            If opcion101 Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
            End If
            If opcion139 Then
                __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
            End If
            If opcion127 Then
                Me.WriteUTF8ResourceString(__w, 6451, 333, True)
            End If
            If opcion65 Then
                __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
            End If
            If opcion53 And ModoDeDespacho Then
                __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
            End If
            If opcion67 And Not opcion67 Then
                __w.Write(vbCrLf & "aI(""text=Autoservicio;url=/privivan/gasolinera/operacion/autoservicio/autoservicio.aspx?idenvalidar=")
                __w.Write(Session("idenvalidar"))
                __w.Write(";"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 6784, 1038, True)
            If opcion57 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
            End If
            If opcion59 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
                __w.Write(menu_centros)
                __w.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
            End If
            If opcion61 Then
                __w.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
            End If
            If opcion137 Then
                __w.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
            End If
            If opcion63 Then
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
                Me.WriteUTF8ResourceString(__w, 7822, 456, True)
            End If
            If opcion81 Then
                __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion77 Then
                Me.WriteUTF8ResourceString(__w, 8278, 289, True)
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
            Me.WriteUTF8ResourceString(__w, 8567, 1305, False)
            Me.WriteUTF8ResourceString(__w, 9872, 929, True)
            __w.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & vbTab & "</body>" & vbCrLf & "</HTML>")
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 467632572
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
