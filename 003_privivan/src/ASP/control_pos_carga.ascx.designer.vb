Option Strict On
Option Explicit On

Imports privivan
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports AjaxControlToolkit

Namespace Global.ASP
Public Class controles_control_pos_carga_ascx
    Inherits Global.privivan.controles_control_pos_carga

    Private Const DigitImageUrl As String = "/privivan/design/imagenes/numeros/Blanco.jpg"
    Private Const DotImage As String = "<img width='5' src='/privivan/design/imagenes/numeros/Punto.jpg'>"

    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/controles/control_pos_carga.ascx"
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
    End Sub

    Private Sub BuildControlTree(ByVal ctrl As controles_control_pos_carga_ascx)
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(BuildUpdatePanel1())
    End Sub

    Private Function BuildUpdatePanel1() As UpdatePanel
        Dim panel As New UpdatePanel()
        UpdatePanel1 = panel
        panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildContentTemplate))
        panel.ID = "UpdatePanel1"
        panel.RenderMode = UpdatePanelRenderMode.Inline
        panel.UpdateMode = UpdatePanelUpdateMode.Always
        Return panel
    End Function

    Private Sub BuildContentTemplate(ByVal container As Control)
        Dim parser As IParserAccessor = container

        parser.AddParsedSubObject(NewTemplateLiteral(vbCrLf & "  "))
        lblNumPosCarga = NewLabel("lblNumPosCarga", True)
        lblNumPosCarga.Visible = False
        parser.AddParsedSubObject(lblNumPosCarga)
        parser.AddParsedSubObject(NewTemplateLiteral(vbCrLf))
        lblEstadoActual = NewLabel("lblEstadoActual", True)
        lblEstadoActual.Visible = False
        parser.AddParsedSubObject(lblEstadoActual)

        parser.AddParsedSubObject(NewTemplateLiteral(vbCrLf & "<table border='1' cellpadding=""0"" cellspacing='0' width='125' bgColor='#ffffff'>" & vbCrLf & _
            Space(4) & "<tr>" & vbCrLf & _
            Space(8) & "<td>" & vbCrLf & _
            Space(12) & "<table border=""1"" cellpadding=""0"" cellspacing=""0"">" & vbCrLf & _
            Space(16) & "<tr>" & vbCrLf & _
            Space(20) & "<td>" & vbCrLf & _
            Space(24)))
        parser.AddParsedSubObject(BuildBtnPC())

        parser.AddParsedSubObject(NewTemplateLiteral(vbCrLf & Space(20) & "</td>" & vbCrLf & _
            Space(20) & "<td>" & vbCrLf & _
            Space(24) & "<table border='1' cellpadding=""0"" cellspacing=""0"">" & vbCrLf & _
            Space(28) & "<tr>" & vbCrLf & _
            Space(32) & "<td>" & vbCrLf & _
            Space(36) & "<table bgcolor='#C0C0C0'>" & vbCrLf & _
            Space(40) & "<tr>" & vbCrLf & _
            Space(44) & "<td align='middle'>" & vbCrLf & _
            Space(48)))
        imgPC1 = NewDigitImage("imgPC1", "10px", True)
        parser.AddParsedSubObject(imgPC1)
        imgPC2 = NewDigitImage("imgPC2", "10px", True)
        parser.AddParsedSubObject(imgPC2)

        parser.AddParsedSubObject(NewTemplateLiteral("</td>" & vbCrLf & _
            Space(40) & "</tr>" & vbCrLf & _
            Space(40) & "<tr>" & vbCrLf & _
            Space(44) & "<td align='center'>" & vbCrLf & _
            Space(48) & "<font size='1'>Monto<font><br />" & vbCrLf & _
            Space(48)))
        imgMonto1 = NewDigitImage("imgMonto1", "9px", True)
        parser.AddParsedSubObject(imgMonto1)
        imgMonto2 = NewDigitImage("imgMonto2", "9px", True)
        parser.AddParsedSubObject(imgMonto2)
        imgMonto3 = NewDigitImage("imgMonto3", "9px", True)
        parser.AddParsedSubObject(imgMonto3)
        imgMonto4 = NewDigitImage("imgMonto4", "9px", True)
        parser.AddParsedSubObject(imgMonto4)
        parser.AddParsedSubObject(NewTemplateLiteral(DotImage))
        imgMontoD1 = NewDigitImage("imgMontoD1", "9px", True)
        parser.AddParsedSubObject(imgMontoD1)
        imgMontoD2 = NewDigitImage("imgMontoD2", "9px", True)
        parser.AddParsedSubObject(imgMontoD2)

        parser.AddParsedSubObject(NewTemplateLiteral("</td>" & vbCrLf & _
            Space(40) & "</tr>" & vbCrLf & _
            Space(40) & "<tr>" & vbCrLf & _
            Space(44) & "<td align='center'>" & vbCrLf & _
            Space(48) & "<font size='1'>Volumen<font><br />" & vbCrLf & _
            Space(48)))
        imgVolumen1 = NewDigitImage("imgVolumen1", "9px", True)
        parser.AddParsedSubObject(imgVolumen1)
        imgVolumen2 = NewDigitImage("imgVolumen2", "9px", True)
        parser.AddParsedSubObject(imgVolumen2)
        imgVolumen3 = NewDigitImage("imgVolumen3", "9px", True)
        parser.AddParsedSubObject(imgVolumen3)
        imgVolumen4 = NewDigitImage("imgVolumen4", "9px", True)
        parser.AddParsedSubObject(imgVolumen4)
        parser.AddParsedSubObject(NewTemplateLiteral(DotImage))
        imgVolumenD1 = NewDigitImage("imgVolumenD1", "9px", True)
        parser.AddParsedSubObject(imgVolumenD1)
        imgVolumenD2 = NewDigitImage("imgVolumenD2", "9px", True)
        parser.AddParsedSubObject(imgVolumenD2)

        parser.AddParsedSubObject(NewTemplateLiteral("</td>" & vbCrLf & _
            Space(40) & "</tr>" & vbCrLf & _
            Space(36) & "</table>" & vbCrLf & _
            Space(32) & "</td>" & vbCrLf & _
            Space(28) & "</tr>" & vbCrLf & _
            Space(24) & "</table>" & vbCrLf & _
            Space(20) & "</td>" & vbCrLf & _
            Space(16) & "</tr>" & vbCrLf & _
            Space(12) & "</table>" & vbCrLf & _
            Space(8) & "</td>" & vbCrLf & _
            Space(4) & "</tr>" & vbCrLf & _
            Space(4) & "<tr>" & vbCrLf & _
            Space(8) & "<td align='center' valign=""top"">" & vbCrLf & _
            Space(12) & "<font size='1'>"))
        lblDescripcion = NewLabel("lblDescripcion", True)
        parser.AddParsedSubObject(lblDescripcion)
        parser.AddParsedSubObject(NewTemplateLiteral("</font><br />" & vbCrLf & Space(12) & "<font size='1'><b>"))
        lblEstadoPC = NewLabel("lblEstadoPC", True)
        parser.AddParsedSubObject(lblEstadoPC)
        parser.AddParsedSubObject(NewTemplateLiteral("</b></font><br />" & vbCrLf & Space(12) & "<font size='1'><b><blink>"))
        lblInfoExtra = NewLabel("lblInfoExtra", True)
        lblInfoExtra.Text = ChrW(160)
        parser.AddParsedSubObject(lblInfoExtra)
        parser.AddParsedSubObject(NewTemplateLiteral("</blink></b></font></td>" & vbCrLf & _
            Space(4) & "</tr>" & vbCrLf & _
            "</table>" & vbCrLf & vbCrLf))

        parser.AddParsedSubObject(BuildPnlPC())
        parser.AddParsedSubObject(NewTemplateLiteral("    " & vbCrLf))
        parser.AddParsedSubObject(BuildMpeSeleccion())
        parser.AddParsedSubObject(NewTemplateLiteral(vbCrLf & vbCrLf))
    End Sub

    Private Function BuildBtnPC() As ImageButton
        Dim button As New ImageButton()
        btnPC = button
        button.TemplateControl = Me
        button.ApplyStyleSheetSkin(Me.Page)
        button.ImageUrl = "/privivan/design/imagenes/Diesel1.gif"
        button.AlternateText = "Monto Aut.: $9,190.80 Folio: 4917641 Fecha: 10/01/2011 10:05 Despachador: 0"
        CType(button, IAttributeAccessor).SetAttribute("style", "width:45px")
        button.ID = "btnPC"
        Return button
    End Function

    Private Function BuildPnlPC() As Panel
        Dim panel As New Panel()
        pnlPC = panel
        panel.TemplateControl = Me
        panel.ApplyStyleSheetSkin(Me.Page)
        panel.BackColor = System.Drawing.Color.White
        panel.ID = "pnlPC"

        Dim parser As IParserAccessor = panel
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<table>" & vbCrLf & _
            Space(4) & "<tr>" & vbCrLf & _
            Space(8) & "<td>" & vbCrLf & _
            Space(12) & "<table border=""1"" cellpadding=""0"" cellspacing=""0"">" & vbCrLf & _
            Space(8) & "<tr>" & vbCrLf & _
            Space(12) & "<td colspan=""2"">Captura de Datos Extras</td>" & vbCrLf & _
            Space(8) & "</tr>" & vbCrLf & _
            Space(8) & "<tr>" & vbCrLf & _
            Space(12) & "<td valign=""top"">" & vbCrLf & _
            Space(16) & "<table>" & vbCrLf & _
            Space(20) & "<tr>" & vbCrLf & _
            Space(24) & "<td align=""center"">" & vbCrLf & _
            Space(28) & "<table style=""background-color:Black"" cellpadding=""5"" cellspacing=""5"">" & vbCrLf & _
            Space(32) & "<tr>" & vbCrLf & _
            Space(36) & "<td style=""color:White"" align=""center"">VENTA</td>" & vbCrLf & _
            Space(32) & "</tr>" & vbCrLf & _
            Space(32) & "<tr>" & vbCrLf & _
            Space(36) & "<td>" & vbCrLf & _
            Space(40) & "<table style=""background-color:Silver"">" & vbCrLf & _
            Space(44) & "<tr>" & vbCrLf & _
            Space(48) & "<td align=""right"">" & vbCrLf & _
            Space(48)))
        imgMontoG1 = NewDigitImage("imgMontoG1", "12px", False)
        parser.AddParsedSubObject(imgMontoG1)
        imgMontoG2 = NewDigitImage("imgMontoG2", "12px", False)
        parser.AddParsedSubObject(imgMontoG2)
        imgMontoG3 = NewDigitImage("imgMontoG3", "12px", False)
        parser.AddParsedSubObject(imgMontoG3)
        imgMontoG4 = NewDigitImage("imgMontoG4", "12px", False)
        parser.AddParsedSubObject(imgMontoG4)
        parser.AddParsedSubObject(New LiteralControl(DotImage))
        imgMontoGD1 = NewDigitImage("imgMontoGD1", "12px", False)
        parser.AddParsedSubObject(imgMontoGD1)
        imgMontoGD2 = NewDigitImage("imgMontoGD2", "12px", False)
        parser.AddParsedSubObject(imgMontoGD2)

        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & _
            Space(44) & "</tr>" & vbCrLf & _
            Space(44) & "<tr>" & vbCrLf & _
            Space(48) & "<td align=""right"">" & vbCrLf & _
            Space(48)))
        imgVolumenG1 = NewDigitImage("imgVolumenG1", "12px", False)
        parser.AddParsedSubObject(imgVolumenG1)
        imgVolumenG2 = NewDigitImage("imgVolumenG2", "12px", False)
        parser.AddParsedSubObject(imgVolumenG2)
        imgVolumenG3 = NewDigitImage("imgVolumenG3", "12px", False)
        parser.AddParsedSubObject(imgVolumenG3)
        imgVolumenG4 = NewDigitImage("imgVolumenG4", "12px", False)
        parser.AddParsedSubObject(imgVolumenG4)
        parser.AddParsedSubObject(New LiteralControl(DotImage))
        imgVolumenGD1 = NewDigitImage("imgVolumenGD1", "12px", False)
        parser.AddParsedSubObject(imgVolumenGD1)
        imgVolumenGD2 = NewDigitImage("imgVolumenGD2", "12px", False)
        parser.AddParsedSubObject(imgVolumenGD2)

        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & _
            Space(44) & "</tr>" & vbCrLf & _
            Space(40) & "</table>" & vbCrLf & _
            Space(36) & "</td>" & vbCrLf & _
            Space(32) & "</tr>" & vbCrLf & _
            Space(32) & "<tr>" & vbCrLf & _
            Space(36) & "<td style=""color:White"" align=""center"">LITROS</td>" & vbCrLf & _
            Space(32) & "</tr>" & vbCrLf & _
            Space(28) & "</table>" & vbCrLf & _
            Space(24) & "</td>" & vbCrLf & _
            Space(20) & "</tr>" & vbCrLf & _
            Space(20) & "<tr>" & vbCrLf & _
            Space(24) & "<td>&nbsp;</td>" & vbCrLf & _
            Space(20) & "</tr>" & vbCrLf & _
            Space(20) & "<tr>" & vbCrLf & _
            Space(24) & "<td>" & vbCrLf & _
            Space(28)))
        parser.AddParsedSubObject(BuildTblPrecio())

        parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(24) & "</td>" & vbCrLf & _
            Space(20) & "</tr>" & vbCrLf & _
            Space(16) & "</table>" & vbCrLf & _
            Space(12) & "</td>" & vbCrLf & _
            Space(12) & "<td valign=""top"">" & vbCrLf & _
            Space(16) & "<table border=""1"" cellpadding=""0"" cellspacing=""0"">" & vbCrLf & _
            Space(20) & "<tr>" & vbCrLf & _
            Space(24) & "<td>" & vbCrLf & _
            Space(28) & "<table>" & vbCrLf & _
            Space(32) & "<tr>" & vbCrLf & _
            Space(36) & "<td>KILOMETRAJE</td>" & vbCrLf & _
            Space(32) & "</tr>" & vbCrLf & _
            Space(32) & "<tr>" & vbCrLf & _
            Space(36) & "<td>"))
        txtKilometraje = NewAmountTextBox("txtKilometraje")
        parser.AddParsedSubObject(txtKilometraje)
        btnAceptarKilometraje = NewButton("btnAceptarKilometraje", "->")
        parser.AddParsedSubObject(btnAceptarKilometraje)

        parser.AddParsedSubObject(New LiteralControl(" </td>" & vbCrLf & _
            Space(32) & "</tr>" & vbCrLf & _
            Space(28) & "</table>" & vbCrLf & _
            Space(24) & "</td>" & vbCrLf & _
            Space(20) & "</tr>" & vbCrLf & _
            Space(20) & "<tr>" & vbCrLf & _
            Space(24) & "<td>" & vbCrLf & _
            Space(28) & "<table>" & vbCrLf & _
            Space(32) & "<tr>" & vbCrLf & _
            Space(36) & "<td>DOLARES</td>" & vbCrLf & _
            Space(32) & "</tr>" & vbCrLf & _
            Space(32) & "<tr>" & vbCrLf & _
            Space(36) & "<td>"))
        txtCantidadDolares = NewAmountTextBox("txtCantidadDolares")
        parser.AddParsedSubObject(txtCantidadDolares)
        btnAceptarDolares = NewButton("btnAceptarDolares", "->")
        parser.AddParsedSubObject(btnAceptarDolares)

        parser.AddParsedSubObject(New LiteralControl(" </td>" & vbCrLf & _
            Space(32) & "</tr>" & vbCrLf & _
            Space(28) & "</table>" & vbCrLf & _
            Space(24) & "</td>" & vbCrLf & _
            Space(20) & "</tr>" & vbCrLf & _
            Space(16) & "</table><br />" & vbCrLf & _
            Space(16)))
        lblPC = NewLabel("lblPC", False)
        lblPC.Font.Size = FontUnit.XXLarge
        parser.AddParsedSubObject(lblPC)

        parser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(12) & "</td>" & vbCrLf & _
            Space(8) & "</tr>" & vbCrLf & _
            Space(4) & "</table>" & vbCrLf & _
            Space(8) & "</td>" & vbCrLf & _
            Space(8) & "<td valign=""top"">"))
        Dim cancelButton As New Button()
        btnCancelar = cancelButton
        cancelButton.ApplyStyleSheetSkin(Me.Page)
        CType(cancelButton, IAttributeAccessor).SetAttribute("style", "border:0px;background-color:White")
        cancelButton.ID = "btnCancelar"
        cancelButton.Text = "x"
        cancelButton.BorderColor = System.Drawing.Color.White
        parser.AddParsedSubObject(cancelButton)

        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & _
            Space(4) & "</tr>" & vbCrLf & _
            "</table>" & vbCrLf))
        Return panel
    End Function

    Private Function BuildTblPrecio() As HtmlTable
        Dim table As New HtmlTable()
        tblPrecio = table
        CType(table, IAttributeAccessor).SetAttribute("style", "background-image:url(/privivan/design/tag_magna.bmp);height:80px;width:150px")
        table.ID = "tblPrecio"

        Dim firstRow As New HtmlTableRow()
        firstRow.Cells.Add(NewCell("width:10px", 3, "&nbsp;"))
        firstRow.Cells.Add(NewCell("height:5px;width:50px", 0, Nothing))
        firstRow.Cells.Add(NewCell("width:90px", 3, "&nbsp;"))
        table.Rows.Add(firstRow)

        Dim priceCell As New HtmlTableCell("td")
        CType(priceCell, IAttributeAccessor).SetAttribute("style", "height:5px;background-color:Silver")
        Dim cellParser As IParserAccessor = priceCell
        cellParser.AddParsedSubObject(New LiteralControl(vbCrLf & Space(40)))
        imgPrecio1 = NewDigitImage("imgPrecio1", "9px", False)
        cellParser.AddParsedSubObject(imgPrecio1)
        imgPrecio2 = NewDigitImage("imgPrecio2", "9px", False)
        cellParser.AddParsedSubObject(imgPrecio2)
        cellParser.AddParsedSubObject(New LiteralControl(DotImage))
        imgPrecioD1 = NewDigitImage("imgPrecioD1", "9px", False)
        cellParser.AddParsedSubObject(imgPrecioD1)
        imgPrecioD2 = NewDigitImage("imgPrecioD2", "9px", False)
        cellParser.AddParsedSubObject(imgPrecioD2)
        Dim priceRow As New HtmlTableRow()
        priceRow.Cells.Add(priceCell)
        table.Rows.Add(priceRow)

        Dim lastRow As New HtmlTableRow()
        lastRow.Cells.Add(NewCell(Nothing, 0, "&nbsp;"))
        table.Rows.Add(lastRow)

        Return table
    End Function

    Private Function BuildMpeSeleccion() As ModalPopupExtender
        Dim extender As New ModalPopupExtender()
        mpeSeleccion = extender
        extender.TemplateControl = Me
        extender.ApplyStyleSheetSkin(Me.Page)
        extender.ID = "mpeSeleccion"
        CType(extender, ExtenderControl).TargetControlID = "btnPC"
        extender.CancelControlID = "btnCancelar"
        extender.PopupControlID = "pnlPC"
        extender.DropShadow = True
        extender.BackgroundCssClass = "FondoAplicacion"
        Return extender
    End Function

    Private Function NewTemplateLiteral(ByVal text As String) As LiteralControl
        Dim literal As New LiteralControl(text)
        literal.TemplateControl = Me
        Return literal
    End Function

    Private Function NewLabel(ByVal id As String, ByVal inTemplate As Boolean) As Label
        Dim label As New Label()
        If inTemplate Then label.TemplateControl = Me
        label.ApplyStyleSheetSkin(Me.Page)
        label.ID = id
        Return label
    End Function

    Private Function NewDigitImage(ByVal id As String, ByVal width As String, ByVal inTemplate As Boolean) As Image
        Dim digit As New Image()
        If inTemplate Then digit.TemplateControl = Me
        digit.ApplyStyleSheetSkin(Me.Page)
        digit.ImageUrl = DigitImageUrl
        digit.ID = id
        CType(digit, IAttributeAccessor).SetAttribute("style", "width:" & width)
        Return digit
    End Function

    Private Function NewAmountTextBox(ByVal id As String) As TextBox
        Dim box As New TextBox()
        box.ApplyStyleSheetSkin(Me.Page)
        CType(box, IAttributeAccessor).SetAttribute("style", "text-align:right")
        box.ID = id
        box.Width = New Unit(100.0R, UnitType.Pixel)
        Return box
    End Function

    Private Function NewButton(ByVal id As String, ByVal text As String) As Button
        Dim button As New Button()
        button.ApplyStyleSheetSkin(Me.Page)
        button.ID = id
        button.Text = text
        Return button
    End Function

    Private Function NewCell(ByVal style As String, ByVal rowSpan As Integer, ByVal text As String) As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        If style IsNot Nothing Then CType(cell, IAttributeAccessor).SetAttribute("style", style)
        If rowSpan > 0 Then cell.RowSpan = rowSpan
        If text IsNot Nothing Then CType(cell, IParserAccessor).AddParsedSubObject(New LiteralControl(text))
        Return cell
    End Function
End Class
End Namespace
