Imports privivan
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()> _
    Public Class gasolinera_administracion_productos_entrada_salida_exhibidor_aspx
        Inherits privivan.entrada_salida_exhibidor
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/gasolinera/administracion/productos/entrada_salida_exhibidor.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies(6) As String
                dependencies(0) = "~/gasolinera/administracion/productos/entrada_salida_exhibidor.aspx"
                dependencies(1) = "~/comunes/sql.aspx"
                dependencies(2) = "~/comunes/sql.aspx.vb"
                dependencies(3) = "~/gasolinera/administracion/productos/entrada_salida_exhibidor.aspx.vb"
                dependencies(4) = "~/comunes/menu_arriba.aspx"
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

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlMensaje() As BunnyBear.msgBox
            Dim ctl As New BunnyBear.msgBox()
            Me.Mensaje = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "Mensaje"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim ctl As New HtmlInputHidden()
            Me.idenvalidar = ctl
            CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "idenvalidar"
            ctl.Name = "idenvalidar"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim ctl As New HtmlInputHidden()
            Me.idenvalidar2 = ctl
            CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "idenvalidar2"
            ctl.Name = "idenvalidar2"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim ctl As New HtmlInputHidden()
            Me.adaptador = ctl
            CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "adaptador"
            ctl.Name = "adaptador"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim ctl As New HtmlInputHidden()
            Me.opcion = ctl
            CType(ctl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctl.ID = "opcion"
            ctl.Name = "opcion"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlTitulo() As Label
            Dim ctl As New Label()
            Me.Titulo = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "Titulo"
            Dim parser As IParserAccessor = ctl
            parser.AddParsedSubObject(New LiteralControl(" Traspasos"))
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumUsuario() As TextBox
            Dim ctl As New TextBox()
            Me.CNumUsuario = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumUsuario"
            ctl.Visible = False
            ctl.Columns = 1
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumEs() As TextBox
            Dim ctl As New TextBox()
            Me.CNumEs = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumEs"
            ctl.Visible = False
            ctl.Columns = 1
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLUsuario() As Label
            Dim ctl As New Label()
            Me.LUsuario = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "LUsuario"
            ctl.CssClass = "Labels"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCProducto() As DropDownList
            Dim ctl As New DropDownList()
            Me.CProducto = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CProducto"
            ctl.AutoPostBack = True
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLFecha() As Label
            Dim ctl As New Label()
            Me.LFecha = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "LFecha"
            ctl.Font.Bold = True
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumExhibidorOrigen() As DropDownList
            Dim ctl As New DropDownList()
            Me.CNumExhibidorOrigen = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumExhibidorOrigen"
            ctl.AutoPostBack = True
            ctl.DataValueField = "NumExhibidorProductos"
            ctl.DataTextField = "Descripcion"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLExistenciaOrigen() As Label
            Dim ctl As New Label()
            Me.LExistenciaOrigen = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "LExistenciaOrigen"
            ctl.Font.Bold = True
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCNumExhibidorDestino() As DropDownList
            Dim ctl As New DropDownList()
            Me.CNumExhibidorDestino = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CNumExhibidorDestino"
            ctl.AutoPostBack = True
            ctl.DataValueField = "NumExhibidorProductos"
            ctl.DataTextField = "Descripcion"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlLExistenciaDestino() As Label
            Dim ctl As New Label()
            Me.LExistenciaDestino = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "LExistenciaDestino"
            ctl.Font.Bold = True
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCCantidad() As TextBox
            Dim ctl As New TextBox()
            Me.CCantidad = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CCantidad"
            CType(ctl, IAttributeAccessor).SetAttribute("style", "TEXT-ALIGN: right")
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRCreditoMaximo() As RequiredFieldValidator
            Dim ctl As New RequiredFieldValidator()
            Me.RCreditoMaximo = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "RCreditoMaximo"
            ctl.ErrorMessage = "*"
            ctl.ControlToValidate = "CCantidad"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRECantidad() As RangeValidator
            Dim ctl As New RangeValidator()
            Me.RECantidad = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "RECantidad"
            ctl.ErrorMessage = "Error"
            ctl.ControlToValidate = "CCantidad"
            ctl.MinimumValue = "0"
            ctl.Type = ValidationDataType.Double
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRECantidad2() As RangeValidator
            Dim ctl As New RangeValidator()
            Me.RECantidad2 = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "RECantidad2"
            ctl.ErrorMessage = "Numero Mayor a Cero"
            ctl.ControlToValidate = "CCantidad"
            ctl.MinimumValue = "1"
            ctl.Type = ValidationDataType.Double
            ctl.MaximumValue = "9999999999"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlCDescripcion() As TextBox
            Dim ctl As New TextBox()
            Me.CDescripcion = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "CDescripcion"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlRRazonSocial() As RequiredFieldValidator
            Dim ctl As New RequiredFieldValidator()
            Me.RRazonSocial = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "RRazonSocial"
            ctl.ErrorMessage = "*"
            ctl.ControlToValidate = "CDescripcion"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlVRazonSocial() As RegularExpressionValidator
            Dim ctl As New RegularExpressionValidator()
            Me.VRazonSocial = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "VRazonSocial"
            ctl.ErrorMessage = "Error"
            ctl.ControlToValidate = "CDescripcion"
            ctl.ValidationExpression = "([[a-zA-Z_.\-ñÑáéíóúÁÉÍÓÚ#@+0-9]*\d*\s*)*"
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnAceptar() As Button
            Dim ctl As New Button()
            Me.BtnAceptar = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "BtnAceptar"
            ctl.Text = "Aceptar"
            ctl.Width = New Unit(110.0R, UnitType.Pixel)
            CType(ctl, IAttributeAccessor).SetAttribute("style", "height: 26px")
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlBtnCancelar() As Button
            Dim ctl As New Button()
            Me.BtnCancelar = ctl
            ctl.ApplyStyleSheetSkin(Me)
            ctl.ID = "BtnCancelar"
            ctl.Text = "Cancelar"
            ctl.Width = New Unit(110.0R, UnitType.Pixel)
            Return ctl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Function __BuildControlforma() As HtmlForm
            Dim ctl As New HtmlForm()
            Me.forma = ctl
            ctl.ID = "forma"
            ctl.Name = "forma"
            CType(ctl, IAttributeAccessor).SetAttribute("onsubmit", "subm();")
            Dim parser As IParserAccessor = ctl
            parser.AddParsedSubObject(Me.__BuildControlidenvalidar())
            parser.AddParsedSubObject(Me.__BuildControlidenvalidar2())
            parser.AddParsedSubObject(Me.__BuildControladaptador())
            parser.AddParsedSubObject(Me.__BuildControlopcion())
            parser.AddParsedSubObject(Me.__BuildControlTitulo())
            parser.AddParsedSubObject(Me.__BuildControlCNumUsuario())
            parser.AddParsedSubObject(Me.__BuildControlCNumEs())
            parser.AddParsedSubObject(Me.__BuildControlLUsuario())
            parser.AddParsedSubObject(Me.__BuildControlCProducto())
            parser.AddParsedSubObject(Me.__BuildControlLFecha())
            parser.AddParsedSubObject(Me.__BuildControlCNumExhibidorOrigen())
            parser.AddParsedSubObject(Me.__BuildControlLExistenciaOrigen())
            parser.AddParsedSubObject(Me.__BuildControlCNumExhibidorDestino())
            parser.AddParsedSubObject(Me.__BuildControlLExistenciaDestino())
            parser.AddParsedSubObject(Me.__BuildControlCCantidad())
            parser.AddParsedSubObject(Me.__BuildControlRCreditoMaximo())
            parser.AddParsedSubObject(Me.__BuildControlRECantidad())
            parser.AddParsedSubObject(Me.__BuildControlRECantidad2())
            parser.AddParsedSubObject(Me.__BuildControlCDescripcion())
            parser.AddParsedSubObject(Me.__BuildControlRRazonSocial())
            parser.AddParsedSubObject(Me.__BuildControlVRazonSocial())
            parser.AddParsedSubObject(Me.__BuildControlBtnAceptar())
            parser.AddParsedSubObject(Me.__BuildControlBtnCancelar())
            ctl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Renderforma))
            Return ctl
        End Function

        Private Sub __Renderforma(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & StrDup(3, vbTab))
            If Session("InventarioFinalOrigen") <> "" Then
                __w.Write(vbCrLf & StrDup(3, vbTab) & "<script>" & vbCrLf & StrDup(3, vbTab) & "alert('")
                __w.Write(Session("InventarioFinalOrigen") & "\n" & Session("InventarioFinalDestino"))
                __w.Write("')" & vbCrLf & StrDup(3, vbTab) & "</script>" & vbCrLf & StrDup(3, vbTab))
                Session("InventarioFinalOrigen") = ""
                Session("InventarioFinalDestino") = ""
            End If
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf)
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf)
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf)
            parameterContainer.Controls(3).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 0, 1003, True)
            __w.Write(vbCrLf & StrDup(3, vbTab) & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td align=""middle"">")
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<hr>" & vbCrLf & StrDup(6, vbTab))
            parameterContainer.Controls(5).RenderControl(__w)
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td>" & vbCrLf & StrDup(6, vbTab) & "<table class=""TablaSecAzul"" cellSpacing=""0"" align=""center"">" & vbCrLf & StrDup(7, vbTab) & "<tr bgColor=""#000099"">" & vbCrLf & StrDup(8, vbTab) & "<td>Traspaso</td>" & vbCrLf & StrDup(8, vbTab) & "<td width=""20%"">Usuario:" & vbCrLf & StrDup(9, vbTab))
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(7, vbTab) & "<tr>" & vbCrLf & StrDup(8, vbTab) & "<td colSpan=""2"">" & vbCrLf & StrDup(9, vbTab) & "<table class=""TablaAncha"" id=""T1"" align=""center"">" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Producto</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Fecha</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Origen</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(10).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Existencia Origen</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Destino</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>Existencia Destino</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Cantidad</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(14).RenderControl(__w)
            parameterContainer.Controls(15).RenderControl(__w)
            parameterContainer.Controls(16).RenderControl(__w)
            parameterContainer.Controls(17).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(11, vbTab) & "<td></td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(10, vbTab) & "<tr>" & vbCrLf & StrDup(11, vbTab) & "<td>Descripcion</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(18).RenderControl(__w)
            parameterContainer.Controls(19).RenderControl(__w)
            parameterContainer.Controls(20).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1003, 385, True)
            parameterContainer.Controls(21).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(11, vbTab) & "<td>")
            parameterContainer.Controls(22).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & StrDup(10, vbTab) & "</tr>" & vbCrLf & StrDup(9, vbTab) & "</table>" & vbCrLf & StrDup(8, vbTab) & "</td>" & vbCrLf & StrDup(7, vbTab) & "</tr>" & vbCrLf & StrDup(6, vbTab) & "</table>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_administracion_productos_entrada_salida_exhibidor_aspx)
            Me.InitializeCulture()
            Dim mensajeControl As BunnyBear.msgBox = Me.__BuildControlMensaje()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(mensajeControl)
            Dim formaControl As HtmlForm = Me.__BuildControlforma()
            parser.AddParsedSubObject(formaControl)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 1388, 431, True)
            Dim identificador As String = CStr(Session("idenvalidar"))
            Dim cn As SqlConnection = Nothing
            Dim cmm As New SqlCommand()
            Dim dr As SqlDataReader = Nothing
            Dim conexion As String = CStr(Application("Conexion"))
            Dim sel As String = ""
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
            Dim bandera As Boolean = False
            Dim opcion111 As Boolean = False
            Dim opcion112 As Boolean = False
            Dim opcion113 As Boolean = False
            Dim opcion114 As Boolean = False
            Dim opcion91 As Boolean = False
            Dim opcion101 As Boolean = False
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
            Dim opcion81 As Boolean = False
            Dim opcion83 As Boolean = False
            Dim opcion85 As Boolean = False
            Dim opcion87 As Boolean = False
            Dim opcion89 As Boolean = False
            Dim opcion130 As Boolean = False
            Dim opcion131 As Boolean = False
            Dim opcion69 As Boolean = False

            cn = New SqlConnection(conexion)
            Try
            cn.Open()
            cmm.Connection = cn
            sel = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            cmm.CommandText = sel
            cmm.Parameters.AddWithValue("@identificador", If(identificador, ""))
            dr = cmm.ExecuteReader()

            Do While dr.Read()
                Select Case If(IsDBNull(dr.Item("opcion")), "", dr.Item("opcion"))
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

                        'Usuarios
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

                        'inventario
                    Case "130"
                        opcion130 = True
                    Case "131"
                        opcion131 = True
                    Case "107"
                        opcion107 = True
                End Select
            Loop
            dr.Close()

            ''cargar Sucursales
            sel = "Select Descripcion, IPClientes from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            cmm.CommandText = sel
            dr = cmm.ExecuteReader()
            Dim lista_base As String = ""
            Do While dr.Read()
                lista_base = lista_base & "," & Chr(34) & Trim(dr.Item("Descripcion")) & Chr(34) & ",""http://" & Trim(dr.Item("IPClientes")) & "/centro/remotogas/""" & ",,,1"
            Loop
            bandera = True

            If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then bandera = False

            Finally
                If dr IsNot Nothing Then dr.Close()
                cn.Close()
            End Try

            Me.WriteUTF8ResourceString(__w, 1819, 2482, True)
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
            If opcion69 Then
                __w.Write(vbCrLf & "aI(""showmenu=Inventario;text=Inventario;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion12 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/empresas/alta_empresa.aspx;"");" & vbCrLf)
            End If
            If opcion11 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/empresas/listar_empresas.aspx?opcion=11;"");" & vbCrLf)
            End If
            If opcion15 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/empresas/listar_empresas.aspx?opcion=15;"");" & vbCrLf)
            End If
            If opcion12 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/empresas/listar_empresas.aspx?opcion=12;"");" & vbCrLf)
            End If
            If opcion14 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/empresas/listar_empresas.aspx?opcion=14;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Conductores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion32 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/conductores/listar_alta_conductor.aspx;"");" & vbCrLf)
            End If
            If opcion31 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=31;"");" & vbCrLf)
            End If
            If opcion34 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=34;"");" & vbCrLf)
            End If
            If opcion32 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32;"");" & vbCrLf)
            End If
            If opcion93 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=93;"");" & vbCrLf)
            End If
            If opcion33 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=33;"");" & vbCrLf)
            End If
            If opcion32 Then
                __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32&M=1;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vehiculos"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion32 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/vehiculos/listar_alta_vehiculo.aspx;"");" & vbCrLf)
            End If
            If opcion31 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=31;"");" & vbCrLf)
            End If
            If opcion34 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=34;"");" & vbCrLf)
            End If
            If opcion32 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32;"");" & vbCrLf)
            End If
            If opcion93 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=93;"");" & vbCrLf)
            End If
            If opcion33 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=33;"");" & vbCrLf)
            End If
            If opcion32 Then
                __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32&M=1;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Despachadores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion22 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/despachadores/alta_despachador.aspx;"");" & vbCrLf)
            End If
            If opcion21 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/despachadores/listar_despachadores.aspx?opcion=21;"");" & vbCrLf)
            End If
            If opcion25 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/despachadores/listar_despachadores.aspx?opcion=25;"");" & vbCrLf)
            End If
            If opcion22 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/despachadores/listar_despachadores.aspx?opcion=22;"");" & vbCrLf)
            End If
            If opcion24 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/despachadores/listar_despachadores.aspx?opcion=24;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Usuarios"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion42 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/usuarios/alta_usuario.aspx;"");" & vbCrLf)
            End If
            If opcion41 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/usuarios/listar_usuarios.aspx?opcion=41;"");" & vbCrLf)
            End If
            If opcion44 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/usuarios/listar_usuarios.aspx?opcion=44;"");" & vbCrLf)
            End If
            If opcion42 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/usuarios/listar_usuarios.aspx?opcion=42;"");" & vbCrLf)
            End If
            If opcion43 Then
                __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/usuarios/listar_usuarios.aspx?opcion=43;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}</script>")
            Me.WriteUTF8ResourceString(__w, 4301, 1622, False)
            __w.Write(vbCrLf & StrDup(2, vbTab) & "<script>" & vbCrLf & StrDup(2, vbTab) & "function subm()" & vbCrLf & StrDup(2, vbTab) & "{" & vbCrLf & vbCrLf & StrDup(2, vbTab) & "}" & StrDup(2, vbTab) & vbCrLf & StrDup(2, vbTab) & "</script>" & vbCrLf & vbTab & "</head>" & vbCrLf & vbTab & "<body>" & vbCrLf & StrDup(2, vbTab))
            __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            If UCase(Application("BD")) <> "SELVOTO" Then
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            __w.Write("</font>" & vbCrLf)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write("<br />" & vbCrLf & StrDup(2, vbTab) & "<br />" & vbCrLf & StrDup(2, vbTab))
            parameterContainer.Controls(1).RenderControl(__w)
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
            Return -2096492911
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
