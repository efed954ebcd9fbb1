Imports privivan
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
    Public Class gasolinera_operacion_ventascombustibles_reporte_capturado_tickets_aspx
        Inherits Global.privivan.gasolinera_operacion_ventascombustibles_reporte_capturado_tickets

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/gasolinera/operacion/ventascombustibles/reporte_capturado_tickets.aspx"
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function BuildHeadLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & "<html>" & vbCrLf & _
                vbTab & "<head>" & vbCrLf & _
                StrDup(2, vbTab) & "<title>Sistema SELVOTO</title>" & vbCrLf & _
                StrDup(2, vbTab) & "<LINK href=""/privivan/css/Estilo3.css"" rel=""stylesheet""></LINK>" & vbCrLf & _
                vbTab & "</head>" & vbCrLf & _
                vbTab & "<body>" & vbCrLf & _
                StrDup(2, vbTab))
        End Function

        Private Function BuildTableStartLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & _
                StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & _
                StrDup(4, vbTab) & "<tr>" & vbCrLf & _
                StrDup(5, vbTab) & "<td align=""middle"">")
        End Function

        Private Function BuildTituloTextLiteral() As LiteralControl
            Return New LiteralControl("Reporte de Ventas Basadas en Ticket")
        End Function

        Private Function BuildControlTitulo() As Label
            Dim lbl As New Label()
            Titulo = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "Titulo"
            Dim parser As IParserAccessor = lbl
            parser.AddParsedSubObject(BuildTituloTextLiteral())
            Return lbl
        End Function

        Private Function BuildPeriodoLiteral() As LiteralControl
            Return New LiteralControl("</td>" & vbCrLf & _
                StrDup(4, vbTab) & "</tr>" & vbCrLf & _
                StrDup(4, vbTab) & "<tr>" & vbCrLf & _
                StrDup(5, vbTab) & "<td><hr>" & vbCrLf & _
                StrDup(5, vbTab) & "</td>" & vbCrLf & _
                StrDup(4, vbTab) & "</tr>" & vbCrLf & _
                StrDup(4, vbTab) & "<tr>" & vbCrLf & _
                StrDup(5, vbTab) & "<td>" & vbCrLf & _
                StrDup(6, vbTab) & "<table class=""TablaSecAzul"" align=""center"">" & vbCrLf & _
                StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & _
                StrDup(8, vbTab) & "<td>Movimientos Generales</td>" & vbCrLf & _
                StrDup(7, vbTab) & "</tr>" & vbCrLf & _
                StrDup(7, vbTab) & "<tr>" & vbCrLf & _
                StrDup(8, vbTab) & "<td><table class=""TablaAncha"">" & vbCrLf & _
                StrDup(10, vbTab) & "<tr>" & vbCrLf & _
                StrDup(11, vbTab) & "<td align=""right"">Periodo</td>" & vbCrLf & _
                StrDup(11, vbTab) & "<td>" & vbCrLf & _
                StrDup(12, vbTab))
        End Function

        Private Function BuildControlLPeriodo() As Label
            Dim lbl As New Label()
            LPeriodo = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "LPeriodo"
            lbl.Font.Bold = True
            Return lbl
        End Function

        Private Function BuildUsuarioLiteral() As LiteralControl
            Return New LiteralControl("</td>" & vbCrLf & _
                StrDup(12, vbTab) & "<td align=""right"">Usuario</td>" & vbCrLf & _
                StrDup(11, vbTab) & "<td>" & vbCrLf & _
                StrDup(12, vbTab))
        End Function

        Private Function BuildControlLUsuario() As Label
            Dim lbl As New Label()
            LUsuario = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "LUsuario"
            lbl.Font.Bold = True
            Return lbl
        End Function

        Private Function BuildFechaEmisionLiteral() As LiteralControl
            Return New LiteralControl("</td>" & vbCrLf & _
                StrDup(11, vbTab) & "<td align=""right"">Fecha Emision</td>" & vbCrLf & _
                StrDup(11, vbTab) & "<td>" & vbCrLf & _
                StrDup(12, vbTab))
        End Function

        Private Function BuildControlLFechaEmision() As Label
            Dim lbl As New Label()
            LFechaEmision = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "LFechaEmision"
            lbl.Font.Bold = True
            Return lbl
        End Function

        Private Function BuildGridStartLiteral() As LiteralControl
            Return New LiteralControl("</td>" & vbCrLf & _
                StrDup(10, vbTab) & "</tr>" & vbCrLf & _
                StrDup(9, vbTab) & "</table>" & vbCrLf & _
                StrDup(8, vbTab) & "</td>" & vbCrLf & _
                StrDup(7, vbTab) & "</tr>" & vbCrLf & _
                StrDup(6, vbTab) & "</table>" & vbCrLf & _
                StrDup(5, vbTab) & "</td>" & vbCrLf & _
                StrDup(4, vbTab) & "</tr>" & vbCrLf & _
                StrDup(4, vbTab) & "<tr>" & vbCrLf & _
                StrDup(5, vbTab) & "<td><hr>" & vbCrLf & _
                StrDup(5, vbTab) & "</td>" & vbCrLf & _
                StrDup(4, vbTab) & "</tr>" & vbCrLf & _
                StrDup(4, vbTab) & "<tr>" & vbCrLf & _
                StrDup(5, vbTab) & "<td>" & vbCrLf & _
                StrDup(6, vbTab))
        End Function

        Private Sub ApplyItemStyle(ByVal style As TableItemStyle)
            style.Wrap = False
        End Sub

        Private Sub ApplyHeaderStyle(ByVal style As TableItemStyle)
            style.Font.Names = New String() {"Verdana"}
            style.Font.Bold = True
            style.Wrap = False
            style.HorizontalAlign = HorizontalAlign.Center
            style.ForeColor = System.Drawing.Color.White
            style.BackColor = System.Drawing.Color.FromArgb(0, 0, 153)
        End Sub

        Private Function BuildColumnFolioContado() As BoundColumn
            Dim col As New BoundColumn()
            col.DataField = "NumMovFact"
            col.HeaderText = "Folio Contado"
            col.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Return col
        End Function

        Private Function BuildColumnFolioCredito() As BoundColumn
            Dim col As New BoundColumn()
            col.DataField = "NumMov"
            col.HeaderText = "Folio Credito"
            col.ItemStyle.Font.Bold = False
            col.ItemStyle.Font.Italic = False
            col.ItemStyle.Font.Overline = False
            col.ItemStyle.Font.Strikeout = False
            col.ItemStyle.Font.Underline = False
            col.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Return col
        End Function

        Private Function BuildColumnFechaFact() As BoundColumn
            Dim col As New BoundColumn()
            col.DataField = "FechaFact"
            col.HeaderText = "Fecha Fact"
            col.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Return col
        End Function

        Private Function BuildColumnEmpresa() As BoundColumn
            Dim col As New BoundColumn()
            col.DataField = "Empresa"
            col.HeaderText = "Empresa"
            col.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Return col
        End Function

        Private Function BuildColumnConductor() As BoundColumn
            Dim col As New BoundColumn()
            col.DataField = "Conductor"
            col.HeaderText = "Conductor"
            col.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Return col
        End Function

        Private Function BuildColumnVehiculo() As BoundColumn
            Dim col As New BoundColumn()
            col.DataField = "Vehiculo"
            col.HeaderText = "Vehiculo"
            col.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Return col
        End Function

        Private Function BuildColumnDescripcion() As BoundColumn
            Dim col As New BoundColumn()
            col.DataField = "Descripcion"
            col.HeaderText = "Descripcion"
            col.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Return col
        End Function

        Private Function BuildColumnProducto() As BoundColumn
            Dim col As New BoundColumn()
            col.DataField = "Producto"
            col.HeaderText = "Prod"
            col.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Return col
        End Function

        Private Function BuildColumnVolumen() As BoundColumn
            Dim col As New BoundColumn()
            col.DataField = "Volumen"
            col.HeaderText = "Volumen"
            col.DataFormatString = "{0:n}"
            col.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            Return col
        End Function

        Private Function BuildColumnMonto() As BoundColumn
            Dim col As New BoundColumn()
            col.DataField = "Monto"
            col.HeaderText = "Monto"
            col.DataFormatString = "{0:c}"
            col.ItemStyle.HorizontalAlign = HorizontalAlign.Right
            Return col
        End Function

        Private Sub BuildColumns(ByVal columns As DataGridColumnCollection)
            columns.Add(BuildColumnFolioContado())
            columns.Add(BuildColumnFolioCredito())
            columns.Add(BuildColumnFechaFact())
            columns.Add(BuildColumnEmpresa())
            columns.Add(BuildColumnConductor())
            columns.Add(BuildColumnVehiculo())
            columns.Add(BuildColumnDescripcion())
            columns.Add(BuildColumnProducto())
            columns.Add(BuildColumnVolumen())
            columns.Add(BuildColumnMonto())
        End Sub

        Private Function BuildControlDatosFactura() As DataGrid
            Dim grid As New DataGrid()
            DatosFactura = grid
            grid.ApplyStyleSheetSkin(Me)
            grid.ID = "DatosFactura"
            grid.BackColor = System.Drawing.Color.White
            grid.HorizontalAlign = HorizontalAlign.Center
            grid.Font.Names = New String() {"Verdana"}
            grid.Font.Size = FontUnit.XSmall
            grid.AutoGenerateColumns = False
            grid.ShowFooter = True
            grid.Width = New Unit(100.0, UnitType.Percentage)
            ApplyItemStyle(grid.ItemStyle)
            ApplyHeaderStyle(grid.HeaderStyle)
            BuildColumns(grid.Columns)
            Return grid
        End Function

        Private Function BuildTotalesLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & _
                StrDup(5, vbTab) & "</td>" & vbCrLf & _
                StrDup(4, vbTab) & "</tr>" & vbCrLf & _
                StrDup(4, vbTab) & "<tr>" & vbCrLf & _
                StrDup(5, vbTab) & "<td><hr>" & vbCrLf & _
                StrDup(5, vbTab) & "</td>" & vbCrLf & _
                StrDup(4, vbTab) & "</tr>" & vbCrLf & _
                StrDup(4, vbTab) & "<tr>" & vbCrLf & _
                StrDup(5, vbTab) & "<td><table align=""center"" class=""TablaAngosta"" width=""30%"" border=""1"">" & vbCrLf & _
                StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & _
                StrDup(8, vbTab) & "<td><font color=""#ffffff"" size=""2""><strong>Totales</strong></font></td>" & vbCrLf & _
                StrDup(7, vbTab) & "</tr>" & vbCrLf & _
                StrDup(7, vbTab) & "<tr>" & vbCrLf & _
                StrDup(8, vbTab) & "<td>" & vbCrLf & _
                StrDup(9, vbTab) & "<table class=""TablaAncha"">" & vbCrLf & _
                StrDup(10, vbTab) & "<tr>" & vbCrLf & _
                StrDup(11, vbTab) & "<td>Total</td>" & vbCrLf & _
                StrDup(11, vbTab) & "<td align=""right"">" & vbCrLf & _
                StrDup(12, vbTab))
        End Function

        Private Function BuildControlLTotal() As Label
            Dim lbl As New Label()
            LTotal = lbl
            lbl.ApplyStyleSheetSkin(Me)
            lbl.ID = "LTotal"
            lbl.Font.Bold = True
            Return lbl
        End Function

        Private Function BuildTableEndLiteral() As LiteralControl
            Return New LiteralControl("</td>" & vbCrLf & _
                StrDup(10, vbTab) & "</tr>" & vbCrLf & _
                StrDup(9, vbTab) & "</table>" & vbCrLf & _
                StrDup(8, vbTab) & "</td>" & vbCrLf & _
                StrDup(7, vbTab) & "</tr>" & vbCrLf & _
                StrDup(6, vbTab) & "</table>" & vbCrLf & _
                StrDup(5, vbTab) & "</td>" & vbCrLf & _
                StrDup(4, vbTab) & "</tr>" & vbCrLf & _
                StrDup(3, vbTab) & "</table>" & vbCrLf & _
                StrDup(2, vbTab))
        End Function

        Private Function BuildControlForm1() As HtmlForm
            Dim form As New HtmlForm()
            Form1 = form
            form.ID = "Form1"
            form.Method = "post"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(BuildTableStartLiteral())
            parser.AddParsedSubObject(BuildControlTitulo())
            parser.AddParsedSubObject(BuildPeriodoLiteral())
            parser.AddParsedSubObject(BuildControlLPeriodo())
            parser.AddParsedSubObject(BuildUsuarioLiteral())
            parser.AddParsedSubObject(BuildControlLUsuario())
            parser.AddParsedSubObject(BuildFechaEmisionLiteral())
            parser.AddParsedSubObject(BuildControlLFechaEmision())
            parser.AddParsedSubObject(BuildGridStartLiteral())
            parser.AddParsedSubObject(BuildControlDatosFactura())
            parser.AddParsedSubObject(BuildTotalesLiteral())
            parser.AddParsedSubObject(BuildControlLTotal())
            parser.AddParsedSubObject(BuildTableEndLiteral())
            Return form
        End Function

        Private Function BuildBodyEndLiteral() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>")
        End Function

        Private Sub BuildControlTree(ByVal page As gasolinera_operacion_ventascombustibles_reporte_capturado_tickets_aspx)
            InitializeCulture()
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(BuildHeadLiteral())
            parser.AddParsedSubObject(BuildControlForm1())
            parser.AddParsedSubObject(BuildBodyEndLiteral())
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return 1991854240
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
