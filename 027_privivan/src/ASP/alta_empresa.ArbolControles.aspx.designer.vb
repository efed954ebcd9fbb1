Option Explicit On

Imports privivan
Imports System.Data.SqlClient

Namespace Global.ASP
Partial Public Class empresas_alta_empresa_aspx
    Inherits privivan.alta_empresa
    Implements System.Web.IHttpAsyncHandler

    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Private Sub __BuildControlTree(ByVal __ctrl As empresas_alta_empresa_aspx)
        Me.InitializeCulture()
        Dim controlMensaje As BunnyBear.msgBox = Me.__BuildControlMensaje()
        Dim controlForma As System.Web.UI.HtmlControls.HtmlForm
        Dim parser As System.Web.UI.IParserAccessor = CType(__ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(controlMensaje)
        controlForma = Me.__BuildControlforma()
        parser.AddParsedSubObject(controlForma)
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        Me.WriteUTF8ResourceString(__w, 9171, 431, True)
        Dim identificador As String = Session("idenvalidar")
        Dim conexion As SqlConnection = Nothing
        Dim comando As New SqlCommand()
        Dim centros As String
        Dim lector As SqlDataReader = Nothing
        Dim sql As String
        Dim cadenaConexion As String = Application("Conexion")
        sql = ""
        Dim bajaEmpresas As Boolean = False
        Dim modEmpresas As Boolean = False
        Dim opc13 As Boolean = False
        Dim suspEmpresas As Boolean = False
        Dim consEmpresas As Boolean = False
        Dim bajaConductores As Boolean = False
        Dim modConductores As Boolean = False
        Dim presupuesto As Boolean = False
        Dim suspConductores As Boolean = False
        Dim consConductores As Boolean = False
        Dim bajaDespachadores As Boolean = False
        Dim modDespachadores As Boolean = False
        Dim opc23 As Boolean = False
        Dim suspDespachadores As Boolean = False
        Dim consDespachadores As Boolean = False
        Dim bajaUsuarios As Boolean = False
        Dim modUsuarios As Boolean = False
        Dim suspUsuarios As Boolean = False
        Dim consUsuarios As Boolean = False
        Dim opc95 As Boolean = False
        Dim opc53 As Boolean = False
        Dim menuCompleto As Boolean = False
        Dim opc111 As Boolean = False
        Dim opc112 As Boolean = False
        Dim opc113 As Boolean = False
        Dim opc114 As Boolean = False
        Dim opc91 As Boolean = False
        Dim opc101 As Boolean = False
        Dim opc65 As Boolean = False
        Dim opc67 As Boolean = False
        Dim opc107 As Boolean = False
        Dim opc57 As Boolean = False
        Dim opc59 As Boolean = False
        Dim opc61 As Boolean = False
        Dim opc63 As Boolean = False
        Dim opc73 As Boolean = False
        Dim opc75 As Boolean = False
        Dim opc77 As Boolean = False
        Dim opc79 As Boolean = False
        Dim opc81 As Boolean = False
        Dim opc83 As Boolean = False
        Dim opc85 As Boolean = False
        Dim opc87 As Boolean = False
        Dim opc89 As Boolean = False
        Dim opc130 As Boolean = False
        Dim opc131 As Boolean = False
        Dim inventario As Boolean = False
        conexion = New SqlConnection(cadenaConexion)
        Try
        conexion.Open()
        comando.Connection = conexion
        sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        comando.CommandText = sql
        comando.Parameters.AddWithValue("@identificador", If(identificador, ""))
        lector = comando.ExecuteReader()
        While lector.Read()
            Select Case lector("opcion").ToString()
                Case "11"
                    bajaEmpresas = True
                Case "12"
                    modEmpresas = True
                Case "13"
                    opc13 = True
                Case "14"
                    suspEmpresas = True
                Case "15"
                    consEmpresas = True
                Case "31"
                    bajaConductores = True
                Case "32"
                    modConductores = True
                Case "93"
                    presupuesto = True
                Case "33"
                    suspConductores = True
                Case "34"
                    consConductores = True
                Case "21"
                    bajaDespachadores = True
                Case "22"
                    modDespachadores = True
                Case "23"
                    opc23 = True
                Case "24"
                    suspDespachadores = True
                Case "25"
                    consDespachadores = True
                Case "41"
                    bajaUsuarios = True
                Case "42"
                    modUsuarios = True
                Case "43"
                    suspUsuarios = True
                Case "44"
                    consUsuarios = True
                Case "69"
                    inventario = True
                Case "95"
                    opc95 = True
                Case "53"
                    opc53 = True
                Case "91"
                    opc91 = True
                Case "101"
                    opc101 = True
                Case "65"
                    opc65 = True
                Case "67"
                    opc67 = True
                Case "111"
                    opc111 = True
                Case "112"
                    opc112 = True
                Case "113"
                    opc113 = True
                Case "114"
                    opc114 = True
                Case "57"
                    opc57 = True
                Case "59"
                    opc59 = True
                Case "61"
                    opc61 = True
                Case "63"
                    opc63 = True
                Case "73"
                    opc73 = True
                Case "75"
                    opc75 = True
                Case "77"
                    opc77 = True
                Case "79"
                    opc79 = True
                Case "81"
                    opc81 = True
                Case "83"
                    opc83 = True
                Case "85"
                    opc85 = True
                Case "87"
                    opc87 = True
                Case "89"
                    opc89 = True
                Case "130"
                    opc130 = True
                Case "131"
                    opc131 = True
                Case "107"
                    opc107 = True
            End Select
        End While
        lector.Close()
        sql = "Select Descripcion, IPClientes from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
        comando.CommandText = sql
        lector = comando.ExecuteReader()
        centros = ""
        While lector.Read()
            centros = centros & ",""" & Trim(lector("Descripcion")) & """,""http://" & Trim(lector("IPClientes")) & "/centro/remotogas/"",,,1"
        End While
        menuCompleto = True
        If Not inventario And Not opc95 And modEmpresas And Not opc53 And opc114 Then
            menuCompleto = False
        End If
        Finally
            If lector IsNot Nothing Then lector.Close()
            comando.Dispose()
            conexion.Dispose()
        End Try
        Me.WriteUTF8ResourceString(__w, 9602, 2482, True)
        __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
        If inventario Then
            __w.Write(vbCrLf & "aI(""showmenu=Inventario;text=Inventario;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If modEmpresas Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/empresas/alta_empresa.aspx;"");" & vbCrLf)
        End If
        If bajaEmpresas Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/empresas/listar_empresas.aspx?opcion=11;"");" & vbCrLf)
        End If
        If consEmpresas Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/empresas/listar_empresas.aspx?opcion=15;"");" & vbCrLf)
        End If
        If modEmpresas Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/empresas/listar_empresas.aspx?opcion=12;"");" & vbCrLf)
        End If
        If suspEmpresas Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/empresas/listar_empresas.aspx?opcion=14;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Conductores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If modConductores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/conductores/listar_alta_conductor.aspx;"");" & vbCrLf)
        End If
        If bajaConductores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=31;"");" & vbCrLf)
        End If
        If consConductores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=34;"");" & vbCrLf)
        End If
        If modConductores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32;"");" & vbCrLf)
        End If
        If presupuesto Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=93;"");" & vbCrLf)
        End If
        If suspConductores Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=33;"");" & vbCrLf)
        End If
        If modConductores Then
            __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32&M=1;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vehiculos"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If modConductores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/vehiculos/listar_alta_vehiculo.aspx;"");" & vbCrLf)
        End If
        If bajaConductores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=31;"");" & vbCrLf)
        End If
        If consConductores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=34;"");" & vbCrLf)
        End If
        If modConductores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32;"");" & vbCrLf)
        End If
        If presupuesto Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Presupuesto.gif;text=Presupuesto;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=93;"");" & vbCrLf)
        End If
        If suspConductores Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=33;"");" & vbCrLf)
        End If
        If modConductores Then
            __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/vehiculos/listar_empresas_vehiculo.aspx?opcion=32&M=1;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Despachadores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If modDespachadores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/despachadores/alta_despachador.aspx;"");" & vbCrLf)
        End If
        If bajaDespachadores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/despachadores/listar_despachadores.aspx?opcion=21;"");" & vbCrLf)
        End If
        If consDespachadores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/despachadores/listar_despachadores.aspx?opcion=25;"");" & vbCrLf)
        End If
        If modDespachadores Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/despachadores/listar_despachadores.aspx?opcion=22;"");" & vbCrLf)
        End If
        If suspDespachadores Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/despachadores/listar_despachadores.aspx?opcion=24;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Usuarios"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        If modUsuarios Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/usuarios/alta_usuario.aspx;"");" & vbCrLf)
        End If
        If bajaUsuarios Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/usuarios/listar_usuarios.aspx?opcion=41;"");" & vbCrLf)
        End If
        If consUsuarios Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/usuarios/listar_usuarios.aspx?opcion=44;"");" & vbCrLf)
        End If
        If modUsuarios Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/usuarios/listar_usuarios.aspx?opcion=42;"");" & vbCrLf)
        End If
        If suspUsuarios Then
            __w.Write(vbCrLf & "aI(""text=Susp/Activar;url=/privivan/usuarios/listar_usuarios.aspx?opcion=43;"");" & vbCrLf)
        End If
        __w.Write(vbCrLf & "}</script>")
        Me.WriteUTF8ResourceString(__w, 12084, 1622, False)
        __w.Write("<script language=""JavaScript"" src=""/privivan/js/Calendar.js""></script>" & vbCrLf & "<script language=""JavaScript"">" & vbCrLf & "var grupos = {1: ['S1', 7, 'VarDiasFacturacionSemanal'], 2: ['S2', 7, 'VarDiasAutorizadosSemanal'], 3: ['M1', 31, 'VarDiasFacturacionMensual'], 4: ['M2', 31, 'VarDiasAutorizadosMensual'], 5: ['H1', 24, 'VarHorasAutorizadas']};" & vbCrLf & "function casilla(n, i) { return document.getElementById(grupos[n][0] + i); }" & vbCrLf & "function Verificar(n) { var v = ''; for (var i = 1; i <= grupos[n][1]; i++) v += casilla(n, i).checked ? '1' : '0'; document.getElementById(grupos[n][2]).value = v; document.getElementById('Todos' + grupos[n][0]).checked = v.indexOf('0') < 0; document.getElementById('Ninguno' + grupos[n][0]).checked = v.indexOf('1') < 0; }" & vbCrLf & "function marcar(n, v) { for (var i = 1; i <= grupos[n][1]; i++) casilla(n, i).checked = v.charAt(i - 1) == '1'; Verificar(n); }" & vbCrLf & "function SeleccionarTodos(n) { marcar(n, Array(grupos[n][1] + 1).join('1')); }" & vbCrLf & "function QuitarTodos(n) { marcar(n, ''); }" & vbCrLf & "function ver(t, n) { var e = document.getElementById({7: 'DiasAutorizadosSemana', 8: 'DiasAutorizadosMes', 9: 'Productos', 10: 'Horas'}[n]); e.style.display = e.style.display == 'none' ? '' : 'none'; }" & vbCrLf & "function cambiar_dias_autorizados(n) { ver('T2', document.getElementById('RadioDiasAutorizados1').checked ? n : n - 1); }" & vbCrLf & "function mover(de, a) { var d = document.getElementById(de), b = document.getElementById(a); while (d.selectedIndex >= 0) b.appendChild(d.options[d.selectedIndex]); }" & vbCrLf & "function quitar(l) { var s = document.getElementById(l); while (s.selectedIndex >= 0) s.remove(s.selectedIndex); }" & vbCrLf & "function agregar_depto() { var d = document.getElementById('CDescDepto').value; if (d != '') document.getElementById('Deptos').options.add(new Option(d, '-1#' + d + '#0#0#')); }" & vbCrLf & "function agregar_banda() { var b = document.getElementById('CIDBanda').value; if (b != '') document.getElementById('IDBandasMagneticas').options.add(new Option(b, '-1#' + b + '#0#0#0')); }" & vbCrLf & "function subm() { var l = ['Deptos', 'IDBandasMagneticas', 'ProductosAut']; for (var j = 0; j < l.length; j++) { var s = document.getElementById(l[j]); for (var i = 0; i < s.options.length; i++) s.options[i].selected = true; } }" & vbCrLf & "window.onload = function () { for (var n = 1; n <= 5; n++) { var h = document.getElementById(grupos[n][2]), v = h.value; marcar(n, v); h.value = v; } };" & vbCrLf & "</script>")
        Me.WriteUTF8ResourceString(__w, 13706, 798, True)
        __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
        If UCase(Application("BD")) <> "SELVOTO" Then
            Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
        End If
        __w.Write("</font>" & vbCrLf)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 522147120
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Overridable Function BeginProcessRequest(ByVal context As System.Web.HttpContext, ByVal cb As System.AsyncCallback, ByVal data As Object) As System.IAsyncResult Implements System.Web.IHttpAsyncHandler.BeginProcessRequest
        Return Me.AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Overridable Sub EndProcessRequest(ByVal ar As System.IAsyncResult) Implements System.Web.IHttpAsyncHandler.EndProcessRequest
        Me.AsyncPageEndProcessRequest(ar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
