' Builds the fixed control tree of a report-condition user control that offers four input layouts:
' a date-and-time range, a single date and time, free text, and a number. It also holds three
' hidden holders for a column number, a condition type and a parameter name, plus one hidden
' label. FrameworkInitialize calls __BuildControlTree, which adds each panel and the HTML text
' between them in order. Each panel builder calls further builders for its labels, inputs,
' validators and table markup, and each builder stores its new control in the member of the same
' name. Every panel starts invisible, so an input layout renders only after its Visible is set to
' True.
Imports privivan
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP

    ''' <summary>
    ''' User control class for ~/controles/condicion_reporte.ascx that adds the markup tree on top
    ''' of privivan.condicion_reporte. Members such as CFecha or PanelChar are assigned here but not
    ''' declared here, so the assignments only compile while those members remain reachable from
    ''' this class.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class controles_condicion_reporte_ascx
        Inherits privivan.condicion_reporte

        ''' <summary>
        ''' Shared flag, so it flips to True on the first construction in the application domain and
        ''' stays True for every later instance; nothing in this class reads it afterwards.
        ''' </summary>
        Private Shared __initialized As Boolean

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' Sets the app-relative path of the control so that relative URLs resolved by this
            ' control use the ~/controles/ folder.
            Me.AppRelativeVirtualPath = "~/controles/condicion_reporte.ascx"
            If Not __initialized Then
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of handlers by method name (such as
        ''' Page_Load), so any lifecycle handler of the control must be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

