Imports privivan
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_administracion_corteturno_capturar_aceites_despachador_aspx
        Inherits privivan.capturar_aceites_despachador
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        Private Shared pageInitialized As Boolean
        Private Shared pageStringResource As Object
        Private Shared pageFileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/gasolinera/administracion/corteturno/capturar_aceites_despachador.aspx"
            If Not pageInitialized Then
                pageStringResource = Nothing
                Dim dependencies(4) As String
                dependencies(0) = "~/gasolinera/administracion/corteturno/capturar_aceites_despachador.aspx"
                dependencies(1) = "~/gasolinera/administracion/corteturno/capturar_aceites_despachador.aspx.vb"
                dependencies(2) = "~/comunes/menu_arriba_operacion.aspx"
                dependencies(3) = "~/comunes/arriba.asp"
                dependencies(4) = "~/comunes/idents.asp"
                pageFileDependencies = Me.GetWrappedFileDependencies(dependencies)
                pageInitialized = True
            End If
            Server.ScriptTimeout = 30000000
            AspCompatMode = True
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function BuildControlMensaje() As BunnyBear.msgBox
            Dim ctrl As New BunnyBear.msgBox()
            Mensaje = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Mensaje"
            Return ctrl
        End Function

        Private Function BuildControlidenvalidar() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            idenvalidar = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar"
            ctrl.Name = "idenvalidar"
            Return ctrl
        End Function

        Private Function BuildControlidenvalidar2() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            idenvalidar2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar2"
            ctrl.Name = "idenvalidar2"
            Return ctrl
        End Function

        Private Function BuildControladaptador() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            adaptador = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "adaptador"
            ctrl.Name = "adaptador"
            Return ctrl
        End Function

        Private Function BuildControlopcion() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            opcion = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "opcion"
            ctrl.Name = "opcion"
            Return ctrl
        End Function

        Private Function BuildControlTitulo() As Label
            Dim ctrl As New Label()
            Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(" Captura de Detalles de Corte de Turno"))
            Return ctrl
        End Function

        Private Function BuildTitleCell() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            cell.Align = "middle"
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(BuildControlTitulo())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return cell
        End Function

        Private Sub BuildTitleCells(ByVal cells As HtmlTableCellCollection)
            cells.Add(BuildTitleCell())
        End Sub

        Private Function BuildTitleRow() As HtmlTableRow
            Dim row As New HtmlTableRow()
            BuildTitleCells(row.Cells)
            Return row
        End Function

        Private Function BuildControlCTotal() As TextBox
            Dim ctrl As New TextBox()
            CTotal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CTotal"
            ctrl.ReadOnly = True
            ctrl.ForeColor = Color.Gray
            ctrl.Columns = 15
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControlCDineroAUX() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            CDineroAUX = ctrl
            ctrl.ID = "CDineroAUX"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.Name = "CDineroAUX"
            Return ctrl
        End Function

        Private Function BuildControlCCantidadAlmacenes() As TextBox
            Dim ctrl As New TextBox()
            CCantidadAlmacenes = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CCantidadAlmacenes"
            ctrl.ReadOnly = True
            ctrl.Columns = 10
            ctrl.Enabled = False
            ctrl.Font.Bold = True
            CType(ctrl, IAttributeAccessor).SetAttribute("DESIGNTIMEDRAGDROP", "3299")
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControlCCantidadOriginal() As TextBox
            Dim ctrl As New TextBox()
            CCantidadOriginal = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CCantidadOriginal"
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControlCCantidadOriginal2() As TextBox
            Dim ctrl As New TextBox()
            CCantidadOriginal2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CCantidadOriginal2"
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControlCMontoInicial() As TextBox
            Dim ctrl As New TextBox()
            CMontoInicial = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CMontoInicial"
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControlCMontoInicial2() As TextBox
            Dim ctrl As New TextBox()
            CMontoInicial2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CMontoInicial2"
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControlCCantidadAlmacenes2() As TextBox
            Dim ctrl As New TextBox()
            CCantidadAlmacenes2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CCantidadAlmacenes2"
            ctrl.ReadOnly = True
            ctrl.Columns = 10
            ctrl.Enabled = False
            ctrl.Font.Bold = True
            CType(ctrl, IAttributeAccessor).SetAttribute("DESIGNTIMEDRAGDROP", "3299")
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControlCEfectivoANT() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            CEfectivoANT = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "CEfectivoANT"
            ctrl.Name = "CEfectivoANT"
            Return ctrl
        End Function

        Private Function BuildControlCEfectivoANT2() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            CEfectivoANT2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "CEfectivoANT2"
            ctrl.Name = "CEfectivoANT2"
            Return ctrl
        End Function

        Private Function BuildControltxtTotalContado() As TextBox
            Dim ctrl As New TextBox()
            txtTotalContado = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "txtTotalContado"
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControltxtTotalAceites() As TextBox
            Dim ctrl As New TextBox()
            txtTotalAceites = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "txtTotalAceites"
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildHiddenTotalsCell() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(BuildControlCTotal())
            parser.AddParsedSubObject(BuildControlCDineroAUX())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
            parser.AddParsedSubObject(BuildControlCCantidadAlmacenes())
            parser.AddParsedSubObject(BuildControlCCantidadOriginal())
            parser.AddParsedSubObject(BuildControlCCantidadOriginal2())
            parser.AddParsedSubObject(BuildControlCMontoInicial())
            parser.AddParsedSubObject(BuildControlCMontoInicial2())
            parser.AddParsedSubObject(BuildControlCCantidadAlmacenes2())
            parser.AddParsedSubObject(BuildControlCEfectivoANT())
            parser.AddParsedSubObject(BuildControlCEfectivoANT2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(BuildControltxtTotalContado())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            parser.AddParsedSubObject(BuildControltxtTotalAceites())
            Return cell
        End Function

        Private Sub BuildHiddenTotalsCells(ByVal cells As HtmlTableCellCollection)
            cells.Add(BuildHiddenTotalsCell())
        End Sub

        Private Function BuildHiddenTotalsRow() As HtmlTableRow
            Dim row As New HtmlTableRow()
            CType(row, IAttributeAccessor).SetAttribute("style", "DISPLAY: none")
            BuildHiddenTotalsCells(row.Cells)
            Return row
        End Function

        Private Function BuildControlCNumDespachador() As TextBox
            Dim ctrl As New TextBox()
            CNumDespachador = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumDespachador"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlCNumCorteTurno() As TextBox
            Dim ctrl As New TextBox()
            CNumCorteTurno = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumCorteTurno"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlCNumUsuario() As TextBox
            Dim ctrl As New TextBox()
            CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlCTotalCredito() As TextBox
            Dim ctrl As New TextBox()
            CTotalCredito = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTotalCredito"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlCTotalDebito() As TextBox
            Dim ctrl As New TextBox()
            CTotalDebito = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTotalDebito"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlCTotalContado() As TextBox
            Dim ctrl As New TextBox()
            CTotalContado = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CTotalContado"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlCDespachadores() As TextBox
            Dim ctrl As New TextBox()
            CDespachadores = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDespachadores"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlCRAS() As TextBox
            Dim ctrl As New TextBox()
            CRAS = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "CRAS"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlCManejoExhibidores() As TextBox
            Dim ctrl As New TextBox()
            CManejoExhibidores = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "CManejoExhibidores"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildHiddenFieldsCell() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab)))
            parser.AddParsedSubObject(BuildControlCNumDespachador())
            parser.AddParsedSubObject(BuildControlCNumCorteTurno())
            parser.AddParsedSubObject(BuildControlCNumUsuario())
            parser.AddParsedSubObject(BuildControlCTotalCredito())
            parser.AddParsedSubObject(BuildControlCTotalDebito())
            parser.AddParsedSubObject(BuildControlCTotalContado())
            parser.AddParsedSubObject(BuildControlCDespachadores())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
            parser.AddParsedSubObject(BuildControlCRAS())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
            parser.AddParsedSubObject(BuildControlCManejoExhibidores())
            Return cell
        End Function

        Private Sub BuildHiddenFieldsCells(ByVal cells As HtmlTableCellCollection)
            cells.Add(BuildHiddenFieldsCell())
        End Sub

        Private Function BuildHiddenFieldsRow() As HtmlTableRow
            Dim row As New HtmlTableRow()
            BuildHiddenFieldsCells(row.Cells)
            Return row
        End Function

        Private Function BuildControlLUsuario() As Label
            Dim ctrl As New Label()
            LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            Return ctrl
        End Function

        Private Function BuildControlLDescripcion() As Label
            Dim ctrl As New Label()
            LDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LDescripcion"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        Private Function BuildControlLFecha() As Label
            Dim ctrl As New Label()
            LFecha = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LFecha"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        Private Function BuildControlLNombre() As Label
            Dim ctrl As New Label()
            LNombre = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LNombre"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        Private Function BuildControlLFechaIni() As Label
            Dim ctrl As New Label()
            LFechaIni = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LFechaIni"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        Private Function BuildControlLSobreNombre() As Label
            Dim ctrl As New Label()
            LSobreNombre = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LSobreNombre"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        Private Function BuildControlLFechaFin() As Label
            Dim ctrl As New Label()
            LFechaFin = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LFechaFin"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        Private Function BuildControlLVentasBasadasTicket() As Label
            Dim ctrl As New Label()
            LVentasBasadasTicket = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LVentasBasadasTicket"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        Private Function BuildControlLVentasEmpresas() As Label
            Dim ctrl As New Label()
            LVentasEmpresas = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LVentasEmpresas"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        Private Function BuildControlLExhibidorProductos() As Label
            Dim ctrl As New Label()
            LExhibidorProductos = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LExhibidorProductos"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        Private Function BuildControlLNumExhibidorProductos() As Label
            Dim ctrl As New Label()
            LNumExhibidorProductos = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LNumExhibidorProductos"
            ctrl.Visible = False
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        Private Function BuildControlLinkReporte() As HyperLink
            Dim ctrl As New HyperLink()
            LinkReporte = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LinkReporte"
            ctrl.Target = "_blank"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Movimientos de Corte"))
            Return ctrl
        End Function

        Private Function BuildControlCambiarRAS() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            CambiarRAS = ctrl
            ctrl.ID = "CambiarRAS"
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "cambiarRAS(this);")
            ctrl.Value = "Ver Simplificado"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            Return ctrl
        End Function

        Private Function BuildHeaderCell() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            cell.Align = "middle"
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td width=""80%"">Cortes de Turno</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
            parser.AddParsedSubObject(BuildControlLUsuario())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"" align=""middle"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Corte de Turno</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlLDescripcion())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Fecha</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlLFecha())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & StrDup(10, vbTab) & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Despachador</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlLNombre())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Fecha Inicial</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlLFechaIni())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Nombre Corto</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlLSobreNombre())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Fecha Final</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlLFechaFin())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Ventas Basadas en Ticket</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlLVentasBasadasTicket())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Ventas Empresa</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlLVentasEmpresas())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Exhibidor de Productos</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlLExhibidorProductos())
            parser.AddParsedSubObject(BuildControlLNumExhibidorProductos())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>" & vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(BuildControlLinkReporte())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlCambiarRAS())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab)))
            Return cell
        End Function

        Private Sub BuildHeaderCells(ByVal cells As HtmlTableCellCollection)
            cells.Add(BuildHeaderCell())
        End Sub

        Private Function BuildHeaderRow() As HtmlTableRow
            Dim row As New HtmlTableRow()
            BuildHeaderCells(row.Cells)
            Return row
        End Function

        Private Function BuildSeparatorCell() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(5, vbTab)))
            Return cell
        End Function

        Private Sub BuildSeparatorCells(ByVal cells As HtmlTableCellCollection)
            cells.Add(BuildSeparatorCell())
        End Sub

        Private Function BuildSeparatorRow() As HtmlTableRow
            Dim row As New HtmlTableRow()
            BuildSeparatorCells(row.Cells)
            Return row
        End Function

        Private Sub StyleProductosHeader(ByVal style As TableItemStyle)
            style.Font.Names = New String() {"Verdana"}
            style.Font.Bold = True
            style.Wrap = False
            style.HorizontalAlign = HorizontalAlign.Center
            style.ForeColor = Color.White
            style.BackColor = Color.FromArgb(0, 0, 153)
        End Sub

        Private Sub StyleProductoItem(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildProductoColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.Visible = False
            column.DataField = "Producto"
            StyleProductoItem(column.ItemStyle)
            Return column
        End Function

        Private Function BuildExistenciaColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Existencia"
            column.HeaderText = "Existencia"
            Return column
        End Function

        Private Function BuildCodigoColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Codigo"
            column.HeaderText = "Codigo"
            Return column
        End Function

        Private Sub StyleDescripcionHeader(ByVal style As TableItemStyle)
            style.Width = New Unit(50, UnitType.Percentage)
        End Sub

        Private Sub StyleDescripcionItem(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildDescripcionColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Descripcion"
            StyleDescripcionHeader(column.HeaderStyle)
            StyleDescripcionItem(column.ItemStyle)
            Return column
        End Function

        Private Function BuildCantidadProductosTextBox() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CCCantidadProductos"
            ctrl.Width = New Unit(30, UnitType.Pixel)
            AddHandler ctrl.DataBinding, AddressOf BindCantidadProductos
            Return ctrl
        End Function

        Public Sub BindCantidadProductos(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As TextBox = CType(sender, TextBox)
            Dim container As DataGridItem = CType(target.BindingContainer, DataGridItem)
            target.Text = Convert.ToString(DataBinder.Eval(container, "DataItem.Volumen"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        Private Function BuildValidadorCantidad() As RangeValidator
            Dim ctrl As New RangeValidator()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ValidadorCantidad"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CCCantidadProductos"
            ctrl.Type = ValidationDataType.Integer
            ctrl.MinimumValue = "0"
            Return ctrl
        End Function

        Private Sub BuildCantidadTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(BuildCantidadProductosTextBox())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(BuildValidadorCantidad())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(15, vbTab)))
        End Sub

        Private Sub StyleCantidadHeader(ByVal style As TableItemStyle)
            style.Font.Size = FontUnit.Smaller
        End Sub

        Private Function BuildCantidadColumn() As TemplateColumn
            Dim column As New TemplateColumn()
            column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildCantidadTemplate))
            column.HeaderText = "Cantidad"
            StyleCantidadHeader(column.HeaderStyle)
            Return column
        End Function

        Private Function BuildPrecioTextBox() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CPrecio"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ReadOnly = True
            ctrl.Enabled = False
            ctrl.Width = New Unit(40, UnitType.Pixel)
            AddHandler ctrl.DataBinding, AddressOf BindPrecio
            Return ctrl
        End Function

        Public Sub BindPrecio(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As TextBox = CType(sender, TextBox)
            Dim container As DataGridItem = CType(target.BindingContainer, DataGridItem)
            target.Text = Convert.ToString(DataBinder.Eval(container, "DataItem.Precio"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        Private Sub BuildPrecioTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(BuildPrecioTextBox())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(15, vbTab)))
        End Sub

        Private Sub StylePrecioHeader(ByVal style As TableItemStyle)
            style.Font.Size = FontUnit.Smaller
        End Sub

        Private Function BuildPrecioColumn() As TemplateColumn
            Dim column As New TemplateColumn()
            column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildPrecioTemplate))
            column.HeaderText = "Precio"
            StylePrecioHeader(column.HeaderStyle)
            Return column
        End Function

        Private Function BuildMontoTextBox() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CMonto"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ReadOnly = True
            ctrl.Enabled = False
            ctrl.Width = New Unit(40, UnitType.Pixel)
            AddHandler ctrl.DataBinding, AddressOf BindMonto
            Return ctrl
        End Function

        Public Sub BindMonto(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As TextBox = CType(sender, TextBox)
            Dim container As DataGridItem = CType(target.BindingContainer, DataGridItem)
            target.Text = Convert.ToString(DataBinder.Eval(container, "DataItem.Monto"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        Private Sub BuildMontoTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(BuildMontoTextBox())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(15, vbTab)))
        End Sub

        Private Sub StyleMontoHeader(ByVal style As TableItemStyle)
            style.Font.Size = FontUnit.Smaller
        End Sub

        Private Function BuildMontoColumn() As TemplateColumn
            Dim column As New TemplateColumn()
            column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildMontoTemplate))
            column.HeaderText = "Monto"
            StyleMontoHeader(column.HeaderStyle)
            Return column
        End Function

        Private Function BuildVolumenColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Volumen"
            column.HeaderText = "Cantidad2"
            column.Visible = False
            Return column
        End Function

        Private Function BuildNumExhibidorColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "NumExhibidorProductos"
            column.HeaderText = "NumExhibidorProductos"
            column.Visible = False
            Return column
        End Function

        Private Function BuildExhibidorColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "ExhibidorProductos"
            column.HeaderText = "ExhibidorProductos"
            column.Visible = False
            Return column
        End Function

        Private Sub BuildProductosColumns(ByVal columns As DataGridColumnCollection)
            columns.Add(BuildProductoColumn())
            columns.Add(BuildExistenciaColumn())
            columns.Add(BuildCodigoColumn())
            columns.Add(BuildDescripcionColumn())
            columns.Add(BuildCantidadColumn())
            columns.Add(BuildPrecioColumn())
            columns.Add(BuildMontoColumn())
            columns.Add(BuildVolumenColumn())
            columns.Add(BuildNumExhibidorColumn())
            columns.Add(BuildExhibidorColumn())
        End Sub

        Private Sub StyleProductosPager(ByVal style As DataGridPagerStyle)
            style.Mode = PagerMode.NumericPages
        End Sub

        Private Function BuildControlDatosDetallesProductos() As DataGrid
            Dim ctrl As New DataGrid()
            DatosDetallesProductos = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosDetallesProductos"
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.AutoGenerateColumns = False
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ctrl.ShowFooter = True
            ctrl.Width = New Unit(95, UnitType.Percentage)
            StyleProductosHeader(ctrl.HeaderStyle)
            BuildProductosColumns(ctrl.Columns)
            StyleProductosPager(ctrl.PagerStyle)
            Return ctrl
        End Function

        Private Sub StyleDineroHeader(ByVal style As TableItemStyle)
            style.Font.Names = New String() {"Verdana"}
            style.Font.Bold = True
            style.Wrap = False
            style.HorizontalAlign = HorizontalAlign.Center
            style.ForeColor = Color.White
            style.BackColor = Color.FromArgb(0, 0, 153)
        End Sub

        Private Sub StyleNumDetalleItem(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildNumDetalleColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.Visible = False
            column.DataField = "NumDetalleCorteTurno"
            column.HeaderText = "NumDetalleCorteTurno"
            StyleNumDetalleItem(column.ItemStyle)
            Return column
        End Function

        Private Sub StyleDineroDescripcionHeader(ByVal style As TableItemStyle)
            style.Width = New Unit(50, UnitType.Percentage)
        End Sub

        Private Sub StyleDineroDescripcionItem(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildDineroDescripcionColumn() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Descripcion"
            StyleDineroDescripcionHeader(column.HeaderStyle)
            StyleDineroDescripcionItem(column.ItemStyle)
            Return column
        End Function

        Private Function BuildCantidadDineroTextBox() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CCCantidadDinero"
            ctrl.Columns = 10
            AddHandler ctrl.DataBinding, AddressOf BindCantidadDinero
            Return ctrl
        End Function

        Public Sub BindCantidadDinero(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As TextBox = CType(sender, TextBox)
            Dim container As DataGridItem = CType(target.BindingContainer, DataGridItem)
            target.Text = Convert.ToString(DataBinder.Eval(container, "DataItem.Monto"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        Private Function BuildValidadorMonto() As RangeValidator
            Dim ctrl As New RangeValidator()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ValidadorMonto"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CCCantidadDinero"
            ctrl.Type = ValidationDataType.Double
            ctrl.MinimumValue = "0"
            ctrl.MaximumValue = "922337203685477.5807"
            Return ctrl
        End Function

        Private Sub BuildCantidadDineroTemplate(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(BuildCantidadDineroTextBox())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(BuildValidadorMonto())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(15, vbTab)))
        End Sub

        Private Function BuildCantidadDineroColumn() As TemplateColumn
            Dim column As New TemplateColumn()
            column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildCantidadDineroTemplate))
            column.HeaderText = "Monto"
            Return column
        End Function

        Private Sub BuildDineroColumns(ByVal columns As DataGridColumnCollection)
            columns.Add(BuildNumDetalleColumn())
            columns.Add(BuildDineroDescripcionColumn())
            columns.Add(BuildCantidadDineroColumn())
        End Sub

        Private Sub StyleDineroPager(ByVal style As DataGridPagerStyle)
            style.Mode = PagerMode.NumericPages
        End Sub

        Private Function BuildControlDatosDetallesDinero() As DataGrid
            Dim ctrl As New DataGrid()
            DatosDetallesDinero = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosDetallesDinero"
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.AutoGenerateColumns = False
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ctrl.ShowFooter = True
            ctrl.Width = New Unit(95, UnitType.Percentage)
            StyleDineroHeader(ctrl.HeaderStyle)
            BuildDineroColumns(ctrl.Columns)
            StyleDineroPager(ctrl.PagerStyle)
            Return ctrl
        End Function

        Private Function BuildControlCEfectivo() As TextBox
            Dim ctrl As New TextBox()
            CEfectivo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CEfectivo"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0; TEXT-ALIGN: right")
            ctrl.Columns = 10
            Return ctrl
        End Function

        Private Function BuildControlCCantidad() As TextBox
            Dim ctrl As New TextBox()
            CCantidad = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CCantidad"
            ctrl.ReadOnly = True
            ctrl.Columns = 10
            ctrl.Enabled = False
            ctrl.Font.Bold = True
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControlCDiferencia() As TextBox
            Dim ctrl As New TextBox()
            CDiferencia = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CDiferencia"
            ctrl.ReadOnly = True
            ctrl.Columns = 10
            ctrl.Enabled = False
            ctrl.Font.Bold = True
            ctrl.Visible = False
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControlComparevalidator1() As CompareValidator
            Dim ctrl As New CompareValidator()
            Comparevalidator1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Comparevalidator1"
            ctrl.ControlToCompare = "CCantidad"
            ctrl.Type = ValidationDataType.Double
            ctrl.ControlToValidate = "CCantidadAlmacenes"
            ctrl.ErrorMessage = "No se hizo una Distribucion correcta de la Venta de Contado"
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlBtnRecibir() As Button
            Dim ctrl As New Button()
            BtnRecibir = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnRecibir"
            ctrl.Width = New Unit(150, UnitType.Pixel)
            ctrl.Text = "Aplicar Cambios"
            Return ctrl
        End Function

        Private Function BuildControlBtnCancela() As Button
            Dim ctrl As New Button()
            BtnCancela = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnCancela"
            ctrl.Width = New Unit(150, UnitType.Pixel)
            ctrl.Text = "Cancelar"
            ctrl.CausesValidation = False
            Return ctrl
        End Function

        Private Function BuildCompletoCell() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            cell.Align = "middle"
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 570, True))
            parser.AddParsedSubObject(BuildControlDatosDetallesProductos())
            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & StrDup(12, vbTab) & "<br />" & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(11, vbTab) & "<td vAlign=""top"" width=""35%"" align=""middle"">"))
            parser.AddParsedSubObject(BuildControlDatosDetallesDinero())
            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & StrDup(12, vbTab) & "<table class=""TablaAngosta"">" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td>Efectivo</td>" & vbCrLf & StrDup(14, vbTab) & "<td>" & vbCrLf & StrDup(15, vbTab)))
            parser.AddParsedSubObject(BuildControlCEfectivo())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td>TOTAL&nbsp;<font size=""1"">(GASOLINAS Y ACEITES)</font></td>" & vbCrLf & StrDup(14, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlCCantidad())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td></td>" & vbCrLf & StrDup(14, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlCDiferencia())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(12, vbTab) & "</table>" & vbCrLf & StrDup(12, vbTab) & "<br />" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(BuildControlComparevalidator1())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(570, 629, True))
            parser.AddParsedSubObject(BuildControlBtnRecibir())
            parser.AddParsedSubObject(New LiteralControl("<input style=""DISPLAY: none;"" type=""button"" id=""BtnEspere"" name=""BtnEspere"" value=""Espere Aplicando Cambios"" />&nbsp;" & vbCrLf & StrDup(6, vbTab)))
            parser.AddParsedSubObject(BuildControlBtnCancela())
            Return cell
        End Function

        Private Sub BuildCompletoCells(ByVal cells As HtmlTableCellCollection)
            cells.Add(BuildCompletoCell())
        End Sub

        Private Function BuildControlCompleto() As HtmlTableRow
            Dim row As New HtmlTableRow()
            Completo = row
            CType(row, IAttributeAccessor).SetAttribute("style", "DISPLAY: none")
            row.ID = "Completo"
            CType(row, IAttributeAccessor).SetAttribute("class", "Oculto")
            BuildCompletoCells(row.Cells)
            Return row
        End Function

        Private Function BuildControlLMensaje() As Label
            Dim ctrl As New Label()
            LMensaje = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LMensaje"
            ctrl.ForeColor = Color.Red
            ctrl.Font.Bold = True
            ctrl.Visible = False
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("ESTA INFORMACION AUN NO A SIDO GENERADA<br />SI CAPTURA INFORMACION EN ESTA SECCION LUEGO SERA SUSTITUIDA POR EL CALCULO AUTOMATICO DEL SISTEMA"))
            Return ctrl
        End Function

        Private Sub StyleProductos2Header(ByVal style As TableItemStyle)
            style.Font.Names = New String() {"Verdana"}
            style.Font.Bold = True
            style.Wrap = False
            style.HorizontalAlign = HorizontalAlign.Center
            style.ForeColor = Color.White
            style.BackColor = Color.FromArgb(0, 0, 153)
        End Sub

        Private Sub StyleProducto2Item(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildProducto2Column() As BoundColumn
            Dim column As New BoundColumn()
            column.Visible = False
            column.DataField = "Producto"
            StyleProducto2Item(column.ItemStyle)
            Return column
        End Function

        Private Function BuildCodigo2Column() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Codigo"
            column.HeaderText = "Codigo"
            Return column
        End Function

        Private Sub StyleDescripcion2Header(ByVal style As TableItemStyle)
            style.Width = New Unit(50, UnitType.Percentage)
        End Sub

        Private Sub StyleDescripcion2Item(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildDescripcion2Column() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Descripcion"
            StyleDescripcion2Header(column.HeaderStyle)
            StyleDescripcion2Item(column.ItemStyle)
            Return column
        End Function

        Private Function BuildCantidadProductos2TextBox() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCCantidadProductos2"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.Width = New Unit(40, UnitType.Pixel)
            AddHandler ctrl.DataBinding, AddressOf BindCantidadProductos2
            Return ctrl
        End Function

        Public Sub BindCantidadProductos2(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As TextBox = CType(sender, TextBox)
            Dim container As DataGridItem = CType(target.BindingContainer, DataGridItem)
            target.Text = Convert.ToString(DataBinder.Eval(container, "DataItem.Volumen"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        Private Sub BuildCantidad2Template(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(BuildCantidadProductos2TextBox())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(15, vbTab)))
        End Sub

        Private Sub StyleCantidad2Header(ByVal style As TableItemStyle)
            style.Font.Size = FontUnit.Smaller
        End Sub

        Private Function BuildCantidad2Column() As TemplateColumn
            Dim column As New TemplateColumn()
            column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildCantidad2Template))
            column.HeaderText = "Cantidad"
            StyleCantidad2Header(column.HeaderStyle)
            Return column
        End Function

        Private Function BuildPrecio2TextBox() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CPrecio2"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ReadOnly = True
            ctrl.Enabled = False
            ctrl.Width = New Unit(40, UnitType.Pixel)
            AddHandler ctrl.DataBinding, AddressOf BindPrecio2
            Return ctrl
        End Function

        Public Sub BindPrecio2(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As TextBox = CType(sender, TextBox)
            Dim container As DataGridItem = CType(target.BindingContainer, DataGridItem)
            target.Text = Convert.ToString(DataBinder.Eval(container, "DataItem.Precio"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        Private Sub BuildPrecio2Template(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(BuildPrecio2TextBox())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(15, vbTab)))
        End Sub

        Private Sub StylePrecio2Header(ByVal style As TableItemStyle)
            style.Font.Size = FontUnit.Smaller
        End Sub

        Private Function BuildPrecio2Column() As TemplateColumn
            Dim column As New TemplateColumn()
            column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildPrecio2Template))
            column.HeaderText = "Precio"
            StylePrecio2Header(column.HeaderStyle)
            Return column
        End Function

        Private Function BuildMonto2TextBox() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CMonto2"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ReadOnly = True
            ctrl.Enabled = False
            ctrl.Width = New Unit(40, UnitType.Pixel)
            AddHandler ctrl.DataBinding, AddressOf BindMonto2
            Return ctrl
        End Function

        Public Sub BindMonto2(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As TextBox = CType(sender, TextBox)
            Dim container As DataGridItem = CType(target.BindingContainer, DataGridItem)
            target.Text = Convert.ToString(DataBinder.Eval(container, "DataItem.Monto"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        Private Sub BuildMonto2Template(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(BuildMonto2TextBox())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(15, vbTab)))
        End Sub

        Private Sub StyleMonto2Header(ByVal style As TableItemStyle)
            style.Font.Size = FontUnit.Smaller
        End Sub

        Private Function BuildMonto2Column() As TemplateColumn
            Dim column As New TemplateColumn()
            column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildMonto2Template))
            column.HeaderText = "Monto"
            StyleMonto2Header(column.HeaderStyle)
            Return column
        End Function

        Private Sub BuildProductos2Columns(ByVal columns As DataGridColumnCollection)
            columns.Add(BuildProducto2Column())
            columns.Add(BuildCodigo2Column())
            columns.Add(BuildDescripcion2Column())
            columns.Add(BuildCantidad2Column())
            columns.Add(BuildPrecio2Column())
            columns.Add(BuildMonto2Column())
        End Sub

        Private Sub StyleProductos2Pager(ByVal style As DataGridPagerStyle)
            style.Mode = PagerMode.NumericPages
        End Sub

        Private Function BuildControlDatosDetallesProductos2() As DataGrid
            Dim ctrl As New DataGrid()
            DatosDetallesProductos2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosDetallesProductos2"
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.AutoGenerateColumns = False
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ctrl.ShowFooter = True
            StyleProductos2Header(ctrl.HeaderStyle)
            BuildProductos2Columns(ctrl.Columns)
            StyleProductos2Pager(ctrl.PagerStyle)
            Return ctrl
        End Function

        Private Sub StyleDinero2Header(ByVal style As TableItemStyle)
            style.Font.Names = New String() {"Verdana"}
            style.Font.Bold = True
            style.Wrap = False
            style.HorizontalAlign = HorizontalAlign.Center
            style.ForeColor = Color.White
            style.BackColor = Color.FromArgb(0, 0, 153)
        End Sub

        Private Sub StyleNumDetalle2Item(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildNumDetalle2Column() As BoundColumn
            Dim column As New BoundColumn()
            column.Visible = False
            column.DataField = "NumDetalleCorteTurno"
            column.HeaderText = "NumDetalleCorteTurno"
            StyleNumDetalle2Item(column.ItemStyle)
            Return column
        End Function

        Private Sub StyleDineroDescripcion2Header(ByVal style As TableItemStyle)
            style.Width = New Unit(50, UnitType.Percentage)
        End Sub

        Private Sub StyleDineroDescripcion2Item(ByVal style As TableItemStyle)
            style.HorizontalAlign = HorizontalAlign.Center
        End Sub

        Private Function BuildDineroDescripcion2Column() As BoundColumn
            Dim column As New BoundColumn()
            column.DataField = "Descripcion"
            column.HeaderText = "Descripcion"
            StyleDineroDescripcion2Header(column.HeaderStyle)
            StyleDineroDescripcion2Item(column.ItemStyle)
            Return column
        End Function

        Private Function BuildCantidadDinero2TextBox() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CCCantidadDinero2"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            AddHandler ctrl.DataBinding, AddressOf BindCantidadDinero2
            Return ctrl
        End Function

        Public Sub BindCantidadDinero2(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As TextBox = CType(sender, TextBox)
            Dim container As DataGridItem = CType(target.BindingContainer, DataGridItem)
            target.Text = Convert.ToString(DataBinder.Eval(container, "DataItem.Monto"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        Private Sub BuildCantidadDinero2Template(ByVal container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(16, vbTab)))
            parser.AddParsedSubObject(BuildCantidadDinero2TextBox())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(15, vbTab)))
        End Sub

        Private Function BuildCantidadDinero2Column() As TemplateColumn
            Dim column As New TemplateColumn()
            column.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildCantidadDinero2Template))
            column.HeaderText = "Monto"
            Return column
        End Function

        Private Sub BuildDinero2Columns(ByVal columns As DataGridColumnCollection)
            columns.Add(BuildNumDetalle2Column())
            columns.Add(BuildDineroDescripcion2Column())
            columns.Add(BuildCantidadDinero2Column())
        End Sub

        Private Sub StyleDinero2Pager(ByVal style As DataGridPagerStyle)
            style.Mode = PagerMode.NumericPages
        End Sub

        Private Function BuildControlDatosDetallesDinero2() As DataGrid
            Dim ctrl As New DataGrid()
            DatosDetallesDinero2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DatosDetallesDinero2"
            ctrl.Font.Names = New String() {"Verdana"}
            ctrl.Font.Size = FontUnit.XSmall
            ctrl.AutoGenerateColumns = False
            ctrl.HorizontalAlign = HorizontalAlign.Center
            ctrl.ShowFooter = True
            ctrl.Width = New Unit(50, UnitType.Percentage)
            StyleDinero2Header(ctrl.HeaderStyle)
            BuildDinero2Columns(ctrl.Columns)
            StyleDinero2Pager(ctrl.PagerStyle)
            Return ctrl
        End Function

        Private Function BuildControlCEfectivo2() As TextBox
            Dim ctrl As New TextBox()
            CEfectivo2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CEfectivo2"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0; TEXT-ALIGN: right")
            ctrl.ReadOnly = True
            ctrl.Columns = 10
            Return ctrl
        End Function

        Private Function BuildControlCCantidad2() As TextBox
            Dim ctrl As New TextBox()
            CCantidad2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CCantidad2"
            ctrl.ReadOnly = True
            ctrl.Columns = 10
            ctrl.Enabled = False
            ctrl.Font.Bold = True
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControlCDiferencia2() As TextBox
            Dim ctrl As New TextBox()
            CDiferencia2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.Visible = False
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            ctrl.ID = "CDiferencia2"
            ctrl.ReadOnly = True
            ctrl.Columns = 10
            ctrl.Enabled = False
            ctrl.Font.Bold = True
            ctrl.Text = "0"
            Return ctrl
        End Function

        Private Function BuildControlComparevalidator2() As CompareValidator
            Dim ctrl As New CompareValidator()
            Comparevalidator2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Comparevalidator2"
            ctrl.ControlToCompare = "CCantidad2"
            ctrl.Type = ValidationDataType.Double
            ctrl.ControlToValidate = "CCantidadAlmacenes2"
            ctrl.ErrorMessage = "No se hizo una Distribucion correcta de la Venta de Contado"
            ctrl.Visible = False
            Return ctrl
        End Function

        Private Function BuildControlBtnRecibir2() As Button
            Dim ctrl As New Button()
            BtnRecibir2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnRecibir2"
            ctrl.Width = New Unit(150, UnitType.Pixel)
            ctrl.Text = "Aplicar Cambios"
            Return ctrl
        End Function

        Private Function BuildControlBtnEspere2() As Button
            Dim ctrl As New Button()
            BtnEspere2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.Enabled = False
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "DISPLAY: none")
            ctrl.ID = "BtnEspere2"
            ctrl.Text = "Espere Aplicando Cambios"
            Return ctrl
        End Function

        Private Function BuildControlBtnCancela2() As Button
            Dim ctrl As New Button()
            BtnCancela2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnCancela2"
            ctrl.Width = New Unit(150, UnitType.Pixel)
            ctrl.Text = "Cancelar"
            ctrl.CausesValidation = False
            Return ctrl
        End Function

        Private Function BuildSimplificadosCell() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            cell.Align = "middle"
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1199, 275, True))
            parser.AddParsedSubObject(BuildControlLMensaje())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1474, 391, True))
            parser.AddParsedSubObject(BuildControlDatosDetallesProductos2())
            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & StrDup(12, vbTab) & "<br />" & vbCrLf & StrDup(11, vbTab) & "</td>" & vbCrLf & StrDup(11, vbTab) & "<td vAlign=""top"" width=""35%"" align=""middle"">"))
            parser.AddParsedSubObject(BuildControlDatosDetallesDinero2())
            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & StrDup(12, vbTab) & "<table class=""TablaAngosta"">" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td>Efectivo</td>" & vbCrLf & StrDup(14, vbTab) & "<td>" & vbCrLf & StrDup(15, vbTab)))
            parser.AddParsedSubObject(BuildControlCEfectivo2())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td>TOTAL&nbsp;<font size=""1"">(GASOLINAS Y ACEITES)</font></td>" & vbCrLf & StrDup(14, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlCCantidad2())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(13, vbTab) & "<tr>" & vbCrLf & StrDup(14, vbTab) & "<td></td>" & vbCrLf & StrDup(14, vbTab) & "<td>"))
            parser.AddParsedSubObject(BuildControlCDiferencia2())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(13, vbTab) & "</tr>" & vbCrLf & StrDup(12, vbTab) & "</table>" & vbCrLf & StrDup(12, vbTab) & "<br />" & vbCrLf & StrDup(12, vbTab)))
            parser.AddParsedSubObject(BuildControlComparevalidator2())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(6, vbTab)))
            parser.AddParsedSubObject(BuildControlBtnRecibir2())
            parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            parser.AddParsedSubObject(BuildControlBtnEspere2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
            parser.AddParsedSubObject(BuildControlBtnCancela2())
            Return cell
        End Function

        Private Sub BuildSimplificadosCells(ByVal cells As HtmlTableCellCollection)
            cells.Add(BuildSimplificadosCell())
        End Sub

        Private Function BuildControlSimplificados() As HtmlTableRow
            Dim row As New HtmlTableRow()
            Simplificados = row
            CType(row, IAttributeAccessor).SetAttribute("style", "DISPLAY: none")
            row.ID = "Simplificados"
            CType(row, IAttributeAccessor).SetAttribute("class", "Oculto")
            BuildSimplificadosCells(row.Cells)
            Return row
        End Function

        Private Function BuildBlankCell() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            cell.Align = "middle"
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(5, vbTab)))
            Return cell
        End Function

        Private Sub BuildBlankCells(ByVal cells As HtmlTableCellCollection)
            cells.Add(BuildBlankCell())
        End Sub

        Private Function BuildBlankRow() As HtmlTableRow
            Dim row As New HtmlTableRow()
            BuildBlankCells(row.Cells)
            Return row
        End Function

        Private Function BuildSpaceCell() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            Return cell
        End Function

        Private Sub BuildSpaceCells(ByVal cells As HtmlTableCellCollection)
            cells.Add(BuildSpaceCell())
        End Sub

        Private Function BuildSpaceRow() As HtmlTableRow
            Dim row As New HtmlTableRow()
            BuildSpaceCells(row.Cells)
            Return row
        End Function

        Private Sub BuildT1Rows(ByVal rows As HtmlTableRowCollection)
            rows.Add(BuildTitleRow())
            rows.Add(BuildHiddenTotalsRow())
            rows.Add(BuildHiddenFieldsRow())
            rows.Add(BuildHeaderRow())
            rows.Add(BuildSeparatorRow())
            rows.Add(BuildControlCompleto())
            rows.Add(BuildControlSimplificados())
            rows.Add(BuildBlankRow())
            rows.Add(BuildSpaceRow())
        End Sub

        Private Function BuildControlT1() As HtmlTable
            Dim ctrl As New HtmlTable()
            T1 = ctrl
            ctrl.ID = "T1"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "TablaPrincipal")
            ctrl.Align = "center"
            BuildT1Rows(ctrl.Rows)
            Return ctrl
        End Function

        Private Function BuildControlforma() As HtmlForm
            Dim ctrl As New HtmlForm()
            forma = ctrl
            ctrl.ID = "forma"
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            ctrl.Method = "post"
            ctrl.Name = "forma"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "&nbsp; " & vbCrLf & StrDup(3, vbTab)))
            parser.AddParsedSubObject(BuildControlidenvalidar())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(BuildControlidenvalidar2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(BuildControladaptador())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(BuildControlopcion())
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1865, 1003, True))
            parser.AddParsedSubObject(New LiteralControl("<br />" & vbCrLf & StrDup(3, vbTab)))
            parser.AddParsedSubObject(BuildControlT1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<script>" & vbCrLf & StrDup(3, vbTab) & "ver('T1', 5);" & vbCrLf & StrDup(3, vbTab) & "</script>" & vbCrLf & StrDup(2, vbTab)))
            Return ctrl
        End Function

        Private Sub BuildControlTree(ByVal page As gasolinera_administracion_corteturno_capturar_aceites_despachador_aspx)
            Me.InitializeCulture()
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(BuildControlMensaje())
            parser.AddParsedSubObject(BuildControlforma())
            page.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderPage))
        End Sub

        Private Sub RenderPage(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(writer, 2868, 431, True)

            Dim identificador As String = CStr(Session("idenvalidar"))
            Dim cn As SqlConnection = Nothing
            Dim cm As New SqlCommand
            Dim rd As SqlDataReader = Nothing
            Dim cnNet As String = CStr(Application("Conexion"))
            Dim sQuery As String = ""
            Dim cortesPC As String = ""
            Dim centrosLista As String

            Dim Op11, Op12, Op13, Op14, Op15, Op31, Op32, Op93, Op33, Op34, Op21, Op22, Op23, Op24, Op25 As Boolean
            Dim Op41, Op42, Op43, Op44, Op95, Op53, ModoDespacho, permitido, Op111, Op112, Op113, Op114, Op91, Op101 As Boolean
            Dim Op139, Op65, Op67, Op107, Op57, Op59, Op61, Op63, Op73, Op75, Op77, Op79, Op99, Op133 As Boolean
            Dim Op81, Op83, Op85, Op87, Op89, Op130, Op131, Op135, Op137, Op69, HayCentros, Op127, Op129, Op150 As Boolean

            Op11 = False
            Op12 = False
            Op13 = False
            Op14 = False
            Op15 = False
            Op31 = False
            Op32 = False
            Op93 = False
            Op33 = False
            Op34 = False
            Op21 = False
            Op22 = False
            Op23 = False
            Op24 = False
            Op25 = False
            Op41 = False
            Op42 = False
            Op43 = False
            Op44 = False
            Op95 = False
            Op53 = False
            ModoDespacho = False
            permitido = False
            Op111 = False
            Op112 = False
            Op113 = False
            Op114 = False
            Op91 = False
            Op101 = False
            Op139 = False
            Op65 = False
            Op67 = False
            Op107 = False
            Op57 = False
            Op59 = False
            Op61 = False
            Op63 = False
            Op73 = False
            Op75 = False
            Op77 = False
            Op79 = False
            Op99 = False
            Op133 = False
            Op81 = False
            Op83 = False
            Op85 = False
            Op87 = False
            Op89 = False
            Op130 = False
            Op131 = False
            Op135 = False
            Op137 = False
            Op69 = False
            HayCentros = False
            Op127 = False
            Op129 = False
            Op150 = False

            Try
            cn = New SqlConnection(cnNet)
            cn.Open()
            cm.Connection = cn

            'OBTENEMOS LAS OPCIONES DEL USUARIO ACTUAL
            sQuery = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            cm.CommandText = sQuery
            cm.Parameters.AddWithValue("@identificador", If(identificador, ""))
            rd = cm.ExecuteReader()

            Dim opc As Object
            While rd.Read()
                opc = If(IsDBNull(rd("opcion")), "", rd("opcion"))
                If opc = "11" Then
                    Op11 = True
                ElseIf opc = "12" Then
                    Op12 = True
                ElseIf opc = "13" Then
                    Op13 = True
                ElseIf opc = "14" Then
                    Op14 = True
                ElseIf opc = "15" Then
                    Op15 = True
                ElseIf opc = "31" Then
                    Op31 = True
                ElseIf opc = "32" Then
                    Op32 = True
                ElseIf opc = "93" Then
                    Op93 = True
                ElseIf opc = "33" Then
                    Op33 = True
                ElseIf opc = "34" Then
                    Op34 = True
                ElseIf opc = "21" Then
                    Op21 = True
                ElseIf opc = "22" Then
                    Op22 = True
                ElseIf opc = "23" Then
                    Op23 = True
                ElseIf opc = "24" Then
                    Op24 = True
                ElseIf opc = "25" Then
                    Op25 = True
                ElseIf opc = "41" Then
                    Op41 = True
                ElseIf opc = "42" Then
                    Op42 = True
                ElseIf opc = "43" Then
                    Op43 = True
                ElseIf opc = "44" Then
                    Op44 = True
                ElseIf opc = "69" Then
                    Op69 = True
                ElseIf opc = "95" Then
                    Op95 = True
                ElseIf opc = "53" Then
                    Op53 = True
                ElseIf opc = "91" Then
                    Op91 = True
                ElseIf opc = "101" Then
                    Op101 = True
                ElseIf opc = "139" Then
                    Op139 = True
                ElseIf opc = "65" Then
                    Op65 = True
                ElseIf opc = "67" Then
                    Op67 = True
                ElseIf opc = "111" Then
                    Op111 = True
                ElseIf opc = "112" Then
                    Op112 = True
                ElseIf opc = "113" Then
                    Op113 = True
                ElseIf opc = "114" Then
                    Op114 = True
                ElseIf opc = "57" Then
                    Op57 = True
                ElseIf opc = "59" Then
                    Op59 = True
                ElseIf opc = "61" Then
                    Op61 = True
                ElseIf opc = "63" Then
                    Op63 = True
                ElseIf opc = "73" Then
                    Op73 = True
                ElseIf opc = "75" Then
                    Op75 = True
                ElseIf opc = "77" Then
                    Op77 = True
                ElseIf opc = "79" Then
                    Op79 = True
                ElseIf opc = "133" Then
                    Op133 = True
                ElseIf opc = "131" Then
                    Op131 = True
                ElseIf opc = "135" Then
                    Op135 = True
                ElseIf opc = "137" Then
                    Op137 = True
                ElseIf opc = "99" Then
                    Op99 = True
                ElseIf opc = "81" Then
                    Op81 = True
                ElseIf opc = "83" Then
                    Op83 = True
                ElseIf opc = "85" Then
                    Op85 = True
                ElseIf opc = "87" Then
                    Op87 = True
                ElseIf opc = "89" Then
                    Op89 = True
                ElseIf opc = "130" Then
                    Op130 = True
                ElseIf opc = "127" Then
                    Op127 = True
                ElseIf opc = "129" Then
                    Op129 = True
                ElseIf opc = "150" Then
                    Op150 = True
                ElseIf opc = "107" Then
                    Op107 = True
                End If
            End While
            rd.Close()
            cm.Parameters.Clear()

            sQuery = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
            cm.CommandText = sQuery
            rd = cm.ExecuteReader()
            While rd.Read()
                If rd("Opcion") = "1" Then
                    cortesPC = "1"
                    Session("cortesPC") = "1"
                Else
                    cortesPC = "0"
                    Session("cortesPC") = "0"
                End If
            End While
            rd.Close()

            'PARA VER SI ESTA INTEGRADO CON FACTURACION ELECTRONICA
            sQuery = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
            Session("FacturacionElectronica") = "0"
            cm.CommandText = sQuery
            rd = cm.ExecuteReader()
            While rd.Read()
                If rd("FE") = "1" Or rd("FE") = "2" Then
                    Session("FacturacionElectronica") = "1"
                    If rd("FE") = "1" Then
                        Session("MetodoFacturacionE") = "BUZONFISCAL"
                    Else
                        Session("MetodoFacturacionE") = ""
                    End If
                Else
                    Session("FacturacionElectronica") = "0"
                    Session("MetodoFacturacionE") = ""
                End If
            End While
            rd.Close()

            sQuery = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
            cm.CommandText = sQuery
            rd = cm.ExecuteReader()
            While rd.Read()
                If rd("ModoDeDespacho") = "0" Then
                    ModoDespacho = False
                Else
                    ModoDespacho = True
                End If
            End While
            rd.Close()

            centrosLista = ""
            sQuery = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            cm.CommandText = sQuery
            rd = cm.ExecuteReader()
            While rd.Read()
                centrosLista = centrosLista & "aI(""text=" & HttpUtility.JavaScriptStringEncode(Trim(CStr(rd("Descripcion")))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(CStr(rd("NumCentro"))) & ";"");"
                HayCentros = True
            End While

            permitido = True
            If Not Op69 And Not Op95 And Op12 And Not Op53 And Op114 Then
                permitido = False
            End If

            rd.Close()
            cn.Close()
            Finally
                If rd IsNot Nothing Then rd.Close()
                If cn IsNot Nothing Then cn.Close()
            End Try

            Me.WriteUTF8ResourceString(writer, 3299, 2127, False)
            writer.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
            If Op129 Then
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            If Op150 Or Op73 Or Op79 Or Op99 Or Op133 Or Op81 Or Op83 Or Op85 Or Op87 Or Op89 Then
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
            End If
            If Op73 Or Op75 Or Op77 Or Op79 Or Op81 Or Op83 Or Op85 Or Op87 Or Op89 Then
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If Op13 Then
                writer.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;"");" & vbCrLf)
                If HayCentros Then
                    writer.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;"");" & vbCrLf)
                End If
                writer.Write(vbCrLf & "aI(""text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;"");" & vbCrLf)
                If HayCentros Then
                    writer.Write(vbCrLf & "aI(""text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;"");" & vbCrLf)
                End If
                writer.Write(vbCrLf & "aI(""text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;"");" & vbCrLf)
            End If
            If Op87 Then
                writer.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;"");" & vbCrLf)
            End If
            If Op85 Then
                writer.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;"");" & vbCrLf)
            End If
            If Op107 Then
                Me.WriteUTF8ResourceString(writer, 5426, 384, True)
            End If
            If Op23 Then
                Me.WriteUTF8ResourceString(writer, 5810, 350, True)
            End If
            If Op53 And cortesPC = "0" Then
                Me.WriteUTF8ResourceString(writer, 6160, 340, True)
            End If
            If Op53 And cortesPC = "1" Then
                Me.WriteUTF8ResourceString(writer, 6500, 680, True)
            End If
            If Op101 Then
                writer.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
            End If
            If Op139 Then
                writer.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
            End If
            If Op127 Then
                Me.WriteUTF8ResourceString(writer, 7180, 333, True)
            End If
            If Op65 Then
                writer.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
            End If
            If Op53 And ModoDespacho Then
                writer.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(writer, 7513, 1038, True)
            If Op57 Then
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
            End If
            If Op59 Then
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
                writer.Write(centrosLista)
                writer.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
            End If
            If Op61 Then
                writer.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
            End If
            If Op137 Then
                writer.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
            End If
            If Op89 Then
                writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If Op79 Then
                writer.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
            End If
            If Op99 Then
                writer.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
            End If
            If Op150 Then
                writer.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
            End If
            If Op59 Then
                writer.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
            End If
            If Op83 Then
                writer.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
            End If
            If Op87 Then
                writer.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
            End If
            If Op73 Or Op75 Or Op77 Or Op79 Or Op99 Or Op81 Or Op83 Or Op85 Or Op87 Or Op89 Then
                Me.WriteUTF8ResourceString(writer, 8551, 456, True)
            End If
            If Op81 Then
                writer.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If Op77 Then
                Me.WriteUTF8ResourceString(writer, 9007, 289, True)
            End If
            If Op75 Then
                writer.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
            End If
            If Op73 Then
                writer.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
            End If
            If Op73 Or Op77 Then
                writer.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If Op131 Or Op133 Or Op135 Or Op137 Then
                writer.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
            End If
            If Op131 Then
                writer.Write(vbCrLf & "aI(""text=Crear Vales;url=/privivan/vales/crear_vales.aspx;"");" & vbCrLf)
            End If
            If Op131 Then
                writer.Write(vbCrLf & "aI(""text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;"");" & vbCrLf)
            End If
            If Op133 Then
                writer.Write(vbCrLf & "aI(""text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;"");" & vbCrLf)
            End If
            If Op135 Then
                writer.Write(vbCrLf & "aI(""text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;"");" & vbCrLf)
            End If
            If Op137 Then
                writer.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
            End If
            If Op137 Then
                writer.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
            End If
            writer.Write(vbCrLf & "}</script>")
            Me.WriteUTF8ResourceString(writer, 9296, 1305, False)
            Me.WriteUTF8ResourceString(writer, 10601, 5350, True)
            writer.Write(vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(2, vbTab) & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "function ver(tabla, renglon)" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & "document.getElementById(tabla).rows[renglon].style.display = """";" & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "function cambiarRAS(boton)" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & "var c = boton.value == ""Ver Simplificado"";" & vbCrLf & StrDup(3, vbTab) & "document.getElementById(""T1"").rows[5].style.display = c ? ""none"" : """";" & vbCrLf & StrDup(3, vbTab) & "document.getElementById(""T1"").rows[6].style.display = c ? """" : ""none"";" & vbCrLf & StrDup(3, vbTab) & "boton.value = c ? ""Ver Completo"" : ""Ver Simplificado"";" & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "function Sumar(tabla, campo)" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & "var s = 0, l = document.getElementById(tabla).getElementsByTagName(""input"");" & vbCrLf & StrDup(3, vbTab) & "for (var i = 0; i < l.length; i++)" & vbCrLf & StrDup(4, vbTab) & "if (l[i].name.substr(l[i].name.length - campo.length - 1) == ""$"" + campo) s += Number(l[i].value);" & vbCrLf & StrDup(3, vbTab) & "return s;" & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "function ActualizarMonto(campo, n)" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & "n = n || """";" & vbCrLf & StrDup(3, vbTab) & "var precio = document.getElementById(campo.id.replace(""CCCantidadProductos"" + n, ""CPrecio"" + n));" & vbCrLf & StrDup(3, vbTab) & "document.getElementById(campo.id.replace(""CCCantidadProductos"" + n, ""CMonto"" + n)).value = (Number(campo.value) * Number(precio.value)).toFixed(2);" & vbCrLf & StrDup(3, vbTab) & "document.getElementById(""CCantidad"" + n).value = (Number(document.getElementById(""CCantidadOriginal"" + n).value) - Number(document.getElementById(""CMontoInicial"" + n).value) + Sumar(""DatosDetallesProductos"" + n, ""CMonto"" + n)).toFixed(2);" & vbCrLf & StrDup(3, vbTab) & "SumaCantidades(n);" & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "function SumaCantidades(n)" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & "n = n || """";" & vbCrLf & StrDup(3, vbTab) & "document.getElementById(""CEfectivo"" + n).value = (Number(document.getElementById(""CCantidad"" + n).value) - Sumar(""DatosDetallesDinero"" + n, ""CCCantidadDinero"" + n)).toFixed(2);" & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "function ActualizarMonto2(campo)" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & "ActualizarMonto(campo, ""2"");" & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "function SumaCantidades2()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & "SumaCantidades(""2"");" & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf)
            writer.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            If UCase(Application("BD")) <> "SELVOTO" Then
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            writer.Write("</font>" & vbCrLf)
            parameterContainer.Controls(0).RenderControl(writer)
            writer.Write("<br />" & vbCrLf & vbTab & vbTab)
            parameterContainer.Controls(1).RenderControl(writer)
            writer.Write(vbCrLf & vbTab & "</BODY>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(pageStringResource, 0)
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(pageFileDependencies)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 1513944817
        End Function

        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
