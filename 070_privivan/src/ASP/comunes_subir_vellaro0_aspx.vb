' Builds and renders a configuration page whose head carries a JavaScript menu driven by the
' user's permissions and whose form hosts an upload iframe. The constructor records the page's
' file dependencies once per application domain. FrameworkInitialize then sets the string resource
' pointer and builds the control tree of head, message box and form. Render delegates later write
' each child by index between literal markup. While rendering the head, RenderHead queries the
' authorised options for the session identifier and turns each recognised option code into menu
' entries. The indices used by both render methods depend on the order in which the build methods
' add children.
Imports privivan
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace Global.ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class comunes_subir_vellaro0_aspx
        Inherits Global.privivan.comunes_subir_vellaro0
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        ''' <summary>
        ''' Shared across all instances, so the dependency list is built only by the first page
        ''' object created and reused by every later one.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/comunes/subir_vellaro0.aspx"
            If Not initialized Then
                stringResource = Nothing
                Dim dependencies(4) As String
                dependencies(0) = "~/comunes/subir_vellaro0.aspx"
                dependencies(1) = "~/comunes/subir_vellaro0.aspx.vb"
                dependencies(2) = "~/comunes/menu_arriba_configuracion.aspx"
                dependencies(3) = "~/comunes/arriba.asp"
                dependencies(4) = "~/comunes/idents.asp"
                ' Wrapping the five paths, including the two included .asp files, lets the runtime
                ' treat a change to any of them as a reason to rebuild this page.
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
            ' Set in every instance rather than inside the initialized block, because Server
            ' belongs to the current request and not to shared state.
            Me.Server.ScriptTimeout = 30000000
            ' ASP compatibility mode runs the page on a single-threaded apartment thread, as
            ' classic COM components expect.
            Me.AspCompatMode = True
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' With False, handlers are not wired by method name, so the base class's Load
                ' handler runs only through its Handles clause.
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function BuildStyleLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "/privivan/css/Estilo2.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTitle() As HtmlTitle
            Dim titulo As New HtmlTitle()
            Dim parser As IParserAccessor = titulo
            parser.AddParsedSubObject(New LiteralControl(".:CONFIGURACION:. SELVOTO"))
            Return titulo
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHead() As HtmlHead
            Dim cabecera As New HtmlHead("head")
            Dim link As HtmlLink = BuildStyleLink()
            Dim titulo As HtmlTitle
            Dim parser As IParserAccessor = cabecera
            parser.AddParsedSubObject(link)
            titulo = BuildTitle()
            parser.AddParsedSubObject(titulo)
            ' The delegate replaces default head rendering, so RenderHead must render the link
            ' (index 0) and the title (index 1) itself; adding or reordering children above shifts
            ' those indices.
            cabecera.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderHead))
            Return cabecera
        End Function

        Private Sub RenderHead(ByVal output As HtmlTextWriter, ByVal container As Control)
            ' The stylesheet link comes first, followed by a slice of markup written by offset and
            ' length from the page's string resource.
            container.Controls(0).RenderControl(output)
            Me.WriteUTF8ResourceString(output, 21861, 354, True)
            ' A missing session value is sent below as an empty string rather than as NULL.
            Dim identificador As String = CStr(Session("idenvalidar"))
            Dim conexion As SqlConnection = Nothing
            Dim comando As New SqlCommand()
            Dim lector As SqlDataReader = Nothing
            Dim cadenaConexion As String = CStr(Application("Conexion"))
            Dim consulta As String = ""
            Dim importarEmpresas As Boolean = False
            Dim transferirDepto As Boolean = False
            Dim bajaCentro As Boolean = False
            Dim opcion112 As Boolean = False
            Dim modificarCentro As Boolean = False
            Dim consultaCentro As Boolean = False
            Dim configuracion As Boolean = False
            Dim ajusteSaldo As Boolean = False
            Dim opcion57 As Boolean = False
            Dim opcion59 As Boolean = False
            Dim opcion61 As Boolean = False
            Dim reportes As Boolean = False
            Dim vales As Boolean = False
            Dim opcion130 As Boolean = False
            Dim opcion131 As Boolean = False
            Dim opcion69 As Boolean = False
            Try
            conexion = New SqlConnection(cadenaConexion)
            conexion.Open()
            comando.Connection = conexion
            ' The left outer join returns one row per authorised option, or a single row with a
            ' NULL opcion for a user who has none. Convert.ToString turns that DBNull into an
            ' empty string, which no case matches.
            consulta = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            comando.CommandText = consulta
            comando.Parameters.AddWithValue("@identificador", If(identificador, ""))
            lector = comando.ExecuteReader()
            ' Flags only ever change from False to True, so duplicate rows and row order have no
            ' effect, and codes without a case are ignored. Example: rows with 91 and 114 set
            ' configuracion and consultaCentro and nothing else.
            While lector.Read()
                Select Case Convert.ToString(lector("opcion"))
                    Case "12"
                        importarEmpresas = True
                    Case "69"
                        opcion69 = True
                    Case "95"
                        transferirDepto = True
                    Case "91"
                        configuracion = True
                    Case "111"
                        bajaCentro = True
                    Case "112"
                        opcion112 = True
                    Case "113"
                        modificarCentro = True
                    Case "114"
                        consultaCentro = True
                    Case "57"
                        opcion57 = True
                    Case "59"
                        opcion59 = True
                    Case "61"
                        opcion61 = True
                    Case "63"
                        reportes = True
                    Case "137"
                        vales = True
                    Case "130"
                        opcion130 = True
                    Case "131"
                        opcion131 = True
                    Case "107"
                        ajusteSaldo = True
                End Select
            End While
            Finally
                ' Both close even when the query throws; the exception still propagates, so in
                ' that case none of the menu script below is written.
                If lector IsNot Nothing Then lector.Close()
                If conexion IsNot Nothing Then conexion.Close()
            End Try
            Me.WriteUTF8ResourceString(output, 22215, 2017, True)
            ' Every aI entry written below sits inside this script block, which stays open until
            ' the closing tag is written after the ajusteSaldo entries.
            output.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">")
            ' configuracion controls three outputs: this image entry, the Facturacion entry and a
            ' resource block further down.
            If configuracion Then
                output.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf)
            End If
            If reportes Then
                output.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            End If
            ' Centros Selvoto is written whatever flags are set.
            output.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
            If configuracion Then
                output.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf)
            End If
            If vales Then
                output.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(output, 24232, 1846, True)
            ' Entries are written in the order Alta, Baja, Consulta, Modificacion, each gated by
            ' its own flag.
            If modificarCentro Then
                output.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
            End If
            If bajaCentro Then
                output.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
            End If
            If consultaCentro Then
                output.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
            End If
            If modificarCentro Then
                output.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
            End If
            ' Example: a user holding only option 114 gets Consulta and Usuarios Remotos, but not
            ' Alta, Baja or Modificacion.
            If modificarCentro Or bajaCentro Or consultaCentro Then
                output.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(output, 26078, 736, True)
            If transferirDepto Then
                output.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
            End If
            If importarEmpresas Then
                output.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
            End If
            ' Option 112 adds a stored block of markup from the string resource instead of inline
            ' aI calls.
            If opcion112 Then
                Me.WriteUTF8ResourceString(output, 26814, 567, True)
            End If
            If configuracion Then
                Me.WriteUTF8ResourceString(output, 27381, 321, True)
            End If
            If ajusteSaldo Then
                ' A single flag adds two entries, Ajuste de Saldo por Facturar and Corte a
                ' Empresas de Credito.
                output.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf & "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
            End If
            output.Write(vbCrLf & "</script>")
            Me.WriteUTF8ResourceString(output, 27702, 1102, False)
            ' The title is rendered only after the whole menu script and the trailing resource
            ' slice.
            container.Controls(1).RenderControl(output)
            output.Write(vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "function subm()" & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbTab & vbTab & vbTab & vbCrLf & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildMensaje() As Global.BunnyBear.msgBox
            Dim caja As New Global.BunnyBear.msgBox()
            ' The field is assigned before the ID is set so the base class can reach the control
            ' as Mensaje; ApplyStyleSheetSkin applies the page's stylesheet theme, if one is set.
            Me.Mensaje = caja
            caja.ApplyStyleSheetSkin(Me)
            caja.ID = "Mensaje"
            Return caja
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildIdenvalidar() As HtmlInputHidden
            Dim campo As New HtmlInputHidden()
            ' Each hidden-field builder stores its control in the matching field so the base class
            ' can reach it. The type attribute, ID and Name are given the same values in every
            ' builder.
            Me.idenvalidar = campo
            DirectCast(campo, IAttributeAccessor).SetAttribute("type", "hidden")
            campo.ID = "idenvalidar"
            campo.Name = "idenvalidar"
            Return campo
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildIdenvalidar2() As HtmlInputHidden
            Dim campo As New HtmlInputHidden()
            Me.idenvalidar2 = campo
            DirectCast(campo, IAttributeAccessor).SetAttribute("type", "hidden")
            campo.ID = "idenvalidar2"
            campo.Name = "idenvalidar2"
            Return campo
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildAdaptador() As HtmlInputHidden
            Dim campo As New HtmlInputHidden()
            Me.adaptador = campo
            DirectCast(campo, IAttributeAccessor).SetAttribute("type", "hidden")
            campo.ID = "adaptador"
            campo.Name = "adaptador"
            Return campo
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildOpcion() As HtmlInputHidden
            Dim campo As New HtmlInputHidden()
            Me.opcion = campo
            DirectCast(campo, IAttributeAccessor).SetAttribute("type", "hidden")
            campo.ID = "opcion"
            campo.Name = "opcion"
            Return campo
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildForm1() As HtmlForm
            Dim formulario As New HtmlForm()
            Me.form1 = formulario
            formulario.ID = "form1"
            Dim campo1, campo2, campo3, campo4 As HtmlInputHidden
            Dim parser As IParserAccessor = formulario
            ' Children are added in markup order: whitespace, the four hidden fields separated by
            ' line breaks, a resource-based literal, then the table holding the iframe.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            campo1 = BuildIdenvalidar()
            parser.AddParsedSubObject(campo1)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            campo2 = BuildIdenvalidar2()
            parser.AddParsedSubObject(campo2)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            campo3 = BuildAdaptador()
            parser.AddParsedSubObject(campo3)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            campo4 = BuildOpcion()
            parser.AddParsedSubObject(campo4)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(28804, 1003, True))
            ' The iframe loads /privivan/subirarchivo.aspx, so any file handling happens in that
            ' page and not in this form.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle""><iframe width=""100%"" height=""700"" id=""FrameR"" src=""/privivan/subirarchivo.aspx"" frameBorder=""0""></iframe></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & "    "))
            Return formulario
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As comunes_subir_vellaro0_aspx)
            ' Culture is initialised before any control is built, so its settings apply to the
            ' whole tree.
            Me.InitializeCulture()
            Dim cabecera As HtmlHead = BuildHead()
            Dim caja As Global.BunnyBear.msgBox
            Dim formulario As HtmlForm
            Dim parser As IParserAccessor = ctrl
            ' Children go in the order head, message box, form, which must match the indices 0, 1
            ' and 2 that RenderPage uses.
            parser.AddParsedSubObject(cabecera)
            caja = BuildMensaje()
            parser.AddParsedSubObject(caja)
            formulario = BuildForm1()
            parser.AddParsedSubObject(formulario)
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderPage))
        End Sub

        Private Sub RenderPage(ByVal output As HtmlTextWriter, ByVal container As Control)
            output.Write(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            ' Index 0 is the head, whose own delegate RenderHead writes the menu.
            container.Controls(0).RenderControl(output)
            output.Write(vbCrLf & "<body>" & vbCrLf)
            output.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            ' The database name is shown only when it differs from SELVOTO, ignoring case.
            If UCase(Application("BD")) <> "SELVOTO" Then
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            output.Write("</font>" & vbCrLf)
            ' Index 1 is the message box.
            container.Controls(1).RenderControl(output)
            output.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & "    ")
            ' Index 2 is the form with the hidden fields and the iframe.
            container.Controls(2).RenderControl(output)
            output.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The pointer must be set before BuildControlTree, because BuildForm1 creates a
            ' resource-based literal during the build and the render methods read resource slices
            ' later.
            Me.SetStringResourcePointer(stringResource, 0)
            Me.BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            ' Request validation is switched on, so form, query string and cookie values are
            ' checked for markup when they are first read.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 633260183
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
            ' Requests run through the asynchronous page pipeline; EndProcessRequest must receive
            ' the IAsyncResult returned here.
            Return Me.AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
            Me.AsyncPageEndProcessRequest(ar)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' The synchronous path defers entirely to the base page.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
