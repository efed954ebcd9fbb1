Imports privivan
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class facturacion_mantenimiento_facturas_estatus_factura_electronica_aspx
        Inherits Global.privivan.facturacion_mantenimiento_facturas_estatus_factura_electronica
        Implements System.Web.SessionState.IRequiresSessionState
        Implements System.Web.IHttpAsyncHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/facturacion/mantenimiento_facturas/estatus_factura_electronica.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencias(4) As String
                dependencias(0) = "~/facturacion/mantenimiento_facturas/estatus_factura_electronica.aspx"
                dependencias(1) = "~/facturacion/mantenimiento_facturas/estatus_factura_electronica.aspx.vb"
                dependencias(2) = "~/comunes/menu_arriba_operacion.aspx"
                dependencias(3) = "~/comunes/arriba.asp"
                dependencias(4) = "~/comunes/idents.asp"
                __fileDependencies = GetWrappedFileDependencies(dependencias)
                __initialized = True
            End If
            Server.ScriptTimeout = 30000000
            AspCompatMode = True
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlLink
            Dim nuevoControl As New HtmlLink()
            nuevoControl.Href = "/privivan/css/Estilo3.css"
            DirectCast(nuevoControl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim nuevoControl As New HtmlTitle()
            Dim analizador As IParserAccessor = nuevoControl
            analizador.AddParsedSubObject(New LiteralControl(".:OPERACION:. SELVOTO"))
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim nuevoControl As New HtmlHead("head")
            Head1 = nuevoControl
            nuevoControl.ID = "Head1"
            Dim enlace As HtmlLink = __BuildControl__control2()
            Dim analizador As IParserAccessor = nuevoControl
            analizador.AddParsedSubObject(enlace)
            analizador.AddParsedSubObject(__BuildControl__control3())
            nuevoControl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderHead1))
            Return nuevoControl
        End Function

        Private Sub __RenderHead1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 11058, 368, True)
            Dim opcion130, menuHabilitado, opcion137, opcion87, opcion150, opcion67, opcion81, opcion85, opcion23, opcion13 As Boolean
            Dim comando As SqlCommand
            Dim conexion As SqlConnection
            Dim opcion91, opcion114, opcion15, opcion34, opcion25, opcion89, opcion44, opcion129, opcion53 As Boolean
            Dim cortesPC As String
            Dim opcion131, opcion113, opcion12, opcion32, opcion22, opcion42, opcion111, opcion31, opcion21, opcion11, opcion41, opcion73, opcion77, opcion75, opcion79, opcion99, opcion133, opcion65 As Boolean
            Dim identificador As String = CStr(Session("idenvalidar"))
            conexion = Nothing
            comando = New SqlCommand()
            Dim opcion61, opcion69, opcion107 As Boolean
            Dim ligasCentros As String
            Dim modoDespacho, opcion127, opcion93, opcion135 As Boolean
            Dim lector As SqlDataReader = Nothing
            Dim opcion101, opcion83, opcion57, opcion59, opcion63 As Boolean
            Dim sql As String
            Dim cadenaConexion As String = CStr(Application("Conexion"))
            sql = ""
            cortesPC = ""
            opcion11 = False
            opcion12 = False
            opcion13 = False
            Dim opcion33, opcion24 As Boolean
            Dim opcion14 As Boolean = False
            opcion15 = False
            opcion31 = False
            opcion32 = False
            opcion93 = False
            opcion33 = False
            opcion34 = False
            opcion21 = False
            opcion22 = False
            opcion23 = False
            opcion24 = False
            opcion25 = False
            opcion41 = False
            opcion42 = False
            Dim opcion43 As Boolean = False
            opcion44 = False
            Dim hayCentros, opcion139, opcion112 As Boolean
            Dim opcion95 As Boolean = False
            opcion53 = False
            modoDespacho = False
            menuHabilitado = False
            opcion111 = False
            opcion112 = False
            opcion113 = False
            opcion114 = False
            opcion91 = False
            opcion101 = False
            opcion139 = False
            opcion65 = False
            opcion67 = False
            opcion107 = False
            opcion57 = False
            opcion59 = False
            opcion61 = False
            opcion63 = False
            opcion73 = False
            opcion75 = False
            opcion77 = False
            opcion79 = False
            opcion99 = False
            opcion133 = False
            opcion81 = False
            opcion83 = False
            opcion85 = False
            opcion87 = False
            opcion89 = False
            opcion130 = False
            opcion131 = False
            opcion135 = False
            opcion137 = False
            opcion69 = False
            hayCentros = False
            opcion127 = False
            opcion129 = False
            opcion150 = False
            conexion = New SqlConnection(cadenaConexion)
            Try
            conexion.Open()
            comando.Connection = conexion
            sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
            comando.CommandText = sql
            comando.Parameters.AddWithValue("@identificador", If(identificador, ""))
            lector = comando.ExecuteReader()
            While lector.Read()
                Select Case If(IsDBNull(lector("opcion")), "", lector("opcion"))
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
                    Case "139"
                        opcion139 = True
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
                    Case "133"
                        opcion133 = True
                    Case "131"
                        opcion131 = True
                    Case "135"
                        opcion135 = True
                    Case "137"
                        opcion137 = True
                    Case "99"
                        opcion99 = True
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
                    Case "130"
                        opcion130 = True
                    Case "127"
                        opcion127 = True
                    Case "129"
                        opcion129 = True
                    Case "150"
                        opcion150 = True
                    Case "107"
                        opcion107 = True
                End Select
            End While
            lector.Close()
            comando.Parameters.Clear()
            sql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
            While lector.Read()
                If lector("Opcion") = "1" Then
                    cortesPC = "1"
                    Session("cortesPC") = "1"
                Else
                    cortesPC = "0"
                    Session("cortesPC") = "0"
                End If
            End While
            lector.Close()
            sql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 7, 1) From TEstaciones Where NumEs > 0"
            sql = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
            Session("FacturacionElectronica") = "0"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
            While lector.Read()
                If lector("FE") = "1" Or lector("FE") = "2" Then
                    Session("FacturacionElectronica") = "1"
                    If lector("FE") = "1" Then
                        Session("MetodoFacturacionE") = "BUZONFISCAL"
                    Else
                        Session("MetodoFacturacionE") = ""
                    End If
                Else
                    Session("FacturacionElectronica") = "0"
                    Session("MetodoFacturacionE") = ""
                End If
            End While
            lector.Close()
            sql = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
            While lector.Read()
                If lector("ModoDeDespacho") = "0" Then
                    modoDespacho = False
                Else
                    modoDespacho = True
                End If
            End While
            lector.Close()
            ligasCentros = ""
            sql = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            comando.CommandText = sql
            lector = comando.ExecuteReader()
            While lector.Read()
                ligasCentros = ligasCentros & "aI(""text=" & HttpUtility.JavaScriptStringEncode(Trim(CStr(lector("Descripcion")))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(CStr(lector("NumCentro"))) & ";"");"
                hayCentros = True
            End While
            menuHabilitado = True
            If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
                menuHabilitado = False
            End If
            Finally
                If lector IsNot Nothing Then lector.Close()
                conexion.Close()
            End Try
            Me.WriteUTF8ResourceString(__w, 11426, 2127, False)
            __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
            If opcion129 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            If opcion150 Or opcion73 Or opcion79 Or opcion99 Or opcion133 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
            End If
            If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion13 Then
                __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;"");" & vbCrLf)
                If hayCentros Then
                    __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;"");" & vbCrLf)
                If hayCentros Then
                    __w.Write(vbCrLf & "aI(""text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;"");" & vbCrLf)
            End If
            If opcion87 Then
                __w.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;"");" & vbCrLf)
            End If
            If opcion85 Then
                __w.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;"");" & vbCrLf)
            End If
            If opcion107 Then
                Me.WriteUTF8ResourceString(__w, 13553, 384, True)
            End If
            If opcion23 Then
                Me.WriteUTF8ResourceString(__w, 13937, 350, True)
            End If
            If opcion53 And cortesPC = "0" Then
                Me.WriteUTF8ResourceString(__w, 14287, 340, True)
            End If
            If opcion53 And cortesPC = "1" Then
                Me.WriteUTF8ResourceString(__w, 14627, 680, True)
            End If
            If opcion101 Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
            End If
            If opcion139 Then
                __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
            End If
            If opcion127 Then
                Me.WriteUTF8ResourceString(__w, 15307, 333, True)
            End If
            If opcion65 Then
                __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
            End If
            If opcion53 And modoDespacho Then
                __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
            End If
            If opcion67 And Not opcion67 Then
                __w.Write(vbCrLf & "aI(""text=Autoservicio;url=/privivan/gasolinera/operacion/autoservicio/autoservicio.aspx?idenvalidar=")
                __w.Write(Session("idenvalidar"))
                __w.Write(";"");" & vbCrLf)
            End If
            Me.WriteUTF8ResourceString(__w, 15640, 1038, True)
            If opcion57 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
            End If
            If opcion59 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
                __w.Write(ligasCentros)
                __w.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
            End If
            If opcion61 Then
                __w.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
            End If
            If opcion137 Then
                __w.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
            End If
            If opcion63 Then
            End If
            If opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion79 Then
                __w.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
            End If
            If opcion99 Then
                __w.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
            End If
            If opcion150 Then
                __w.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
            End If
            If opcion59 Then
                __w.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
            End If
            If opcion83 Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
            End If
            If opcion87 Then
                __w.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
            End If
            If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion99 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                Me.WriteUTF8ResourceString(__w, 16678, 456, True)
            End If
            If opcion81 Then
                __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion77 Then
                Me.WriteUTF8ResourceString(__w, 17134, 289, True)
            End If
            If opcion75 Then
                __w.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
            End If
            If opcion73 Then
                __w.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
            End If
            If opcion73 Or opcion77 Then
                __w.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion131 Or opcion133 Or opcion135 Or opcion137 Then
                __w.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
            End If
            If opcion131 Then
                __w.Write(vbCrLf & "aI(""text=Crear Vales;url=/privivan/vales/crear_vales.aspx;"");" & vbCrLf)
            End If
            If opcion131 Then
                __w.Write(vbCrLf & "aI(""text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;"");" & vbCrLf)
            End If
            If opcion133 Then
                __w.Write(vbCrLf & "aI(""text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;"");" & vbCrLf)
            End If
            If opcion135 Then
                __w.Write(vbCrLf & "aI(""text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;"");" & vbCrLf)
            End If
            If opcion137 Then
                __w.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
            End If
            If opcion137 Then
                __w.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}</script>")
            Me.WriteUTF8ResourceString(__w, 17423, 939, False)
            parameterContainer.Controls(1).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 18362, 332, True)
            __w.Write(vbCrLf & vbTab & vbTab & "<SCRIPT language=""JavaScript"" src=""/privivan/js/Calendar.js""></SCRIPT>" & vbCrLf & vbTab & vbTab & "<script>" & vbCrLf & vbTab & vbTab & "    function subm() {" & vbCrLf & vbCrLf & vbTab & vbTab & "    }" & vbCrLf & vbTab & vbTab & "</script>" & vbCrLf & "    <SCRIPT language=""JavaScript"" src=""/privivan/js/Calendar.js""></SCRIPT>" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlMensaje() As BunnyBear.msgBox
            Dim nuevoControl As New BunnyBear.msgBox()
            Mensaje = nuevoControl
            DirectCast(nuevoControl, Control).ApplyStyleSheetSkin(Me)
            DirectCast(nuevoControl, Control).ID = "Mensaje"
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar() As HtmlInputHidden
            Dim nuevoControl As New HtmlInputHidden()
            idenvalidar = nuevoControl
            DirectCast(nuevoControl, IAttributeAccessor).SetAttribute("type", "hidden")
            nuevoControl.ID = "idenvalidar"
            nuevoControl.Name = "idenvalidar"
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlidenvalidar2() As HtmlInputHidden
            Dim nuevoControl As New HtmlInputHidden()
            idenvalidar2 = nuevoControl
            DirectCast(nuevoControl, IAttributeAccessor).SetAttribute("type", "hidden")
            nuevoControl.ID = "idenvalidar2"
            nuevoControl.Name = "idenvalidar2"
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControladaptador() As HtmlInputHidden
            Dim nuevoControl As New HtmlInputHidden()
            adaptador = nuevoControl
            DirectCast(nuevoControl, IAttributeAccessor).SetAttribute("type", "hidden")
            nuevoControl.ID = "adaptador"
            nuevoControl.Name = "adaptador"
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlopcion() As HtmlInputHidden
            Dim nuevoControl As New HtmlInputHidden()
            opcion = nuevoControl
            DirectCast(nuevoControl, IAttributeAccessor).SetAttribute("type", "hidden")
            nuevoControl.ID = "opcion"
            nuevoControl.Name = "opcion"
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTitulo() As Label
            Dim nuevoControl As New Label()
            Titulo = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.ID = "Titulo"
            Dim analizador As IParserAccessor = nuevoControl
            analizador.AddParsedSubObject(New LiteralControl("Estatus de Facturas Electronicas"))
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLUsuario() As Label
            Dim nuevoControl As New Label()
            LUsuario = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.ID = "LUsuario"
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCFechaInicial() As HtmlInputText
            Dim nuevoControl As New HtmlInputText()
            CFechaInicial = nuevoControl
            nuevoControl.ID = "CFechaInicial"
            nuevoControl.Name = "CFechaInicial"
            DirectCast(nuevoControl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
            nuevoControl.Size = 10
            DirectCast(nuevoControl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCHoraInicial() As TextBox
            Dim nuevoControl As New TextBox()
            CHoraInicial = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.ID = "CHoraInicial"
            nuevoControl.Columns = 1
            nuevoControl.MaxLength = 4
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnCincoMinutos() As Button
            Dim nuevoControl As New Button()
            BtnCincoMinutos = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.ID = "BtnCincoMinutos"
            nuevoControl.Text = "Ultimos 5 Minutos"
            nuevoControl.Width = New Unit(160.0R, UnitType.Pixel)
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnIgualarFoliosRefID() As Button
            Dim nuevoControl As New Button()
            btnIgualarFoliosRefID = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.Font.Bold = True
            nuevoControl.Font.Size = FontUnit.Medium
            nuevoControl.ID = "btnIgualarFoliosRefID"
            nuevoControl.Text = "Igualar Folios Con RefID"
            nuevoControl.Height = New Unit(80.0R, UnitType.Pixel)
            nuevoControl.Width = New Unit(240.0R, UnitType.Pixel)
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCFechaFinal() As HtmlInputText
            Dim nuevoControl As New HtmlInputText()
            CFechaFinal = nuevoControl
            nuevoControl.ID = "CFechaFinal"
            nuevoControl.Name = "CFechaFinal"
            DirectCast(nuevoControl, IAttributeAccessor).SetAttribute("onclick", "displayCalendar(this);")
            nuevoControl.Size = 10
            DirectCast(nuevoControl, IAttributeAccessor).SetAttribute("title", "DD-MM-YYYY")
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCHoraFinal() As TextBox
            Dim nuevoControl As New TextBox()
            CHoraFinal = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.ID = "CHoraFinal"
            nuevoControl.Columns = 1
            nuevoControl.MaxLength = 4
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnUltimaHora() As Button
            Dim nuevoControl As New Button()
            BtnUltimaHora = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.ID = "BtnUltimaHora"
            nuevoControl.Text = "Ultima Hora"
            nuevoControl.Width = New Unit(160.0R, UnitType.Pixel)
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As ListItem
            Dim elemento As New ListItem()
            elemento.Value = " "
            elemento.Text = "-TODOS-"
            Return elemento
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As ListItem
            Dim elemento As New ListItem()
            elemento.Value = "GeneraCFD"
            elemento.Text = "-GeneraCFD-"
            Return elemento
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As ListItem
            Dim elemento As New ListItem()
            elemento.Value = "CancelaCFD"
            elemento.Text = "-CancelaCFD-"
            Return elemento
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As ListItem
            Dim elemento As New ListItem()
            elemento.Value = "EnviarCFD"
            elemento.Text = "-EnviarCFD-"
            Return elemento
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(ByVal __ctrl As ListItemCollection)
            __ctrl.Add(__BuildControl__control5())
            __ctrl.Add(__BuildControl__control6())
            __ctrl.Add(__BuildControl__control7())
            __ctrl.Add(__BuildControl__control8())
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlddOperacion() As DropDownList
            Dim nuevoControl As New DropDownList()
            ddOperacion = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.ID = "ddOperacion"
            __BuildControl__control4(nuevoControl.Items)
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlBtnTodas() As Button
            Dim nuevoControl As New Button()
            BtnTodas = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.ID = "BtnTodas"
            nuevoControl.Text = "Buscar"
            nuevoControl.Width = New Unit(160.0R, UnitType.Pixel)
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlchkSoloError() As CheckBox
            Dim nuevoControl As New CheckBox()
            chkSoloError = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.Text = "Solo Transacciones con Error"
            nuevoControl.ID = "chkSoloError"
            nuevoControl.Visible = True
            nuevoControl.Checked = True
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblErrores() As Label
            Dim nuevoControl As New Label()
            lblErrores = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.ID = "lblErrores"
            nuevoControl.ForeColor = System.Drawing.Color.Red
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(204, 204, 204)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As CommandField
            Dim campo As New CommandField()
            campo.DeleteText = "Reactivar"
            campo.ShowDeleteButton = True
            Return campo
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As DataControlFieldCollection)
            __ctrl.Add(__BuildControl__control11())
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControldgResultados() As GridView
            Dim nuevoControl As New GridView()
            dgResultados = nuevoControl
            nuevoControl.ApplyStyleSheetSkin(Me)
            nuevoControl.ID = "dgResultados"
            nuevoControl.Font.Size = FontUnit.Smaller
            nuevoControl.BorderColor = System.Drawing.Color.FromArgb(153, 153, 153)
            nuevoControl.BorderStyle = BorderStyle.Solid
            nuevoControl.BorderWidth = New Unit(1.0R, UnitType.Pixel)
            nuevoControl.BackColor = System.Drawing.Color.White
            nuevoControl.CellPadding = 3
            nuevoControl.GridLines = GridLines.Vertical
            nuevoControl.ForeColor = System.Drawing.Color.Black
            __BuildControl__control9(nuevoControl.AlternatingRowStyle)
            __BuildControl__control10(nuevoControl.Columns)
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlforma() As HtmlForm
            Dim nuevoControl As New HtmlForm()
            forma = nuevoControl
            nuevoControl.ID = "forma"
            Dim analizador As IParserAccessor = nuevoControl
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            analizador.AddParsedSubObject(__BuildControlidenvalidar())
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf))
            analizador.AddParsedSubObject(__BuildControlidenvalidar2())
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf))
            analizador.AddParsedSubObject(__BuildControladaptador())
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf))
            analizador.AddParsedSubObject(__BuildControlopcion())
            analizador.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18694, 1003, True))
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf & "    <table class=""TablaPrincipal"" align=""center"">" & vbCrLf & "        <tr>" & vbCrLf & vbTab & vbTab & "    <td align=""middle"">"))
            analizador.AddParsedSubObject(__BuildControlTitulo())
            analizador.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19697, 276, False))
            analizador.AddParsedSubObject(__BuildControlLUsuario())
            analizador.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19973, 339, True))
            analizador.AddParsedSubObject(__BuildControlCFechaInicial())
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            analizador.AddParsedSubObject(__BuildControlCHoraInicial())
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td colspan=""2"">" & vbCrLf & "                                        "))
            analizador.AddParsedSubObject(__BuildControlBtnCincoMinutos())
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td rowspan=""3"" align=""right"">" & vbCrLf & "                                        "))
            analizador.AddParsedSubObject(__BuildControlbtnIgualarFoliosRefID())
            analizador.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                </tr>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td>Fecha Final</td>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            analizador.AddParsedSubObject(__BuildControlCFechaFinal())
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            analizador.AddParsedSubObject(__BuildControlCHoraFinal())
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td  colspan=""2"">" & vbCrLf & "                                        "))
            analizador.AddParsedSubObject(__BuildControlBtnUltimaHora())
            analizador.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20312, 260, True))
            analizador.AddParsedSubObject(__BuildControlddOperacion())
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td colspan=""2"">" & vbCrLf & "                                        "))
            analizador.AddParsedSubObject(__BuildControlBtnTodas())
            analizador.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                </tr>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td colspan=""5"">"))
            analizador.AddParsedSubObject(__BuildControlchkSoloError())
            analizador.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                </tr>" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td>" & vbCrLf & "                                        "))
            analizador.AddParsedSubObject(__BuildControllblErrores())
            analizador.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20572, 419, True))
            analizador.AddParsedSubObject(__BuildControldgResultados())
            analizador.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20991, 258, True))
            Return nuevoControl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As facturacion_mantenimiento_facturas_estatus_factura_electronica_aspx)
            InitializeCulture()
            Dim cabecera As HtmlHead = __BuildControlHead1()
            Dim analizador As IParserAccessor = __ctrl
            analizador.AddParsedSubObject(cabecera)
            analizador.AddParsedSubObject(__BuildControlMensaje())
            analizador.AddParsedSubObject(__BuildControlforma())
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "<body>" & vbCrLf & "    ")
            __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
            If UCase(Application("BD")) <> "SELVOTO" Then
                Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
            End If
            __w.Write("</font>" & vbCrLf)
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & "    ")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>")
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 12322018
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
            Return AsyncPageBeginProcessRequest(context, cb, data)
        End Function

        <DebuggerNonUserCode()>
        Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
            AsyncPageEndProcessRequest(ar)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
