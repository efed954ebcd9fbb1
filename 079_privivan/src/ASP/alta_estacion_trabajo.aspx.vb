' Builds and renders a page for registering a work station: a form with hidden fields, an
' identifier box with a Leer button, two series drop-downs, a description box with a required
' check and a pattern check, a Num. Es. drop-down, and Aceptar and Cancelar buttons.
' FrameworkInitialize calls BuildControlTree, which assembles the form from the BuildControl
' functions and installs RenderContenido as the page's render delegate. At render time
' RenderContenido reads the session user's authorized options from the database and writes a
' JavaScript menu whose entries depend on them. It then renders the form and a script that focuses
' the identifier box.
Imports privivan
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
''' <summary>
''' Page class that takes its control fields and behavior from alta_estacion_trabajo.
''' IRequiresSessionState gives it session state, which RenderContenido needs to read
''' Session("idenvalidar").
''' </summary>
Public Class gasolinera_configuracion_estaciontrabajo_alta_estacion_trabajo_aspx
	Inherits privivan.alta_estacion_trabajo
	Implements System.Web.SessionState.IRequiresSessionState
	Implements IHttpAsyncHandler

	''' <summary>
	''' These fields are shared by all instances of the page. The first constructor to run fills
	''' them, so the dependency list is built once per application domain rather than once per
	''' request.
	''' </summary>
	Private Shared initialized As Boolean
	Private Shared stringResource As Object
	Private Shared fileDependencies As Object

	''' <summary>
	''' Sets the app-relative path, builds the shared dependency list on first use, and then, on
	''' every instance, turns on ASP compatibility mode and sets the script timeout, which ASP.NET
	''' counts in seconds.
	''' </summary>
	Public Sub New()
		Me.AppRelativeVirtualPath = "~/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx"
		If Not initialized Then
			stringResource = Nothing
			' Lists the files whose change invalidates this page. The list is wrapped once here,
			' and FrameworkInitialize adds it again to each instance.
			Dim dependencias As String() = New String() { _
				"~/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx", _
				"~/comunes/sql.aspx", _
				"~/comunes/sql.aspx.vb", _
				"~/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx.vb", _
				"~/comunes/menu_arriba_configuracion.aspx", _
				"~/comunes/arriba.asp", _
				"~/comunes/idents.asp"}
			fileDependencies = Me.GetWrappedFileDependencies(dependencias)
			initialized = True
		End If
		Server.ScriptTimeout = 30000000
		AspCompatMode = True
	End Sub

	''' <summary>
	''' Returning False turns off name-based auto-wiring of page events such as Page_Load, so any
	''' event handler has to be attached explicitly.
	''' </summary>
	Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
		Get
			Return False
		End Get
	End Property

	''' <summary>
	''' Each BuildControl function creates one control, stores it in the inherited field of the same
	''' name so the base class code can reach it, and sets its ID. The IDs must stay as they are:
	''' validators find their targets by ID, and the closing script finds CIdentificador by name.
	''' </summary>
	Private Function BuildControlIdenvalidar() As HtmlInputHidden
		Dim ctl As New HtmlInputHidden()
		idenvalidar = ctl
		CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
		ctl.ID = "idenvalidar"
		ctl.Name = "idenvalidar"
		Return ctl
	End Function

	Private Function BuildControlIdenvalidar2() As HtmlInputHidden
		Dim ctl As New HtmlInputHidden()
		idenvalidar2 = ctl
		CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
		ctl.ID = "idenvalidar2"
		ctl.Name = "idenvalidar2"
		Return ctl
	End Function

	Private Function BuildControlAdaptador() As HtmlInputHidden
		Dim ctl As New HtmlInputHidden()
		adaptador = ctl
		CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
		ctl.ID = "adaptador"
		ctl.Name = "adaptador"
		Return ctl
	End Function

	Private Function BuildControlOpcion() As HtmlInputHidden
		Dim ctl As New HtmlInputHidden()
		opcion = ctl
		CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
		ctl.ID = "opcion"
		ctl.Name = "opcion"
		Return ctl
	End Function

	Private Function BuildControlTitulo() As Label
		Dim ctl As New Label()
		Titulo = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "Titulo"
		' The parsed literal becomes the label's starting text, so the title shows unless server
		' code replaces it.
		CType(ctl, IParserAccessor).AddParsedSubObject(New LiteralControl(" Alta  Estacion de Trabajo"))
		Return ctl
	End Function

	Private Function BuildControlCNumUsuario() As TextBox
		Dim ctl As New TextBox()
		CNumUsuario = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "CNumUsuario"
		' Because Visible is False, the box is never sent to the browser. Its value survives
		' postbacks only through view state on the server.
		ctl.Visible = False
		ctl.Columns = 1
		Return ctl
	End Function

	Private Function BuildControlLUsuario() As Label
		Dim ctl As New Label()
		LUsuario = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "LUsuario"
		ctl.CssClass = "Labels"
		' The label shows Undefined until server code sets its text.
		CType(ctl, IParserAccessor).AddParsedSubObject(New LiteralControl("Undefined"))
		Return ctl
	End Function

	Private Function BuildControlCIdentificador() As TextBox
		Dim ctl As New TextBox()
		CIdentificador = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "CIdentificador"
		' MaxLength 16 becomes the maxlength attribute, so the limit is enforced only in the
		' browser; the server still accepts whatever is posted.
		ctl.MaxLength = 16
		Return ctl
	End Function

	Private Function BuildControlVIdentificador() As RequiredFieldValidator
		Dim ctl As New RequiredFieldValidator()
		VIdentificador = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "VIdentificador"
		' Puts an asterisk beside the box when CIdentificador is empty on a postback that
		' validates.
		ctl.ErrorMessage = "*"
		ctl.ControlToValidate = "CIdentificador"
		Return ctl
	End Function

	Private Function BuildControlBtnLeer() As Button
		Dim ctl As New Button()
		BtnLeer = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "BtnLeer"
		ctl.Text = "Leer"
		' With CausesValidation False, Leer can post back even while the required fields are
		' empty.
		ctl.CausesValidation = False
		Return ctl
	End Function

	Private Function BuildControlCSerie1() As DropDownList
		Dim ctl As New DropDownList()
		CSerie1 = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "CSerie1"
		' AutoPostBack submits the form as soon as the selection changes.
		' DropDownList.CausesValidation defaults to False, so these postbacks skip the validators.
		ctl.AutoPostBack = True
		Return ctl
	End Function

	Private Function BuildControlCDescripcion() As TextBox
		Dim ctl As New TextBox()
		CDescripcion = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "CDescripcion"
		' Like CIdentificador, the 30-character limit on the description is enforced only in the
		' browser.
		ctl.MaxLength = 30
		Return ctl
	End Function

	Private Function BuildControlVDescripcion() As RequiredFieldValidator
		Dim ctl As New RequiredFieldValidator()
		VDescripcion = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "VDescripcion"
		ctl.ErrorMessage = "*"
		ctl.ControlToValidate = "CDescripcion"
		Return ctl
	End Function

	Private Function BuildControlREDescripcion() As RegularExpressionValidator
		Dim ctl As New RegularExpressionValidator()
		REDescripcion = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "REDescripcion"
		ctl.ErrorMessage = "Error"
		ctl.ControlToValidate = "CDescripcion"
		' The validator must match the whole value. The pattern allows letters including ñ and the
		' accented vowels, digits, whitespace, underscore, dot, hyphen and #. For example, "Taller
		' #2" passes and "A&B" fails on the &. An empty box is not checked here; VDescripcion
		' catches it instead.
		ctl.ValidationExpression = "[[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#0-9\d\s]*"
		Return ctl
	End Function

	Private Function BuildControlCSerie2() As DropDownList
		Dim ctl As New DropDownList()
		CSerie2 = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "CSerie2"
		ctl.AutoPostBack = True
		Return ctl
	End Function

	Private Function BuildControlCNumEs() As DropDownList
		Dim ctl As New DropDownList()
		CNumEs = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "CNumEs"
		ctl.AutoPostBack = True
		Return ctl
	End Function

	Private Function BuildControlBtnAceptar() As Button
		Dim ctl As New Button()
		BtnAceptar = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "BtnAceptar"
		ctl.Text = "Aceptar"
		Return ctl
	End Function

	Private Function BuildControlBtnCancelar() As Button
		Dim ctl As New Button()
		BtnCancelar = ctl
		ctl.ApplyStyleSheetSkin(Me)
		ctl.ID = "BtnCancelar"
		' Gives the Cancelar button a fixed width of 70 pixels.
		ctl.Width = New Unit(70.0R, UnitType.Pixel)
		ctl.Text = "Cancelar"
		' Cancelar skips validation, so it works even when the required fields are empty.
		ctl.CausesValidation = False
		Return ctl
	End Function

	''' <summary>
	''' Builds the form's children in document order: hidden fields, title row, hidden user-number
	''' box, user row, identifier row, series, description with both validators, Num. Es., and the
	''' buttons. Literal controls carry the table markup in between. Resource-based literals pull
	''' larger static blocks from the page's string resource by offset and length.
	''' </summary>
	Private Function BuildControlForma() As HtmlForm
		Dim ctl As New HtmlForm()
		forma = ctl
		ctl.ID = "forma"
		ctl.Name = "forma"
		' The onsubmit handler calls subm(), which RenderContenido defines in the page head; if
		' either name changes, the call fails in the browser.
		CType(ctl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
		Dim parser As IParserAccessor = ctl
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
		parser.AddParsedSubObject(BuildControlIdenvalidar())
		parser.AddParsedSubObject(New LiteralControl(vbCrLf))
		parser.AddParsedSubObject(BuildControlIdenvalidar2())
		parser.AddParsedSubObject(New LiteralControl(vbCrLf))
		parser.AddParsedSubObject(BuildControlAdaptador())
		parser.AddParsedSubObject(New LiteralControl(vbCrLf))
		parser.AddParsedSubObject(BuildControlOpcion())
		parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18417, 1003, True))
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">"))
		parser.AddParsedSubObject(BuildControlTitulo())
		parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab)))
		parser.AddParsedSubObject(BuildControlCNumUsuario())
		parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td></td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab)))
		parser.AddParsedSubObject(BuildControlLUsuario())
		parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19420, 574, True))
		parser.AddParsedSubObject(BuildControlCIdentificador())
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(18, vbTab)))
		parser.AddParsedSubObject(BuildControlVIdentificador())
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(18, vbTab)))
		parser.AddParsedSubObject(BuildControlBtnLeer())
		parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(17, vbTab) & "<td>Serie&nbsp;Facturas 1</td>" & vbCrLf & StrDup(17, vbTab) & "<td>" & vbCrLf & StrDup(18, vbTab)))
		parser.AddParsedSubObject(BuildControlCSerie1())
		parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(16, vbTab) & "</tr>" & vbCrLf & StrDup(16, vbTab) & "<tr>" & vbCrLf & StrDup(17, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(17, vbTab) & "<td>" & vbCrLf & StrDup(18, vbTab)))
		parser.AddParsedSubObject(BuildControlCDescripcion())
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(18, vbTab)))
		parser.AddParsedSubObject(BuildControlVDescripcion())
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(18, vbTab)))
		parser.AddParsedSubObject(BuildControlREDescripcion())
		parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(17, vbTab) & "<td>Serie&nbsp;Facturas 2</td>" & vbCrLf & StrDup(17, vbTab) & "<td>" & vbCrLf & StrDup(18, vbTab)))
		parser.AddParsedSubObject(BuildControlCSerie2())
		parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(16, vbTab) & "</tr>" & vbCrLf & StrDup(16, vbTab) & "<tr>" & vbCrLf & StrDup(17, vbTab) & "<td>" & vbCrLf & StrDup(18, vbTab) & "Num. Es." & vbCrLf & StrDup(17, vbTab) & "</td>" & vbCrLf & StrDup(17, vbTab) & "<td>" & vbCrLf & StrDup(18, vbTab)))
		parser.AddParsedSubObject(BuildControlCNumEs())
		parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19994, 406, True))
		parser.AddParsedSubObject(BuildControlBtnAceptar())
		parser.AddParsedSubObject(New LiteralControl("&nbsp;" & vbCrLf & StrDup(18, vbTab)))
		parser.AddParsedSubObject(BuildControlBtnCancelar())
		parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20400, 443, True))
		Return ctl
	End Function

	''' <summary>
	''' InitializeCulture runs before any control is built. The form is the only child added to the
	''' page here, which is why RenderContenido renders Controls(0).
	''' </summary>
	Private Sub BuildControlTree(ByVal pagina As gasolinera_configuracion_estaciontrabajo_alta_estacion_trabajo_aspx)
		InitializeCulture()
		Dim formulario As HtmlForm = BuildControlForma()
		CType(pagina, IParserAccessor).AddParsedSubObject(formulario)
		' Replaces normal child rendering, so RenderContenido produces all of the page's output.
		pagina.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderContenido))
	End Sub

	''' <summary>
	''' Writes the head, the permission-based menu script, the header text, the form and the focus
	''' script, in that order. The database lookup happens during rendering, so a failure there
	''' stops the page partway through writing.
	''' </summary>
	Private Sub RenderContenido(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
		Me.WriteUTF8ResourceString(writer, 20843, 431, True)
		'========================================================================================================================================
		Dim opcion69, opcion12, opcion95, opcion91, opcion111, opcion112 As Boolean
		Dim opcion113, opcion114, opcion57, opcion59, opcion61, opcion63 As Boolean
		Dim opcion137, opcion130, opcion131, opcion107 As Boolean
		Dim iden, iden_user As String
		Dim comm As New SqlCommand
		Dim conn As SqlConnection = Nothing
		Dim rs As SqlDataReader = Nothing
		Dim consulta As String
		Dim ConBd As String
		'**************** DATOS DE CONEXION ***************************
		ConBd = Application.Item("Conexion")
		'******************************************************
		consulta = ""
		iden = ""
		' Reads the identifier stored in the session. If it is Nothing, the query runs with an
		' empty identifier, usually finds no rows, leaves every flag False, and the menu then
		' shows only its unconditional entries.
		iden_user = Session("idenvalidar")
		opcion12 = False
		opcion69 = False
		opcion95 = False
		opcion91 = False
		opcion111 = False
		opcion112 = False
		opcion113 = False
		opcion114 = False
		opcion57 = False
		opcion59 = False
		opcion61 = False
		opcion63 = False
		opcion137 = False
		opcion130 = False
		opcion131 = False
		opcion107 = False
		Try
		conn = New SqlConnection(ConBd)
		conn.Open()
		comm.Connection = conn
		' The left outer join keeps the user row even when the user has no authorized options,
		' producing one row per option. A user with no options yields a single row whose opcion
		' column is NULL.
		consulta = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
		comm.CommandText = consulta
		comm.Parameters.AddWithValue("@identificador", If(iden_user, ""))
		rs = comm.ExecuteReader()
		While rs.Read
			' A NULL option becomes an empty string and matches no case. Codes not listed here are
			' ignored, and a repeated code just sets the same flag again.
			Select Case If(IsDBNull(rs("opcion")), "", rs("opcion"))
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
			' The Finally block closes the reader before the connection and disposes the command
			' even if opening or the query fails; any exception still propagates and the rest of
			' the page is not written.
			If rs IsNot Nothing Then rs.Close()
			If conn IsNot Nothing Then conn.Close()
			comm.Dispose()
		End Try
		Me.WriteUTF8ResourceString(writer, 21274, 2017, True)
		' Opens the menu script block after loading the menu script. Every aI call below has to be
		' written before the closing tag at the end of this block.
		writer.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
		' opcion91 gates both the Configuracion and Facturacion top-level entries and the resource
		' chunk written further down.
		If opcion91 Then
			writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
		End If
		If opcion63 Then
			writer.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
		End If
		' This top-level entry is written for every user, whatever their options.
		writer.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
		If opcion91 Then
			writer.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
		End If
		If opcion137 Then
			writer.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
		End If
		Me.WriteUTF8ResourceString(writer, 23291, 1846, True)
		If opcion113 Then
			' Alta is shown only to users with option 113.
			writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
		End If
		If opcion111 Then
			writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
		End If
		If opcion114 Then
			writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
		End If
		' opcion113 gates both Alta and Modificacion.
		If opcion113 Then
			writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
		End If
		' This entry appears when any of the three centre options is granted. For example, a user
		' with only option 114 sees Consulta and Usuarios Remotos but not Alta, Baja or
		' Modificacion.
		If opcion113 Or opcion111 Or opcion114 Then
			writer.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
		End If
		Me.WriteUTF8ResourceString(writer, 25137, 736, True)
		If opcion95 Then
			writer.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
		End If
		If opcion12 Then
			writer.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
		End If
		If opcion112 Then
			' Option 112 adds a block taken from the string resource rather than literal menu
			' text.
			Me.WriteUTF8ResourceString(writer, 25873, 567, True)
		End If
		If opcion91 Then
			Me.WriteUTF8ResourceString(writer, 26440, 321, True)
		End If
		If opcion107 Then
			' Option 107 adds two billing entries at once.
			writer.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
		End If
		' Closes the script block opened earlier; menu entries written after this point would land
		' outside the script.
		writer.Write(vbCrLf & "</script>")
		Me.WriteUTF8ResourceString(writer, 26761, 1140, False)
		' Defines subm() with an empty body, so the form's onsubmit handler runs without effect
		' and submission goes ahead.
		writer.Write(vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & StrDup(3, vbTab) & vbCrLf & StrDup(2, vbTab) & "}" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
		writer.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
		' UCase makes the comparison case-insensitive. For any other database name, that name is
		' printed under the header.
		If UCase(Application("BD")) <> "SELVOTO" Then
			Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
		End If
		writer.Write("</font>" & vbCrLf)
		writer.Write(vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab))
		' Renders the form built in BuildControlTree. It has to come before the focus script
		' below, which expects CIdentificador to exist in the page.
		parameterContainer.Controls(0).RenderControl(writer)
		' Moves keyboard focus to the identifier box when the page loads, then closes the
		' document.
		writer.Write(vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(3, vbTab) & "document.forma.CIdentificador.focus();" & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
	End Sub

	''' <summary>
	''' Order matters here: the string-resource pointer is set before BuildControlTree creates the
	''' resource-based literals. ValidateInput then turns on request validation, so
	''' dangerous-looking posted values raise an error when they are read.
	''' </summary>
	Protected Overrides Sub FrameworkInitialize()
		MyBase.FrameworkInitialize()
		Me.SetStringResourcePointer(stringResource, 0)
		BuildControlTree(Me)
		AddWrappedFileDependencies(fileDependencies)
		Request.ValidateInput()
	End Sub

	Public Overrides Function GetTypeHashCode() As Integer
		Return -1663594570
	End Function

	''' <summary>
	''' Async entry point that passes the request to the page's async pipeline. EndProcessRequest
	''' must receive the IAsyncResult returned here.
	''' </summary>
	Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
		Return AsyncPageBeginProcessRequest(context, cb, data)
	End Function

	Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
		AsyncPageEndProcessRequest(ar)
	End Sub

	''' <summary>
	''' Synchronous entry point that forwards directly to the base page.
	''' </summary>
	Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
		MyBase.ProcessRequest(context)
	End Sub
End Class
End Namespace
