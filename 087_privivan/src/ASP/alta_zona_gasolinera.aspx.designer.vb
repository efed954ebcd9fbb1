Option Explicit On

Imports privivan
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class gasolinera_configuracion_zonasgasolinera_alta_zona_gasolinera_aspx
    Inherits privivan.alta_zona_gasolinera
    Implements System.Web.IHttpAsyncHandler

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/gasolinera/configuracion/zonasgasolinera/alta_zona_gasolinera.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencias(5) As String
            dependencias(0) = "~/gasolinera/configuracion/zonasgasolinera/alta_zona_gasolinera.aspx"
            dependencias(1) = "~/comunes/sql.aspx"
            dependencias(2) = "~/comunes/sql.aspx.vb"
            dependencias(3) = "~/gasolinera/configuracion/zonasgasolinera/alta_zona_gasolinera.aspx.vb"
            dependencias(4) = "~/comunes/menu_arriba_configuracion.aspx"
            dependencias(5) = "~/comunes/idents.asp"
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

    <DebuggerNonUserCode()> _
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        idenvalidar = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar"
        ctrl.Name = "idenvalidar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        idenvalidar2 = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "idenvalidar2"
        ctrl.Name = "idenvalidar2"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        adaptador = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "adaptador"
        ctrl.Name = "adaptador"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        opcion = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "opcion"
        ctrl.Name = "opcion"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlTitulo() As Label
        Dim ctrl As New Label()
        Titulo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Titulo"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(" Alta Zona de Gasolinera"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim ctrl As New TextBox()
        CNumUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumUsuario"
        ctrl.Columns = 1
        ctrl.Visible = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlLUsuario() As Label
        Dim ctrl As New Label()
        LUsuario = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LUsuario"
        ctrl.CssClass = "Labels"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlCNumZonaGasolinera() As TextBox
        Dim ctrl As New TextBox()
        CNumZonaGasolinera = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumZonaGasolinera"
        ctrl.Columns = 40
        ctrl.MaxLength = 60
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlVNumZonaGasolinera() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VNumZonaGasolinera = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VNumZonaGasolinera"
        ctrl.ControlToValidate = "CNumZonaGasolinera"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlRENumZonaGasolinera() As RangeValidator
        Dim ctrl As New RangeValidator()
        RENumZonaGasolinera = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RENumZonaGasolinera"
        ctrl.ControlToValidate = "CNumZonaGasolinera"
        ctrl.ErrorMessage = "Error"
        ctrl.MaximumValue = "100"
        ctrl.MinimumValue = "1"
        ctrl.Type = ValidationDataType.Integer
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlCNumEs() As DropDownList
        Dim ctrl As New DropDownList()
        CNumEs = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumEs"
        ctrl.DataValueField = "NumEs"
        ctrl.DataTextField = "Siglas"
        ctrl.AutoPostBack = True
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlVNumEs() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VNumEs = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VNumEs"
        ctrl.ControlToValidate = "CNumEs"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlCDescripcion() As TextBox
        Dim ctrl As New TextBox()
        CDescripcion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CDescripcion"
        ctrl.Columns = 40
        ctrl.MaxLength = 20
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlVDescripcion() As RequiredFieldValidator
        Dim ctrl As New RequiredFieldValidator()
        VDescripcion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "VDescripcion"
        ctrl.ControlToValidate = "CDescripcion"
        ctrl.ErrorMessage = "*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlREDescripcion() As RegularExpressionValidator
        Dim ctrl As New RegularExpressionValidator()
        REDescripcion = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "REDescripcion"
        ctrl.ControlToValidate = "CDescripcion"
        ctrl.ErrorMessage = "Error"
        ctrl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlCNumExhibidorProductos() As DropDownList
        Dim ctrl As New DropDownList()
        CNumExhibidorProductos = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CNumExhibidorProductos"
        ctrl.DataValueField = "NumExhibidorProductos"
        ctrl.DataTextField = "Descripcion"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlBtnPosicionesAgregadas() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        BtnPosicionesAgregadas = ctrl
        ctrl.ID = "BtnPosicionesAgregadas"
        CType(ctrl, IAttributeAccessor).SetAttribute("onclick", "ver('T1',5);")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Value = "Posiciones Agregadas"
        ctrl.Name = "BtnPosicionesAgregadas"
        CType(ctrl, IAttributeAccessor).SetAttribute("CssClass", "BtnTransparente")
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlBtnAceptar() As Button
        Dim ctrl As New Button()
        BtnAceptar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnAceptar"
        ctrl.Width = New Unit(70.0R, UnitType.Pixel)
        ctrl.Text = "Aceptar"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlBtnCancelar() As Button
        Dim ctrl As New Button()
        BtnCancelar = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BtnCancelar"
        ctrl.Width = New Unit(70.0R, UnitType.Pixel)
        ctrl.Text = "Cancelar"
        ctrl.CausesValidation = False
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlPosicionesDisp() As HtmlSelect
        Dim ctrl As New HtmlSelect()
        PosicionesDisp = ctrl
        ctrl.ID = "PosicionesDisp"
        ctrl.Multiple = True
        ctrl.Size = 15
        ctrl.Name = "PosicionesDisp"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlPosicionesAut() As HtmlSelect
        Dim ctrl As New HtmlSelect()
        PosicionesAut = ctrl
        ctrl.ID = "PosicionesAut"
        ctrl.Multiple = True
        ctrl.Size = 15
        ctrl.Name = "PosicionesAut"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlforma() As HtmlForm
        Dim ctrl As New HtmlForm()
        forma = ctrl
        ctrl.ID = "forma"
        ctrl.Name = "forma"
        CType(ctrl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
        Dim ctrlIdenvalidar As HtmlInputHidden
        Dim ctrlRENumZonaGasolinera As RangeValidator
        Dim ctrlCNumEs As DropDownList
        Dim ctrlVNumEs As RequiredFieldValidator
        Dim ctrlCDescripcion As TextBox
        Dim ctrlVDescripcion As RequiredFieldValidator
        Dim ctrlREDescripcion As RegularExpressionValidator
        Dim ctrlCNumExhibidorProductos As DropDownList
        Dim ctrlBtnPosicionesAgregadas As HtmlInputButton
        Dim ctrlBtnAceptar As Button
        Dim ctrlBtnCancelar As Button
        Dim ctrlIdenvalidar2 As HtmlInputHidden
        Dim ctrlPosicionesDisp As HtmlSelect
        Dim ctrlPosicionesAut As HtmlSelect
        Dim ctrlAdaptador As HtmlInputHidden
        Dim ctrlOpcion As HtmlInputHidden
        Dim ctrlTitulo As Label
        Dim ctrlCNumUsuario As TextBox
        Dim ctrlLUsuario As Label
        Dim ctrlCNumZonaGasolinera As TextBox
        Dim ctrlVNumZonaGasolinera As RequiredFieldValidator
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
        ctrlIdenvalidar = Me.__BuildControlidenvalidar()
        parser.AddParsedSubObject(ctrlIdenvalidar)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        ctrlIdenvalidar2 = Me.__BuildControlidenvalidar2()
        parser.AddParsedSubObject(ctrlIdenvalidar2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        ctrlAdaptador = Me.__BuildControladaptador()
        parser.AddParsedSubObject(ctrlAdaptador)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        ctrlOpcion = Me.__BuildControlopcion()
        parser.AddParsedSubObject(ctrlOpcion)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19762, 1003, True))
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & _
            vbCrLf & StrDup(4, vbTab) & "<tr>" & _
            vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
        ctrlTitulo = Me.__BuildControlTitulo()
        parser.AddParsedSubObject(ctrlTitulo)
        parser.AddParsedSubObject(New LiteralControl("</td>" & _
            vbCrLf & StrDup(4, vbTab) & "</tr>" & _
            vbCrLf & StrDup(4, vbTab) & "<tr>" & _
            vbCrLf & StrDup(5, vbTab) & "<td>" & _
            vbCrLf & StrDup(6, vbTab) & "<hr>" & _
            vbCrLf & StrDup(6, vbTab)))
        ctrlCNumUsuario = Me.__BuildControlCNumUsuario()
        parser.AddParsedSubObject(ctrlCNumUsuario)
        parser.AddParsedSubObject(New LiteralControl("</td>" & _
            vbCrLf & StrDup(4, vbTab) & "<tr>" & _
            vbCrLf & StrDup(5, vbTab) & "<td>" & _
            vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & _
            vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & _
            vbCrLf & StrDup(8, vbTab) & "<td>Datos Generales</td>" & _
            vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & _
            vbCrLf & StrDup(9, vbTab)))
        ctrlLUsuario = Me.__BuildControlLUsuario()
        parser.AddParsedSubObject(ctrlLUsuario)
        parser.AddParsedSubObject(New LiteralControl("</td>" & _
            vbCrLf & StrDup(7, vbTab) & "</tr>" & _
            vbCrLf & StrDup(7, vbTab) & "<tr>" & _
            vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & _
            vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & _
            vbCrLf & StrDup(10, vbTab) & "<tr>" & _
            vbCrLf & StrDup(11, vbTab) & "<td>No. Zona Gasolinera</td>" & _
            vbCrLf & StrDup(11, vbTab) & "<td>"))
        ctrlCNumZonaGasolinera = Me.__BuildControlCNumZonaGasolinera()
        parser.AddParsedSubObject(ctrlCNumZonaGasolinera)
        ctrlVNumZonaGasolinera = Me.__BuildControlVNumZonaGasolinera()
        parser.AddParsedSubObject(ctrlVNumZonaGasolinera)
        ctrlRENumZonaGasolinera = Me.__BuildControlRENumZonaGasolinera()
        parser.AddParsedSubObject(ctrlRENumZonaGasolinera)
        parser.AddParsedSubObject(New LiteralControl("</td>" & _
            vbCrLf & StrDup(11, vbTab) & "<td>No. ES</td>" & _
            vbCrLf & StrDup(11, vbTab) & "<td>"))
        ctrlCNumEs = Me.__BuildControlCNumEs()
        parser.AddParsedSubObject(ctrlCNumEs)
        ctrlVNumEs = Me.__BuildControlVNumEs()
        parser.AddParsedSubObject(ctrlVNumEs)
        parser.AddParsedSubObject(New LiteralControl("</td>" & _
            vbCrLf & StrDup(10, vbTab) & "</tr>" & _
            vbCrLf & StrDup(10, vbTab) & "<tr>" & _
            vbCrLf & StrDup(11, vbTab) & "<td>Descripcion</td>" & _
            vbCrLf & StrDup(11, vbTab) & "<td>"))
        ctrlCDescripcion = Me.__BuildControlCDescripcion()
        parser.AddParsedSubObject(ctrlCDescripcion)
        ctrlVDescripcion = Me.__BuildControlVDescripcion()
        parser.AddParsedSubObject(ctrlVDescripcion)
        ctrlREDescripcion = Me.__BuildControlREDescripcion()
        parser.AddParsedSubObject(ctrlREDescripcion)
        parser.AddParsedSubObject(New LiteralControl("</td>" & _
            vbCrLf & StrDup(11, vbTab) & "<td>Exhibidor Productos</td>" & _
            vbCrLf & StrDup(11, vbTab) & "<td>"))
        ctrlCNumExhibidorProductos = Me.__BuildControlCNumExhibidorProductos()
        parser.AddParsedSubObject(ctrlCNumExhibidorProductos)
        parser.AddParsedSubObject(New LiteralControl("</td>" & _
            vbCrLf & StrDup(10, vbTab) & "</tr>" & _
            vbCrLf & StrDup(10, vbTab) & "<tr>" & _
            vbCrLf & StrDup(11, vbTab) & "<td colSpan=""4"">" & _
            vbCrLf & StrDup(12, vbTab) & "<hr>" & _
            vbCrLf & StrDup(11, vbTab) & "</td>" & _
            vbCrLf & StrDup(10, vbTab) & "</tr>" & _
            vbCrLf & StrDup(10, vbTab) & "<tr>" & _
            vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">"))
        ctrlBtnPosicionesAgregadas = Me.__BuildControlBtnPosicionesAgregadas()
        parser.AddParsedSubObject(ctrlBtnPosicionesAgregadas)
        parser.AddParsedSubObject(New LiteralControl("</td>" & _
            vbCrLf & StrDup(11, vbTab) & "<td align=""middle"" colSpan=""2"">"))
        ctrlBtnAceptar = Me.__BuildControlBtnAceptar()
        parser.AddParsedSubObject(ctrlBtnAceptar)
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        ctrlBtnCancelar = Me.__BuildControlBtnCancelar()
        parser.AddParsedSubObject(ctrlBtnCancelar)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20765, 2490, True))
        ctrlPosicionesDisp = Me.__BuildControlPosicionesDisp()
        parser.AddParsedSubObject(ctrlPosicionesDisp)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23255, 354, True))
        parser.AddParsedSubObject(New LiteralControl("<input type=""button"" value=""&gt;&gt;"" onclick=""mover('PosicionesDisp','PosicionesAut');"" /><input type=""button"" value=""&lt;&lt;"" onclick=""mover('PosicionesAut','PosicionesDisp');"" />"))
        ctrlPosicionesAut = Me.__BuildControlPosicionesAut()
        parser.AddParsedSubObject(ctrlPosicionesAut)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(23609, 499, True))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_configuracion_zonasgasolinera_alta_zona_gasolinera_aspx)
        Me.InitializeCulture()
        Dim ctrlForma As HtmlForm = Me.__BuildControlforma()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(ctrlForma)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(__w, 24108, 431, True)
        __w.Write("<script type=""text/javascript"">" & vbCrLf & "function mover(de, a) { var d = document.getElementById(de), b = document.getElementById(a); while (d.selectedIndex >= 0) b.appendChild(d.options[d.selectedIndex]); }" & vbCrLf & "function ver(tabla, n) { var l = [""PosicionesDisp"", ""PosicionesAut""]; for (var i = 0; i < l.length; i++) { var e = document.getElementById(l[i]); e.style.display = e.style.display == ""none"" ? """" : ""none""; } }" & vbCrLf & "function subm() { var s = document.getElementById(""PosicionesAut""); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; }" & vbCrLf & "</script>" & vbCrLf)
        Dim idenvalidar As String = CStr(Session("idenvalidar"))
        Dim Conexion As SqlConnection = Nothing
        Dim Comando As New SqlCommand
        Dim valida As SqlDataReader = Nothing
        Dim consulta As String
        Dim Conectar As String = CStr(Application("Conexion"))
        Dim cadena As String
        consulta = ""
        cadena = ""
        Dim opcion12 As Boolean
        opcion12 = False
        Dim opcion95 As Boolean = False
        Dim ALTADUSU As Boolean
        Dim opcion111 As Boolean
        Dim opcion112 As Boolean
        Dim opcion113 As Boolean
        Dim opcion114 As Boolean
        Dim opcion91 As Boolean
        Dim opcion107 As Boolean
        Dim opcion57 As Boolean
        Dim opcion59 As Boolean
        Dim opcion61 As Boolean
        Dim opcion63 As Boolean
        Dim opcion137 As Boolean
        Dim opcion130 As Boolean
        Dim opcion69 As Boolean
        ALTADUSU = False
        opcion111 = False
        opcion112 = False
        opcion113 = False
        opcion114 = False
        opcion91 = False
        opcion107 = False
        opcion57 = False
        opcion59 = False
        opcion61 = False
        opcion63 = False
        opcion137 = False
        opcion130 = False
        Dim opcion131 As Boolean = False
        opcion69 = False
        Conexion = New SqlConnection(Conectar)
        Try
        Conexion.Open()
        Comando.Connection = Conexion
        consulta = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        Comando.CommandText = consulta
        Comando.Parameters.AddWithValue("@identificador", If(idenvalidar, ""))
        valida = Comando.ExecuteReader()
        While valida.Read()
            Select Case Convert.ToString(valida("opcion"))
                Case "12"
                    opcion12 = True
                Case "69"
                    opcion69 = True
                Case "95"
                    opcion95 = True
                Case "91"
                    opcion91 = True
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
        Finally
            If valida IsNot Nothing Then valida.Close()
            Conexion.Close()
        End Try
        Me.WriteUTF8ResourceString(__w, 24539, 2017, True)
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
        Me.WriteUTF8ResourceString(__w, 26556, 1846, True)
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
        Me.WriteUTF8ResourceString(__w, 28402, 736, True)
        If opcion95 Then
            __w.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
        End If
        If opcion12 Then
            __w.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
        End If
        If opcion112 Then
            Me.WriteUTF8ResourceString(__w, 29138, 567, True)
        End If
        If opcion91 Then
            Me.WriteUTF8ResourceString(__w, 29705, 321, True)
        End If
        If opcion107 Then
            __w.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & _
                "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "</script>")
        Me.WriteUTF8ResourceString(__w, 30026, 1140, False)
        Me.WriteUTF8ResourceString(__w, 31166, 297, True)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1286892489
    End Function

    <DebuggerNonUserCode()> _
    Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return Me.AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <DebuggerNonUserCode()> _
    Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        Me.AsyncPageEndProcessRequest(ar)
    End Sub

    <DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
