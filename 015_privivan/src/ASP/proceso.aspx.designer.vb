Imports privivan
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_configuracion_procesos_proceso_aspx
        Inherits privivan.proceso
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/gasolinera/configuracion/procesos/proceso.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies(6) As String
                dependencies(0) = "~/gasolinera/configuracion/procesos/proceso.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/gasolinera/configuracion/procesos/proceso.aspx.vb"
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
        Private Function __BuildControlMensaje() As BunnyBear.msgBox
            Dim ctrl As BunnyBear.msgBox = New BunnyBear.msgBox()
            Me.Mensaje = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Mensaje"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.idenvalidar = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar"
            ctrl.Name = "idenvalidar"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.idenvalidar2 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "idenvalidar2"
            ctrl.Name = "idenvalidar2"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.adaptador = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "adaptador"
            ctrl.Name = "adaptador"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.opcion = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "opcion"
            ctrl.Name = "opcion"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim ctrl As Label = New Label()
            Me.Titulo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Titulo"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(" Proceso Selvoto"))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumProceso() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CNumProceso = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumProceso"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CNumUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CNumUsuario"
            ctrl.Columns = 1
            ctrl.Visible = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim ctrl As Label = New Label()
            Me.LUsuario = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LUsuario"
            ctrl.CssClass = "Labels"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCProceso() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CProceso = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CProceso"
            ctrl.MaxLength = 250
            ctrl.Width = New Unit(400, UnitType.Pixel)
            ctrl.TextMode = TextBoxMode.MultiLine
            ctrl.Rows = 3
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVFormatoFactura() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VFormatoFactura = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VFormatoFactura"
            ctrl.ControlToValidate = "CProceso"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "0"
            item.Text = "Autorizaciones"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "1"
            item.Text = "Impresiones"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "2"
            item.Text = "Control Volumetrico"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "3"
            item.Text = "Tanques"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As ListItemCollection)
            Dim autorizaciones As ListItem = Me.__BuildControl__control3()
            __ctrl.Add(autorizaciones)
            Dim impresiones As ListItem = Me.__BuildControl__control4()
            __ctrl.Add(impresiones)
            Dim controlVolumetrico As ListItem = Me.__BuildControl__control5()
            __ctrl.Add(controlVolumetrico)
            Dim tanques As ListItem = Me.__BuildControl__control6()
            __ctrl.Add(tanques)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCPrograma() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.CPrograma = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CPrograma"
            Me.__BuildControl__control2(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCDescripcion() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CDescripcion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CDescripcion"
            ctrl.MaxLength = 40
            ctrl.Width = New Unit(400, UnitType.Pixel)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlVNumArtFact() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.VNumArtFact = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "VNumArtFact"
            ctrl.ControlToValidate = "CDescripcion"
            ctrl.ErrorMessage = "*"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCFechaCreacion() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CFechaCreacion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CFechaCreacion"
            ctrl.MaxLength = 30
            ctrl.Enabled = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "0"
            item.Text = "Una Vez"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "1"
            item.Text = "Hora"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "2"
            item.Text = "Diaria"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "3"
            item.Text = "Semanal"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "4"
            item.Text = "Mensual"
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(ByVal __ctrl As ListItemCollection)
            Dim unaVez As ListItem = Me.__BuildControl__control8()
            __ctrl.Add(unaVez)
            Dim hora As ListItem = Me.__BuildControl__control9()
            __ctrl.Add(hora)
            Dim diaria As ListItem = Me.__BuildControl__control10()
            __ctrl.Add(diaria)
            Dim semanal As ListItem = Me.__BuildControl__control11()
            __ctrl.Add(semanal)
            Dim mensual As ListItem = Me.__BuildControl__control12()
            __ctrl.Add(mensual)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCRepeticion() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.CRepeticion = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "CRepeticion"
            Me.__BuildControl__control7(ctrl.Items)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCIntervaloRep() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.CIntervaloRep = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0; TEXT-ALIGN: right")
            ctrl.ID = "CIntervaloRep"
            ctrl.MaxLength = 3
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRequiredfieldvalidator1() As RequiredFieldValidator
            Dim ctrl As RequiredFieldValidator = New RequiredFieldValidator()
            Me.Requiredfieldvalidator1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "Requiredfieldvalidator1"
            ctrl.ErrorMessage = "*"
            ctrl.ControlToValidate = "CIntervaloRep"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLResultadoUP() As Label
            Dim ctrl As Label = New Label()
            Me.LResultadoUP = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LResultadoUP"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLFechaUP() As Label
            Dim ctrl As Label = New Label()
            Me.LFechaUP = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LFechaUP"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlLDescripcionUP() As Label
            Dim ctrl As Label = New Label()
            Me.LDescripcionUP = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LDescripcionUP"
            ctrl.Font.Bold = True
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnSuspender() As Button
            Dim ctrl As Button = New Button()
            Me.BtnSuspender = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "Z-INDEX: 0")
            ctrl.ID = "BtnSuspender"
            ctrl.Text = "Cancelar Proceso"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnAceptar() As Button
            Dim ctrl As Button = New Button()
            Me.BtnAceptar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnAceptar"
            ctrl.Width = New Unit(70, UnitType.Pixel)
            ctrl.Text = "Aceptar"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBtnCancelar() As Button
            Dim ctrl As Button = New Button()
            Me.BtnCancelar = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BtnCancelar"
            ctrl.Width = New Unit(70, UnitType.Pixel)
            ctrl.Text = "Salir"
            ctrl.CausesValidation = False
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            Me.forma = ctrl
            ctrl.ID = "forma"
            ctrl.Name = "forma"
            CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim idenvalidarControl As HtmlInputHidden = Me.__BuildControlidenvalidar()
            parser.AddParsedSubObject(idenvalidarControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim idenvalidar2Control As HtmlInputHidden = Me.__BuildControlidenvalidar2()
            parser.AddParsedSubObject(idenvalidar2Control)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim adaptadorControl As HtmlInputHidden = Me.__BuildControladaptador()
            parser.AddParsedSubObject(adaptadorControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim opcionControl As HtmlInputHidden = Me.__BuildControlopcion()
            parser.AddParsedSubObject(opcionControl)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1003, True))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
            Dim tituloControl As Label = Me.__BuildControlTitulo()
            parser.AddParsedSubObject(tituloControl)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim numProcesoControl As TextBox = Me.__BuildControlCNumProceso()
            parser.AddParsedSubObject(numProcesoControl)
            Dim numUsuarioControl As TextBox = Me.__BuildControlCNumUsuario()
            parser.AddParsedSubObject(numUsuarioControl)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaSecVerde"" cellSpacing=""0"" align=""center"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#006600"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""80%""></td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""20%"">Usuario:" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim usuarioControl As Label = Me.__BuildControlLUsuario()
            parser.AddParsedSubObject(usuarioControl)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<table class=""TablaAncha"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""107"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Proceso</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim procesoControl As TextBox = Me.__BuildControlCProceso()
            parser.AddParsedSubObject(procesoControl)
            Dim formatoFacturaValidator As RequiredFieldValidator = Me.__BuildControlVFormatoFactura()
            parser.AddParsedSubObject(formatoFacturaValidator)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""131"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Programa</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim programaControl As DropDownList = Me.__BuildControlCPrograma()
            parser.AddParsedSubObject(programaControl)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""107"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Descripcion</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim descripcionControl As TextBox = Me.__BuildControlCDescripcion()
            parser.AddParsedSubObject(descripcionControl)
            Dim numArtFactValidator As RequiredFieldValidator = Me.__BuildControlVNumArtFact()
            parser.AddParsedSubObject(numArtFactValidator)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""131"">Fecha Creacion</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim fechaCreacionControl As TextBox = Me.__BuildControlCFechaCreacion()
            parser.AddParsedSubObject(fechaCreacionControl)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""107"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "Repeticion</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim repeticionControl As DropDownList = Me.__BuildControlCRepeticion()
            parser.AddParsedSubObject(repeticionControl)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""2""></td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""107"">Intervalo Rep</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim intervaloRepControl As TextBox = Me.__BuildControlCIntervaloRep()
            parser.AddParsedSubObject(intervaloRepControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim intervaloRepValidator As RequiredFieldValidator = Me.__BuildControlRequiredfieldvalidator1()
            parser.AddParsedSubObject(intervaloRepValidator)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1003, 401, True))
            Dim resultadoUPControl As Label = Me.__BuildControlLResultadoUP()
            parser.AddParsedSubObject(resultadoUPControl)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Fecha</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim fechaUPControl As Label = Me.__BuildControlLFechaUP()
            parser.AddParsedSubObject(fechaUPControl)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>Descripcion</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim descripcionUPControl As Label = Me.__BuildControlLDescripcionUP()
            parser.AddParsedSubObject(descripcionUPControl)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""107""></td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim suspenderButton As Button = Me.__BuildControlBtnSuspender()
            parser.AddParsedSubObject(suspenderButton)
            parser.AddParsedSubObject(New LiteralControl("</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">"))
            Dim aceptarButton As Button = Me.__BuildControlBtnAceptar()
            parser.AddParsedSubObject(aceptarButton)
            parser.AddParsedSubObject(New LiteralControl("&nbsp;" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim cancelarButton As Button = Me.__BuildControlBtnCancelar()
            parser.AddParsedSubObject(cancelarButton)
            parser.AddParsedSubObject(New LiteralControl("&nbsp;</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & "</table>" &
                vbCrLf & vbTab & vbTab))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_configuracion_procesos_proceso_aspx)
            Me.InitializeCulture()
            Dim mensajeControl As BunnyBear.msgBox = Me.__BuildControlMensaje()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(mensajeControl)
            Dim formaControl As HtmlForm = Me.__BuildControlforma()
            parser.AddParsedSubObject(formaControl)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 1404, 431, True)
            Dim bandera130 As Boolean
            Dim bandera137 As Boolean
            Dim consulta As SqlCommand
            Dim conexion As SqlConnection
            Dim bandera91 As Boolean
            Dim bandera114 As Boolean
            Dim bandera113 As Boolean
            Dim bandera12 As Boolean
            Dim bandera111 As Boolean
            Dim identificador As String = CStr(Session("idenvalidar"))
            conexion = Nothing
            consulta = New SqlCommand()
            Dim bandera61 As Boolean
            Dim bandera69 As Boolean
            Dim bandera107 As Boolean
            Dim rsopciones As SqlDataReader = Nothing
            Dim bandera57 As Boolean
            Dim bandera59 As Boolean
            Dim bandera63 As Boolean
            Dim opciones As String
            Dim cn As String = CStr(Application("Conexion"))
            opciones = ""
            bandera12 = False
            Dim bandera112 As Boolean
            Dim bandera95 As Boolean = False
            bandera111 = False
            bandera112 = False
            bandera113 = False
            bandera114 = False
            bandera91 = False
            bandera107 = False
            bandera57 = False
            bandera59 = False
            bandera61 = False
            bandera63 = False
            bandera137 = False
            bandera130 = False
            Dim bandera131 As Boolean = False
            bandera69 = False

            conexion = New SqlConnection(cn)
            Try
            conexion.Open()
            consulta.Connection = conexion
            opciones = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            consulta.CommandText = opciones
            consulta.Parameters.AddWithValue("@identificador", If(identificador, ""))
            rsopciones = consulta.ExecuteReader()

            While rsopciones.Read()
                Select Case If(Convert.IsDBNull(rsopciones("opcion")), "", rsopciones("opcion"))
                    Case "12"
                        bandera12 = True
                    Case "69"
                        bandera69 = True
                    Case "95"
                        bandera95 = True
                    Case "91"
                        bandera91 = True
                    Case "111"
                        bandera111 = True
                    Case "112"
                        bandera112 = True
                    Case "113"
                        bandera113 = True
                    Case "114"
                        bandera114 = True
                    Case "57"
                        bandera57 = True
                    Case "59"
                        bandera59 = True
                    Case "61"
                        bandera61 = True
                    Case "63"
                        bandera63 = True
                    Case "137"
                        bandera137 = True
                    Case "130"
                        bandera130 = True
                    Case "131"
                        bandera131 = True
                    Case "107"
                        bandera107 = True
                End Select
            End While

            Finally
                If rsopciones IsNot Nothing Then rsopciones.Close()
                conexion.Close()
            End Try

            Me.WriteUTF8ResourceString(__w, 1835, 2017, True)
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
            If bandera91 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
            End If
            If bandera63 Then
                __w.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
            If bandera91 Then
                __w.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
            End If
            If bandera137 Then
                __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 3852, 1846, True)

            ' LINKS DE CENTROS
            If bandera113 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
            End If
            If bandera111 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
            End If
            If bandera114 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
            End If
            If bandera113 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
            End If
            If bandera113 Or bandera111 Or bandera114 Then
                __w.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
            End If
            ' FIN LINKS DE CENTROS
            Me.WriteUTF8ResourceString(__w, 5698, 736, True)

            If bandera95 Then
                __w.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
            End If
            If bandera12 Then
                __w.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
            End If
            If bandera112 Then
                Me.WriteUTF8ResourceString(__w, 6434, 567, True)
            End If
            If bandera91 Then
                Me.WriteUTF8ResourceString(__w, 7001, 321, True)
            End If
            If bandera107 Then
                __w.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf &
                    "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</script>")
            Me.WriteUTF8ResourceString(__w, 7322, 1140, False)
            __w.Write(vbCrLf & vbTab & vbTab & "<script>" &
                vbCrLf & vbTab & vbTab & "function subm()" &
                vbCrLf & vbTab & vbTab & "{" &
                vbCrLf & vbTab & vbTab & vbTab &
                vbCrLf & vbTab & vbTab & "}" &
                vbCrLf & vbTab & vbTab & "</script>" &
                vbCrLf & vbTab & "</head>" &
                vbCrLf & vbTab & "<body>" &
                vbCrLf & vbTab & vbTab)
            __w.Write("<script>" & vbCrLf &
                "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf &
                "</script>" & vbCrLf &
                "<font size=""4"">")
            If UCase(Application("BD")) <> "SELVOTO" Then
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            __w.Write("</font>" & vbCrLf)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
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
            Return -778822791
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