#Region "Panel de rango de fechas"

        ''' <summary>
        ''' Opens the range table, its first row and its first cell. control16 closes the table, so
        ''' every fragment up to control16 must stay in sequence.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & "<table cellpadding=""0"" cellspacing=""0"" width=""100%"">" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Label builders follow one pattern: create the control, publish it to the member of the
        ''' same name, apply the page's style sheet skin, then set explicit properties.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLDateTime1() As Label
            Dim ctrl As New Label()
            LDateTime1 = ctrl
            ' The skin is applied before any property is set, so the ID, CssClass and other values
            ' assigned next override skin values for the same properties.
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ' IAttributeAccessor writes the style attribute as raw text, so the Z-INDEX value
            ' renders exactly as given and is not merged into the Style collection.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "LDateTime1"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As LiteralControl
            Return New LiteralControl("<font size=""2"">Inicial</font></td>" & vbCrLf & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Start-date box of the range, built as a plain HTML input so the browser attributes below
        ''' render unchanged.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCFechaInicial() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            CFechaInicial = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "CFechaInicial"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
            ' Clicking the box calls the client function displayCalendar with the input element.
            ' The page must supply that script, or the click raises a browser script error.
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
            ' Width of the box is 10 characters, which fits a dd-mm-yyyy date such as 15-03-2004.
            ctrl.Size = 10
            ctrl.Name = "CFechaInicial"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Start-time box. Its text is checked as hhmm by REHoraInicial and must not be empty
        ''' because of VHoraInicial.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCHoraInicial() As TextBox
            Dim ctrl As New TextBox()
            CHoraInicial = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "CHoraInicial"
            ' MaxLength 4 matches the four digits the hhmm expression demands, so "0930" fits and
            ' "09:30" is cut off by the browser. The server itself does not enforce the limit.
            ctrl.MaxLength = 4
            ctrl.Columns = 1
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As LiteralControl
            Return New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' End-side label of the range, built the same way as LDateTime1.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLDateTime2() As Label
            Dim ctrl As New Label()
            LDateTime2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "LDateTime2"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As LiteralControl
            Return New LiteralControl("<font size=""2"">Final</font></td>" & vbCrLf & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' End-date box, set up the same way as CFechaInicial; VFechaFinal and REFechaFinal refer
        ''' to its ID.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCFechaFinal() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            CFechaFinal = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "CFechaFinal"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
            ctrl.Size = 10
            ctrl.Name = "CFechaFinal"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' End-time box with the same four-character hhmm rules as CHoraInicial.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCHoraFinal() As TextBox
            Dim ctrl As New TextBox()
            CHoraFinal = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "CHoraFinal"
            ctrl.MaxLength = 4
            ctrl.Columns = 1
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As LiteralControl
            ' Ends the first row and starts a second row whose cells span two columns each. The
            ' first row has four cells (start label, start inputs, end label, end inputs), so the
            ' two cells with colSpan 2 place the start validators under the start fields and the
            ' end validators under the end fields.
            Return New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td colSpan=""2"" align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Needed because the compare and regular-expression validators treat an empty input as
        ''' valid. Without this validator, an empty start date would pass validation.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVFechaInicial() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VFechaInicial = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "VFechaInicial"
            ' ControlToValidate looks the control up by ID inside the same naming container.
            ' Renaming CFechaInicial without changing this string makes the validator fail to find
            ' its control at run time.
            ctrl.ControlToValidate = "CFechaInicial"
            ' Shows only an asterisk next to the field. The message text is the same "*" wherever
            ' a validation summary lists it.
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVHoraInicial() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VHoraInicial = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "VHoraInicial"
            ctrl.ControlToValidate = "CHoraInicial"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Rejects a start date that does not parse as a date or is not later than the fixed bound.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREFechaInicial() As CompareValidator
            Dim ctrl As New CompareValidator()
            REFechaInicial = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "REFechaInicial"
            ctrl.ControlToValidate = "CFechaInicial"
            ctrl.ErrorMessage = "dd-mm-aaaa"
            ' Type Date makes the validator parse both the input and ValueToCompare as dates. A
            ' value that does not parse fails the check instead of being compared as text.
            ctrl.Type = ValidationDataType.Date
            ctrl.ValueToCompare = "01-01-2003"
            ' The comparison is strictly greater than. For example, 01-01-2003 itself fails while
            ' 02-01-2003 passes.
            ctrl.Operator = ValidationCompareOperator.GreaterThan
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As LiteralControl
            ' A non-breaking space keeps the date message and the hour message apart in the same
            ' cell.
            Return New LiteralControl("&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Checks that the start time is a four-digit 24-hour hhmm value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREHoraInicial() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            REHoraInicial = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "REHoraInicial"
            ctrl.ControlToValidate = "CHoraInicial"
            ctrl.ErrorMessage = "hhmm"
            ' The first group allows hours 00 to 23 and the second allows minutes 00 to 59. The
            ' validator requires the whole text to match, so "2359" passes, "2400" fails on the
            ' hour, "0960" fails on the minutes, and "930" fails because "93" is not an hour.
            ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As LiteralControl
            ' Second cell of the validator row, spanning the two end-side columns.
            Return New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td colSpan=""2"" align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Same role as VFechaInicial for the end date: it blocks an empty value that the compare
        ''' validator would let through.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVFechaFinal() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VFechaFinal = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "VFechaFinal"
            ctrl.ControlToValidate = "CFechaFinal"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Same role as VHoraInicial for the end time.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVHoraFinal() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            VHoraFinal = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "VHoraFinal"
            ctrl.ControlToValidate = "CHoraFinal"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Same date rule as REFechaInicial: the end date must parse and be later than 01-01-2003.
        ''' Nothing here compares the end date with the start date.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREFechaFinal() As CompareValidator
            Dim ctrl As New CompareValidator()
            REFechaFinal = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "REFechaFinal"
            ctrl.ControlToValidate = "CFechaFinal"
            ctrl.ErrorMessage = "dd-mm-aaaa"
            ctrl.Type = ValidationDataType.Date
            ctrl.ValueToCompare = "01-01-2003"
            ctrl.Operator = ValidationCompareOperator.GreaterThan
            ctrl.CssClass = "Labels"
            ' Dynamic display takes up no space until the check fails. REFechaInicial keeps the
            ' default static display, which reserves room for its message even when the value is
            ' valid.
            ctrl.Display = ValidatorDisplay.Dynamic
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As LiteralControl
            Return New LiteralControl("&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Same hhmm rule as REHoraInicial, applied to CHoraFinal.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlREHoraFinal() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            REHoraFinal = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "REHoraFinal"
            ctrl.ControlToValidate = "CHoraFinal"
            ctrl.ErrorMessage = "hhmm"
            ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As LiteralControl
            ' Closes the second row and the table that control2 opened.
            Return New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & "</table>" & vbCrLf)
        End Function

        ''' <summary>
        ''' Builds the range panel and fills it with its children in rendering order.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanelFechasBetween() As Panel
            Dim ctrl As New Panel()
            PanelFechasBetween = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "PanelFechasBetween"
            ' Starts hidden. Because validators in an invisible container count as valid, this
            ' panel's required validators do not block a postback while it stays hidden.
            ctrl.Visible = False
            ' Each child added through the parser interface is appended in call order, and the
            ' literal HTML fragments open and close tags across calls. Moving or dropping a single
            ' call leaves the table unbalanced; for example, removing control8 would put the
            ' validators in the first row.
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(__BuildControl__control2())
            parser.AddParsedSubObject(__BuildControlLDateTime1())
            parser.AddParsedSubObject(__BuildControl__control3())
            parser.AddParsedSubObject(__BuildControlCFechaInicial())
            parser.AddParsedSubObject(__BuildControl__control4())
            parser.AddParsedSubObject(__BuildControlCHoraInicial())
            parser.AddParsedSubObject(__BuildControl__control5())
            parser.AddParsedSubObject(__BuildControlLDateTime2())
            parser.AddParsedSubObject(__BuildControl__control6())
            parser.AddParsedSubObject(__BuildControlCFechaFinal())
            parser.AddParsedSubObject(__BuildControl__control7())
            parser.AddParsedSubObject(__BuildControlCHoraFinal())
            parser.AddParsedSubObject(__BuildControl__control8())
            parser.AddParsedSubObject(__BuildControlVFechaInicial())
            parser.AddParsedSubObject(__BuildControl__control9())
            parser.AddParsedSubObject(__BuildControlVHoraInicial())
            parser.AddParsedSubObject(__BuildControl__control10())
            parser.AddParsedSubObject(__BuildControlREFechaInicial())
            parser.AddParsedSubObject(__BuildControl__control11())
            parser.AddParsedSubObject(__BuildControlREHoraInicial())
            parser.AddParsedSubObject(__BuildControl__control12())
            parser.AddParsedSubObject(__BuildControlVFechaFinal())
            parser.AddParsedSubObject(__BuildControl__control13())
            parser.AddParsedSubObject(__BuildControlVHoraFinal())
            parser.AddParsedSubObject(__BuildControl__control14())
            parser.AddParsedSubObject(__BuildControlREFechaFinal())
            parser.AddParsedSubObject(__BuildControl__control15())
            parser.AddParsedSubObject(__BuildControlREHoraFinal())
            parser.AddParsedSubObject(__BuildControl__control16())
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As LiteralControl
            ' Line break written between the range panel and the next panel.
            Return New LiteralControl(vbCrLf)
        End Function

#End Region

#Region "Panel de fecha menor / mayor"

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As LiteralControl
            ' Opens a one-row table for the single date and time, with cells at 30%, 40% and 30%
            ' width for the label, the inputs and the validators.
            Return New LiteralControl(vbCrLf & vbTab & "<table cellpadding=""0"" cellspacing=""0"" width=""100%"">" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td width=""30%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLDateTime() As Label
            Dim ctrl As New Label()
            LDateTime = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "LDateTime"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As LiteralControl
            Return New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td width=""40%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Single-date box with the same calendar click behaviour as CFechaInicial.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCFecha() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            CFecha = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "CFecha"
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
            CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
            ' Size 8 makes this box narrower than the range boxes (10), so a full dd-mm-yyyy value
            ' is partly scrolled out of view while it is typed.
            ctrl.Size = 8
            ctrl.Name = "CFecha"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As LiteralControl
            Return New LiteralControl("&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Time box for the single date, with the same four-character hhmm input as CHoraInicial.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCHora() As TextBox
            Dim ctrl As New TextBox()
            CHora = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "CHora"
            ctrl.MaxLength = 4
            ctrl.Columns = 1
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As LiteralControl
            Return New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td width=""30%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Blocks an empty CFecha. Without it, the date compare below would accept an empty value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequiredfieldvalidator1() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            Requiredfieldvalidator1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Requiredfieldvalidator1"
            ctrl.ControlToValidate = "CFecha"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Blocks an empty CHora, which Regularexpressionvalidator1 alone would accept.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequiredfieldvalidator2() As RequiredFieldValidator
            Dim ctrl As New RequiredFieldValidator()
            Requiredfieldvalidator2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Requiredfieldvalidator2"
            ctrl.ControlToValidate = "CHora"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Same date rule as REFechaFinal, including dynamic display: the value must parse as a
        ''' date later than 01-01-2003.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlComparevalidator1() As CompareValidator
            Dim ctrl As New CompareValidator()
            Comparevalidator1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Comparevalidator1"
            ctrl.ControlToValidate = "CFecha"
            ctrl.ErrorMessage = "dd-mm-aaaa"
            ctrl.Type = ValidationDataType.Date
            ctrl.ValueToCompare = "01-01-2003"
            ctrl.Operator = ValidationCompareOperator.GreaterThan
            ctrl.CssClass = "Labels"
            ctrl.Display = ValidatorDisplay.Dynamic
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As LiteralControl
            Return New LiteralControl("&nbsp;" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Same hhmm expression as REHoraInicial, for example "0805" passes and "805" fails, with
        ''' dynamic display so a valid time leaves no gap.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRegularexpressionvalidator1() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            Regularexpressionvalidator1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Regularexpressionvalidator1"
            ctrl.ControlToValidate = "CHora"
            ctrl.ErrorMessage = "hhmm"
            ctrl.ValidationExpression = "(0[0-9]|1[0-9]|2[0-3])(0[0-9]|1[0-9]|2[0-9]|3[0-9]|4[0-9]|5[0-9])"
            ctrl.CssClass = "Labels"
            ctrl.Display = ValidatorDisplay.Dynamic
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As LiteralControl
            ' Closes the validator cell, the row and the table of the single-date panel.
            Return New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & "</table>" & vbCrLf)
        End Function

        ''' <summary>
        ''' Builds the single-date panel. It starts hidden like the others, and its children are
        ''' appended in the order their markup must render.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanelFechaMenorMayor() As Panel
            Dim ctrl As New Panel()
            PanelFechaMenorMayor = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "PanelFechaMenorMayor"
            ctrl.Visible = False
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(__BuildControl__control18())
            parser.AddParsedSubObject(__BuildControlLDateTime())
            parser.AddParsedSubObject(__BuildControl__control19())
            parser.AddParsedSubObject(__BuildControlCFecha())
            parser.AddParsedSubObject(__BuildControl__control20())
            parser.AddParsedSubObject(__BuildControlCHora())
            parser.AddParsedSubObject(__BuildControl__control21())
            parser.AddParsedSubObject(__BuildControlRequiredfieldvalidator1())
            parser.AddParsedSubObject(__BuildControl__control22())
            parser.AddParsedSubObject(__BuildControlRequiredfieldvalidator2())
            parser.AddParsedSubObject(__BuildControl__control23())
            parser.AddParsedSubObject(__BuildControlComparevalidator1())
            parser.AddParsedSubObject(__BuildControl__control24())
            parser.AddParsedSubObject(__BuildControlRegularexpressionvalidator1())
            parser.AddParsedSubObject(__BuildControl__control25())
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As LiteralControl
            ' Line break written between the single-date panel and the text panel.
            Return New LiteralControl(vbCrLf)
        End Function

#End Region

#Region "Panel de texto"

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As LiteralControl
            ' Opens the text table, with a 30% label cell and a 70% input cell.
            Return New LiteralControl(vbCrLf & vbTab & "<table cellpadding=""0"" cellspacing=""0"" width=""100%"">" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td width=""30%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLChar() As Label
            Dim ctrl As New Label()
            LChar = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "LChar"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As LiteralControl
            Return New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td width=""70%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Free-text box. It has no required validator, so an empty value passes, because
        ''' VRazonSocial also accepts empty input.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCCharr() As TextBox
            Dim ctrl As New TextBox()
            CCharr = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "CCharr"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Limits the characters allowed in CCharr. It shows "Error" when the text contains
        ''' anything outside the allowed set.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVRazonSocial() As RegularExpressionValidator
            Dim ctrl As New RegularExpressionValidator()
            VRazonSocial = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "VRazonSocial"
            ctrl.ControlToValidate = "CCharr"
            ctrl.ErrorMessage = "Error"
            ' The whole text must consist of letters, the accented vowels and ñ listed in the
            ' expression, digits, whitespace, and the symbols _ , . - # & @ + listed in the class.
            ' For example, "Ventas & Cia. 2" passes, while "a;b" fails on the semicolon.
            ctrl.ValidationExpression = "([[a-zA-Z_,.\-ñÑáéíóúÁÉÍÓÚ#&@+0-9]*\d*\s*)*"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As LiteralControl
            ' Closes the text table.
            Return New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & "</table>" & vbCrLf)
        End Function

        ''' <summary>
        ''' Builds the text panel. It starts hidden and holds the label, the box and its validator
        ''' in that order.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanelChar() As Panel
            Dim ctrl As New Panel()
            PanelChar = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "PanelChar"
            ctrl.Visible = False
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(__BuildControl__control27())
            parser.AddParsedSubObject(__BuildControlLChar())
            parser.AddParsedSubObject(__BuildControl__control28())
            parser.AddParsedSubObject(__BuildControlCCharr())
            parser.AddParsedSubObject(__BuildControl__control29())
            parser.AddParsedSubObject(__BuildControlVRazonSocial())
            parser.AddParsedSubObject(__BuildControl__control30())
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As LiteralControl
            ' Line break written between the text panel and the numeric panel.
            Return New LiteralControl(vbCrLf)
        End Function

#End Region

#Region "Panel numérico"

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As LiteralControl
            ' Opens the numeric table with the same 30%/70% cell split as the text panel.
            Return New LiteralControl(vbCrLf & vbTab & "<table cellpadding=""0"" cellspacing=""0"" width=""100%"">" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td width=""30%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLFloat() As Label
            Dim ctrl As New Label()
            LFloat = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "LFloat"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As LiteralControl
            Return New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td width=""70%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Numeric input box. It has no required validator, so an empty value passes
        ''' RangeValidator1.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCFloat() As TextBox
            Dim ctrl As New TextBox()
            CFloat = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "CFloat"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control34() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab)
        End Function

        ''' <summary>
        ''' Checks that CFloat parses as a Double and lies within the bounds below. For example,
        ''' "12.5" and "-3" pass, while "abc" fails because it does not parse.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRangeValidator1() As RangeValidator
            Dim ctrl As New RangeValidator()
            RangeValidator1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "RangeValidator1"
            ctrl.ControlToValidate = "CFloat"
            ctrl.ErrorMessage = "RangeValidator"
            ' The bounds are also parsed as Double, so the check compares numeric values rather
            ' than digit counts. The upper bound has 17 nines and the lower bound 16.
            ctrl.MaximumValue = "99999999999999999"
            ctrl.MinimumValue = "-9999999999999999"
            ctrl.Type = ValidationDataType.Double
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control35() As LiteralControl
            ' Closes the numeric cell, row and table. The spaces before </td> only affect the
            ' indentation of the rendered HTML.
            Return New LiteralControl(vbCrLf & "            </td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & "</table>" & vbCrLf)
        End Function

        ''' <summary>
        ''' Builds the numeric panel, hidden at the start, with its children appended in rendering
        ''' order.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlPanelFloat() As Panel
            Dim ctrl As New Panel()
            PanelFloat = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "PanelFloat"
            ctrl.Visible = False
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(__BuildControl__control32())
            parser.AddParsedSubObject(__BuildControlLFloat())
            parser.AddParsedSubObject(__BuildControl__control33())
            parser.AddParsedSubObject(__BuildControlCFloat())
            parser.AddParsedSubObject(__BuildControl__control34())
            parser.AddParsedSubObject(__BuildControlRangeValidator1())
            parser.AddParsedSubObject(__BuildControl__control35())
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control36() As LiteralControl
            Return New LiteralControl(vbCrLf)
        End Function

#End Region

#Region "Controles ocultos"

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As LiteralControl
            ' Text for Label1. When a Label receives a literal child while it is built, that
            ' literal becomes the label's Text, so Label1.Text starts as "Label".
            Return New LiteralControl("Label")
        End Function

        ''' <summary>
        ''' Hidden label. An invisible control renders no HTML, but it keeps its state across
        ''' postbacks through view state.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLabel1() As Label
            Dim ctrl As New Label()
            Label1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "Label1"
            ctrl.Visible = False
            Dim parser As IParserAccessor = CType(ctrl, IParserAccessor)
            parser.AddParsedSubObject(__BuildControl__control37())
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control38() As LiteralControl
            Return New LiteralControl(vbCrLf)
        End Function

        ''' <summary>
        ''' Hidden text box. Because it is invisible, its value is never posted by the browser and
        ''' survives postbacks only through view state.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumColumnaReporte() As TextBox
            Dim ctrl As New TextBox()
            CNumColumnaReporte = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            ctrl.ID = "CNumColumnaReporte"
            ctrl.Visible = False
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.Columns = 1
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control39() As LiteralControl
            Return New LiteralControl(vbCrLf)
        End Function

        ''' <summary>
        ''' Second hidden holder, with the same view-state-only round trip as CNumColumnaReporte.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCTipoCondicion() As TextBox
            Dim ctrl As New TextBox()
            CTipoCondicion = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "CTipoCondicion"
            ctrl.Visible = False
            ctrl.Columns = 1
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control40() As LiteralControl
            Return New LiteralControl(vbCrLf)
        End Function

        ''' <summary>
        ''' Hidden label holder. It is never rendered, so its text stays on the server side across
        ''' postbacks.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLNombreParametroSQL() As Label
            Dim ctrl As New Label()
            LNombreParametroSQL = ctrl
            ctrl.ApplyStyleSheetSkin(Me.Page)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "LNombreParametroSQL"
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control41() As LiteralControl
            Return New LiteralControl(vbCrLf)
        End Function

#End Region

        ''' <summary>
        ''' Appends the top-level children to the user control in their final rendering order: four
        ''' panels, Label1, then the three hidden holders, with a line-break literal after each.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As controles_condicion_reporte_ascx)
            Dim parser As IParserAccessor = CType(__ctrl, IParserAccessor)
            ' Each panel builder finishes its whole subtree before returning, so by the time a
            ' panel is added, all of its inputs and validators already exist and are stored in
            ' their members.
            parser.AddParsedSubObject(__BuildControlPanelFechasBetween())
            parser.AddParsedSubObject(__BuildControl__control17())
            parser.AddParsedSubObject(__BuildControlPanelFechaMenorMayor())
            parser.AddParsedSubObject(__BuildControl__control26())
            parser.AddParsedSubObject(__BuildControlPanelChar())
            parser.AddParsedSubObject(__BuildControl__control31())
            parser.AddParsedSubObject(__BuildControlPanelFloat())
            parser.AddParsedSubObject(__BuildControl__control36())
            parser.AddParsedSubObject(__BuildControlLabel1())
            parser.AddParsedSubObject(__BuildControl__control38())
            parser.AddParsedSubObject(__BuildControlCNumColumnaReporte())
            parser.AddParsedSubObject(__BuildControl__control39())
            parser.AddParsedSubObject(__BuildControlCTipoCondicion())
            parser.AddParsedSubObject(__BuildControl__control40())
            parser.AddParsedSubObject(__BuildControlLNombreParametroSQL())
            parser.AddParsedSubObject(__BuildControl__control41())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Lets the base class run its own setup first.
            MyBase.FrameworkInitialize()
            ' Building the tree here, before the Init stage, means the inputs exist when posted
            ' values and view state are loaded, so the control receives the user's entries on
            ' postback.
            __BuildControlTree(Me)
        End Sub

    End Class

End Namespace
