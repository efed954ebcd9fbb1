Imports privivan
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Profile
Imports System.Web.SessionState
Imports System.Web.UI

Namespace Global.ASP
    ''' <summary>
    ''' This is the page class for the top navigation menu. Its output is built entirely by the
    ''' render delegate and not from child controls.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class comunes_menu_arriba_operacion_aspx
        Inherits System.Web.UI.Page
        Implements IRequiresSessionState

        ''' <summary>
        ''' These shared fields are shared by every request for this page type. They are filled
        ''' once, by the first instance constructed.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/comunes/menu_arriba_operacion.aspx"
            ' Only the first instance reads the string resource and the file dependencies. Later
            ' instances reuse the shared values.
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies(0) As String
                dependencies(0) = "~/comunes/menu_arriba_operacion.aspx"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30,000,000 is about 347 days. In practice this
            ' request has no time limit.
            Server.ScriptTimeout = 30000000
        End Sub

        Protected ReadOnly Property Profile As DefaultProfile
            Get
                Return CType(Context.Profile, DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' With False, handlers named like Page_Load are not wired to page events automatically.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        Protected ReadOnly Property ApplicationInstance As global_asax
            Get
                Return CType(Context.ApplicationInstance, global_asax)
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As comunes_menu_arriba_operacion_aspx)
            InitializeCulture()
            ' The delegate replaces normal child rendering, so everything the page sends comes
            ' from __Render__control1.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        ''' <summary>
        ''' Renders the whole menu script. It first reads the user's options, the station and
        ''' configuration settings and the center list. Then it writes the top-level entries,
        ''' followed by the Operacion, Reportes, Facturacion, Facturacion Empresas and Vales
        ''' submenus, in that order.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)

            Dim permitir_asginar_id As Boolean
            Dim consolidase As Boolean
            Dim cobranzas_telefonicas As Boolean

            Dim conspagos, trasepagos, venta_comb, xacorte, facgas, concencorte As Boolean
            Dim chembargos, conregsemi, catalogos, facpetr, ctasxpagar, bancos, selecacuerdos As Boolean
            Dim operauto As Boolean
            Dim Fgas, fvig, canpag, vatpetr, vatgas, vartpet, petrcerra, petrdia, petrcbas, petrcbasrep As Boolean
            Dim vigadic, esbal, hpo, facempre, cancemp, manual, constands, ventasmanuales, cambiosdeprecio As Boolean
            Dim modelayout, facpostr, vales, gasoest, condespac, control, gtfextra, FacPVenta, VentasPV, unidades, confunid As Boolean
            Dim comfact, reimp, auditoria, seoperacion, sereportes, paobfac, cancfac As Boolean
            Dim tasvig, vigmcp As Boolean

            ' The connection string comes from application state under "Conexion".
            Dim ConnStr As String = CType(Application.Item("Conexion"), String)

            Dim strsql, CortesPC As String

            'declara variables
            Dim rs As SqlDataReader = Nothing
            Dim cmd As New SqlCommand

            strsql = ""
            CortesPC = ""
            conspagos = False : trasepagos = False : venta_comb = False : xacorte = False : facgas = False : concencorte = False
            chembargos = False : conregsemi = False : catalogos = False : facpetr = False : ctasxpagar = False : bancos = False : selecacuerdos = False
            operauto = False : Fgas = False : fvig = False : canpag = False : vatpetr = False : vatgas = False : vartpet = False : petrcerra = False : petrdia = False : petrcbas = False
            modelayout = False : facpostr = False : vales = False : petrcbasrep = False
            vigadic = False : esbal = False : hpo = False : facempre = False : cancemp = False : manual = False : constands = False : ventasmanuales = False : cambiosdeprecio = False
            gasoest = False : condespac = False : control = False : gtfextra = False : FacPVenta = False : VentasPV = False : unidades = False : confunid = False
            comfact = False : reimp = False : auditoria = False : seoperacion = False : sereportes = False : paobfac = False : cancfac = False
            tasvig = False : vigmcp = False

            'abrir conexion
            Dim sqlConn = New SqlConnection(ConnStr)
            sqlConn.Open()
            cmd.Connection = sqlConn

            Dim identificador As String
            ' The user is identified by the session value idenvalidar, not by any request data.
            identificador = CType(Session("idenvalidar"), String)

            permitir_asginar_id = False
            consolidase = False
            cobranzas_telefonicas = False

            'validar las opciones de usuario
            strsql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"

            cmd.CommandText = strsql
            ' A missing session value is sent as "" so that the parameter always carries a value.
            ' SqlClient rejects a parameter whose value is Nothing.
            cmd.Parameters.AddWithValue("@identificador", If(identificador, ""))
            rs = cmd.ExecuteReader
            ' Each row can only turn a flag on, never off. Repeated codes are harmless, and codes
            ' not listed below are ignored.
            While rs.Read

                Select Case rs.Item("opcion")
                    Case "11"
                        conspagos = True
                    Case "12"
                        trasepagos = True
                    Case "13"
                        venta_comb = True
                    Case "14"
                        xacorte = True
                    Case "15"
                        facgas = True
                    Case "31"
                        concencorte = True
                    Case "32"
                        chembargos = True
                    Case "93"
                        consolidase = True
                    Case "33"
                        conregsemi = True
                    Case "34"
                        catalogos = True
                    Case "21"
                        facpetr = True
                    Case "22"
                        ctasxpagar = True
                    Case "23"
                        bancos = True
                    Case "24"
                        selecacuerdos = True
                    Case "25"
                        operauto = True
                    Case "41"
                        Fgas = True
                    Case "42"
                        fvig = True
                    Case "43"
                        canpag = True
                    Case "44"
                        vatpetr = True
                    Case "69"
                        tasvig = True
                    Case "95"
                        vigmcp = True
                    Case "53"
                        vatgas = True
                    Case "91"
                        vartpet = True
                    Case "101"
                        petrcerra = True
                    Case "139"
                        petrcbasrep = True
                    Case "65"
                        petrdia = True
                    Case "67"
                        petrcbas = True
                    Case "111"
                        vigadic = True
                    Case "112"
                        esbal = True
                    Case "113"
                        hpo = True
                    Case "114"
                        facempre = True
                    Case "57"
                        cancemp = True
                    Case "59"
                        manual = True
                    Case "61"
                        constands = True
                    Case "63"
                        ventasmanuales = True
                    Case "73"
                        cambiosdeprecio = True
                    Case "75"
                        modelayout = True
                    Case "77"
                        facpostr = True
                    Case "79"
                        vales = True
                    Case "133"
                        control = True
                    Case "131"
                        gasoest = True
                    Case "135"
                        condespac = True
                    Case "137"
                        gtfextra = True
                    Case "99"
                        comfact = True
                    Case "81"
                        reimp = True
                    Case "83"
                        FacPVenta = True
                    Case "85"
                        VentasPV = True
                    Case "87"
                        unidades = True
                    Case "89"
                        confunid = True
                    Case "130"
                        auditoria = True
                    Case "127"
                        seoperacion = True
                    Case "129"
                        sereportes = True
                    Case "150"
                        paobfac = True
                    Case "107"
                        cancfac = True
                End Select
            End While
            ' The reader must be closed before the next ExecuteReader. Without MARS, a connection
            ' allows only one open reader at a time.
            rs.Close()
            ' Clearing the parameters lets the same SqlCommand run the later parameterless
            ' queries.
            cmd.Parameters.Clear()

            ' Only the fifth character of OpcionesEstacion from the first station row with NumEs >
            ' 0 is read. It is stored in both CortesPC and Session("cortesPC"). If no station row
            ' exists, CortesPC stays "" and the session key is not written.
            strsql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
            cmd.CommandText = strsql
            rs = cmd.ExecuteReader
            While rs.Read
                ' Every row read overwrites both values. With Top 1 there is at most one row.
                If rs.Item("Opcion") = "1" Then
                    CortesPC = "1"
                    Session("cortesPC") = "1"
                Else
                    CortesPC = "0"
                    Session("cortesPC") = "0"
                End If
            End While
            rs.Close()

            strsql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 7, 1) From TEstaciones Where NumEs > 0"
            ' The command runs this query. FE is the 13th character of the CodigoProducto value.
            ' "1" turns electronic invoicing on with method BUZONFISCAL, "2" turns it on with an
            ' empty method, and anything else turns it off.
            strsql = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
            ' The "0" default covers a missing CodigoProducto row. In that case MetodoFacturacionE
            ' is not written, and any earlier session value for it stays.
            Session("FacturacionElectronica") = "0"
            cmd.CommandText = strsql
            rs = cmd.ExecuteReader
            While rs.Read
                If rs.Item("FE") = "1" Or rs.Item("FE") = "2" Then
                    Session("FacturacionElectronica") = "1"
                    If rs.Item("FE") = "1" Then
                        Session("MetodoFacturacionE") = "BUZONFISCAL"
                    Else
                        Session("MetodoFacturacionE") = ""
                    End If
                Else
                    Session("FacturacionElectronica") = "0"
                    Session("MetodoFacturacionE") = ""
                End If
            End While
            rs.Close()

            Dim ModoDeDespacho As Boolean = False
            ' Both Variable and Valor are trimmed before comparing. Any value other than "0" turns
            ' dispatch mode on. With no row it stays False, and with several rows the last one
            ' read wins.
            strsql = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
            cmd.CommandText = strsql
            rs = cmd.ExecuteReader
            While rs.Read
                If rs.Item("ModoDeDespacho") = "0" Then
                    ModoDeDespacho = False
                Else
                    ModoDeDespacho = True
                End If
            End While
            rs.Close()

            Dim strCTR As String = ""

            ' This builds one menu entry per active center. Centers with NumCentro <= 0 or marked
            ' 'BORRADO.' are left out. With two centers, strCTR holds two aI(...) calls, and the
            ' center-related entries are enabled.
            strsql = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            cmd.CommandText = strsql
            rs = cmd.ExecuteReader
            While rs.Read
                strCTR = strCTR & "aI(""text=" & Trim(rs.Item("Descripcion")) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(rs.Item("NumCentro")) & ";"");"
                ' This becomes True as soon as one center row is read. It gates the "a Centros"
                ' sales entries under Operacion.
                cobranzas_telefonicas = True
            End While
            permitir_asginar_id = True
            If Not tasvig And Not vigmcp And trasepagos And Not vatgas And facempre Then
                permitir_asginar_id = False
            End If

            rs.Close()

            ' All data needed for rendering is held in locals at this point, so the connection is
            ' closed before any output is written.
            sqlConn.Close()

            ' Fixed script text is taken from the page's string resource by offset and length.
            ' Those spans sit between the dynamic entries, so the order of the writes must be
            ' kept.
            __w.Write(vbCrLf & "aI(""showmenu=Operacion;text=Operacion;"");" & vbCrLf)
            If sereportes Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
            End If
            ' The Reportes, Vales and Modulos headers are always written, whatever the user's
            ' options.
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            ' The Facturacion header depends on this flag set. The Facturacion submenu body
            ' further down is written regardless, and only its entries are gated.
            If paobfac Or cambiosdeprecio Or vales Or comfact Or control Or reimp Or FacPVenta Or VentasPV Or unidades Or confunid Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
            End If
            If cambiosdeprecio Or modelayout Or facpostr Or vales Or reimp Or FacPVenta Or VentasPV Or unidades Or confunid Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
            End If
            ' Each submenu is a with(milonic=new menuname("...")){ block. The leading "}" closes
            ' the previous block, so every block opened here must be closed by a later write.
            __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If venta_comb Then
                __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;"");" & vbCrLf)
                ' Center-specific sales entries appear only when at least one center exists.
                If cobranzas_telefonicas Then
                    __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;"");" & vbCrLf)
                If cobranzas_telefonicas Then
                    __w.Write(vbCrLf & "aI(""text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;"");" & vbCrLf)
            End If
            If unidades Then
                __w.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
            End If
            If VentasPV Then
                __w.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/cancelarnotas/cancelar_movimientos.aspx;"");" & vbCrLf)
            End If
            If cancfac Then
                __w.Write(vbCrLf & "aI(""text=Cancelar Movimientos;url=/privivan/gasolinera/operacion/cancelarnotas/cancelar_movimientos.aspx;"");" & vbCrLf & "aI(""text=Cancelar Movimientos Masivo;url=/privivan/gasolinera/operacion/cancelarnotas/cancelar_movimientos_masivo.aspx;"");" & vbCrLf)
            End If
            If bancos Then
                __w.Write(vbCrLf & "aI(""text=Ventas Manuales Contado;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx;"");" & vbCrLf & "aI(""text=Punto de Venta Aceites;url=/privivan/gasolinera/operacion/puntoventa/punto_venta_aceites.aspx;"");" & vbCrLf)
            End If
            ' This test and the next are exclusive on CortesPC. When CortesPC is "" because there
            ' was no station row, neither entry is written, even if vatgas is set.
            If vatgas And CortesPC = "0" Then
                __w.Write(vbCrLf & "aI(""text=Iniciar Turno;url=/privivan/gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte.aspx;"");" & vbCrLf & "aI(""text=Corte de Turno;url=/privivan/gasolinera/administracion/corteturno/listar_cortes_turno.aspx;"");" & vbCrLf & "aI(""text=Corte por Despachador;url=/privivan/gasolinera/administracion/corteturno/corte_turno1.aspx;"");" & vbCrLf & "aI(""text=Corte de Turno por Zonas;url=/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_zonas.aspx;"");" & vbCrLf & "aI(""text=Edicion de Cortes de Turno;url=/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_edicion.aspx;"");" & vbCrLf & "aI(""text=Modo de Despacho;url=/privivan/gasolinera/operacion/mododedespacho/mododedespacho.aspx;"");" & vbCrLf)
            End If
            If vatgas And CortesPC = "1" Then
                __w.Write(vbCrLf & "aI(""text=Iniciar Turno;url=/privivan/gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte_masivo_sencillo2.aspx;"");" & vbCrLf & "aI(""text=Exhibidores por Despachador;url=/privivan/gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte_masivo_sencillo_exhibidores.aspx;"");" & vbCrLf & "aI(""text=Terminar Turno;url=/privivan/gasolinera/administracion/corteturno/listar_despachadores_terminar_corte_masivo_sencillo.aspx;"");" & vbCrLf & "aI(""text=Corte de Turno;url=/privivan/gasolinera/administracion/corteturno/corte_turno_pc.aspx;"");" & vbCrLf & "aI(""text=Edicion de Cortes de Turno;url=/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_edicion_pc.aspx;"");" & vbCrLf & "aI(""text=Modo de Despacho;url=/privivan/gasolinera/operacion/mododedespacho/mododedespacho.aspx;"");" & vbCrLf)
            End If
            If petrcerra Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
            End If
            If petrcbasrep Then
                __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
            End If
            If seoperacion Then
                __w.Write(vbCrLf & "aI(""text=Captura de Datos Extra;url=/privivan/gasolinera/operacion/capturadatosextra/captura_datos_extra.aspx;"");" & vbCrLf)
            End If
            If petrdia Then
                __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
            End If
            ' The dispatchers entry needs both the permission and dispatch mode to be on.
            If vatgas And ModoDeDespacho Then
                __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If cancemp Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
            End If
            If manual Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
                ' The center list built above is inserted into the Reportes menu, between the
                ' fixed general reports and the custom reports.
                __w.Write(strCTR)
                __w.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
            End If
            If constands Then
                __w.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
            End If
            If gtfextra Then
                __w.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
            End If
            If confunid Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
            End If
            ' This closes the Operacion/Reportes output and opens the Facturacion submenu. The
            ' entries after it use the same flags as the header condition above, but each one is
            ' tested on its own.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If vales Then
                __w.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
            End If
            If comfact Then
                __w.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
            End If
            If paobfac Then
                __w.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
            End If
            If manual Then
                __w.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
            End If
            If FacPVenta Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
            End If
            If unidades Then
                ' The tab only affects the layout of the emitted script.
                __w.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
            End If
            If cambiosdeprecio Or modelayout Or facpostr Or vales Or comfact Or reimp Or FacPVenta Or VentasPV Or unidades Or confunid Then
                __w.Write(vbCrLf & "aI(""text=Mantenimiento de Facturas;url=/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx;"");" & vbCrLf & "aI(""text=Estatus Factura Electronica;url=/privivan/facturacion/mantenimiento_facturas/estatus_factura_electronica.aspx;"");" & vbCrLf & "aI(""text=Series de Facturas;url=/privivan/facturacion/series/series_facturas.aspx;"");" & vbCrLf & "aI(""text=Factura Mensual No Facturado;url=/privivan/facturacion/factura_mensual/factura_mensual_nofacturado.aspx;"");" & vbCrLf & "aI(""text=Cancelar Notas;url=/privivan/gasolinera/operacion/cancelarnotas/cancelar_notas.aspx;"");" & vbCrLf)
            End If
            If reimp Then
                __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If facpostr Then
                __w.Write(vbCrLf & "aI(""text=Factura Credito Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=6;"");" & vbCrLf & "aI(""text=Cobrar 1 por ciento;url=/privivan/facturacion/cobrar1porciento/cobrar1porciento.aspx;"");" & vbCrLf)
            End If
            If modelayout Then
                __w.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
            End If
            If cambiosdeprecio Then
                __w.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
            End If
            If cambiosdeprecio Or facpostr Then
                __w.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Consultar Vales shows when the user holds any one of the four voucher options that
            ' have their own entries below.
            If gasoest Or control Or condespac Or gtfextra Then
                __w.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
            End If
            If gasoest Then
                __w.Write(vbCrLf & "aI(""text=Crear Vales;url=/privivan/vales/crear_vales.aspx;"");" & vbCrLf)
            End If
            If gasoest Then
                __w.Write(vbCrLf & "aI(""text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;"");" & vbCrLf)
            End If
            If control Then
                __w.Write(vbCrLf & "aI(""text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;"");" & vbCrLf)
            End If
            If condespac Then
                __w.Write(vbCrLf & "aI(""text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;"");" & vbCrLf)
            End If
            If gtfextra Then
                __w.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
            End If
            If gtfextra Then
                __w.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
            End If
            ' This closing resource span must stay last, after the Vales block.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Consultas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf & vbCrLf & "aI(""text=Movimientos;url=/privivan/gasolinera/consultas/movimientos/selvoto_movimientos.aspx;"");" & vbCrLf & "aI(""text=Monitor de Movimientos;url=/privivan/gasolinera/consultas/movimientos/movimientos_visual.aspx;"");" & vbCrLf & "aI(""text=Movimiento;url=/privivan/gasolinera/consultas/movimientos/selvoto_movimiento.aspx;"");" & vbCrLf & "aI(""text=Identificadores;url=/privivan/gasolinera/consultas/identificadores/identificadores.aspx;"");" & vbCrLf & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Modulos"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf & vbCrLf & "aI(""text=Catalogos;url=/privivan/selvoto.asp;"");" & vbCrLf & "aI(""text=Configuracion;url=/privivan/selvoto_configuracion.aspx;"");" & vbCrLf & vbCrLf & "}" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' This turns on request validation for form, query string and cookie values when they
            ' are read.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1300730220
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class
End Namespace
