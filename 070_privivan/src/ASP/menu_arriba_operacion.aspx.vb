' Writes a JavaScript menu definition for the operation area, where each menu entry is an aI(...)
' call and each submenu is a with(milonic=new menuname("Name")){...} block. FrameworkInitialize
' calls __BuildControlTree, which makes __Render__control1 the page's only render step. That step
' opens one SQL connection from the application's "Conexion" string and reads the permission codes
' of the user named by Session("idenvalidar"), then station and configuration flags, then the list
' of centers, and closes the connection before writing anything. Each menu entry is then written
' only if its permission flags are set. As a side effect it stores cortesPC,
' FacturacionElectronica and MetodoFacturacionE in session. The output opens with top-level
' entries followed by a bare "}" that has no opening brace in this output, so it only forms valid
' script when embedded after one.
Imports privivan
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Profile
Imports System.Web.SessionState
Imports System.Web.UI

Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class comunes_menu_arriba_operacion_aspx
        Inherits System.Web.UI.Page
        Implements IRequiresSessionState

        ''' <summary>
        ''' Shared by all instances: __initialized makes the setup in New run once,
        ''' __fileDependencies holds the dependency list built then, and __stringResource stays
        ''' Nothing and is handed to SetStringResourcePointer.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Every instance sets its own virtual path. Only the first instance builds the shared
        ''' dependency list, which holds just this page's own path, and later instances reuse it.
        ''' ScriptTimeout is in seconds, so this value lets a request run for a very long time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/comunes/menu_arriba_operacion.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies(0) As String
                dependencies(0) = "~/comunes/menu_arriba_operacion.aspx"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Casts the request's profile with CType, which throws InvalidCastException if the profile
        ''' object is not a DefaultProfile.
        ''' </summary>
        Protected ReadOnly Property Profile As DefaultProfile
            Get
                Return CType(Context.Profile, DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Returning False stops handlers such as Page_Load from being wired up by name, so the
        ''' page produces output only through the render delegate set in __BuildControlTree.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Gives typed access to the application object. Like Profile, the CType cast throws if the
        ''' running application instance is not a global_asax.
        ''' </summary>
        Protected ReadOnly Property ApplicationInstance As global_asax
            Get
                Return CType(Context.ApplicationInstance, global_asax)
            End Get
        End Property

        ''' <summary>
        ''' Adds no child controls. It applies the culture first and then registers
        ''' __Render__control1, so rendering this page means calling that method with the response
        ''' writer.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As comunes_menu_arriba_operacion_aspx)
            InitializeCulture()
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        ''' <summary>
        ''' Works in two phases, reading first and then writing. All database reads and session
        ''' updates finish and the connection is closed before the first Write. The menu text is
        ''' then emitted in a fixed order: the top-level bar, then the Operacion, Reportes,
        ''' Facturacion, Facturacion Empresas, Vales, Consultas and Modulos submenus, each gated by
        ''' the flags collected in the first phase.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)

            Dim permitido As Boolean
            Dim opcion93 As Boolean
            ' Becomes True as soon as one center row is read. It adds the "a Centros" sales
            ' entries in Operacion, next to the menuCentros text that goes into Reportes.
            Dim hayCentros As Boolean

            ' There is one flag per permission code, named after its code, except code 13, which
            ' sets venta_comb. All start False (see the resets below), so a code missing from the
            ' user's rows leaves its menu entries out.
            Dim opcion11, opcion12, venta_comb, opcion14, opcion15, opcion31 As Boolean
            Dim opcion32, opcion33, opcion34, opcion21, opcion22, opcion23, opcion24 As Boolean
            Dim opcion25 As Boolean
            Dim opcion41, opcion42, opcion43, opcion44, opcion53, opcion91, opcion101, opcion65, opcion67, opcion139 As Boolean
            Dim opcion111, opcion112, opcion113, opcion114, opcion57, opcion59, opcion61, opcion63, opcion73 As Boolean
            Dim opcion75, opcion77, opcion79, opcion131, opcion135, opcion133, opcion137, opcion83, opcion85, opcion87, opcion89 As Boolean
            Dim opcion99, opcion81, opcion130, opcion127, opcion129, opcion150, opcion107 As Boolean
            Dim opcion69, opcion95 As Boolean

            ' Read from application state on every render. If the key is missing, the connection
            ' string is Nothing and Open inside the Try fails.
            Dim ConnStr As String = CType(Application.Item("Conexion"), String)

            Dim strsql, CortesPC As String

            'declara variables
            Dim rs As SqlDataReader = Nothing
            ' A single command object serves every query in turn. Only its CommandText changes,
            ' and parameters are cleared after the first query, which is the only one that uses
            ' one.
            Dim cmd As New SqlCommand

            strsql = ""
            CortesPC = ""
            opcion11 = False : opcion12 = False : venta_comb = False : opcion14 = False : opcion15 = False : opcion31 = False
            opcion32 = False : opcion33 = False : opcion34 = False : opcion21 = False : opcion22 = False : opcion23 = False : opcion24 = False
            opcion25 = False : opcion41 = False : opcion42 = False : opcion43 = False : opcion44 = False : opcion53 = False : opcion91 = False : opcion101 = False : opcion65 = False : opcion67 = False
            opcion75 = False : opcion77 = False : opcion79 = False : opcion139 = False
            opcion111 = False : opcion112 = False : opcion113 = False : opcion114 = False : opcion57 = False : opcion59 = False : opcion61 = False : opcion63 = False : opcion73 = False
            opcion131 = False : opcion135 = False : opcion133 = False : opcion137 = False : opcion83 = False : opcion85 = False : opcion87 = False : opcion89 = False
            opcion99 = False : opcion81 = False : opcion130 = False : opcion127 = False : opcion129 = False : opcion150 = False : opcion107 = False
            opcion69 = False : opcion95 = False

            'abrir conexion
            Dim sqlConn = New SqlConnection(ConnStr)
            ' The Finally closes the connection even if a query or a Write throws. Closing an
            ' already closed SqlConnection does nothing, so the earlier Close before the writes
            ' does no harm.
            Try
            sqlConn.Open()
            cmd.Connection = sqlConn

            Dim identificador As String
            ' This is the only user input the queries use. A missing session value is replaced
            ' with "" when it is bound, so the parameter always has a value.
            identificador = CType(Session("idenvalidar"), String)

            permitido = False
            opcion93 = False
            hayCentros = False

            'validar las opciones de usuario
            strsql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"

            ' The left outer join yields one row per authorized option. A user with no options
            ' still returns one row, whose opcion is DBNull; Convert.ToString turns that into "",
            ' which matches no Case and leaves every flag False.
            cmd.CommandText = strsql
            cmd.Parameters.AddWithValue("@identificador", If(identificador, ""))
            rs = cmd.ExecuteReader
            ' Each row sets at most one flag. A code that appears twice just sets the same flag
            ' again, and codes not listed in the Select are ignored.
            While rs.Read

                ' Matching compares exact text. A numeric column value of 11 converts to "11" and
                ' matches, but a stored value such as " 11" or "011" would not.
                Select Case Convert.ToString(rs.Item("opcion"))
                    Case "11"
                        opcion11 = True
                    Case "12"
                        opcion12 = True
                    Case "13"
                        ' Code 13 is the only one with a descriptive variable name. It gates the
                        ' whole block of ticket, manual and mass-credit sales entries in
                        ' Operacion.
                        venta_comb = True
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
            ' The reader must be closed before the next ExecuteReader on the same connection,
            ' since a connection without multiple active result sets allows only one open reader.
            rs.Close()
            ' Removes @identificador so the later parameterless queries run on the same command
            ' without a leftover parameter.
            cmd.Parameters.Clear()

            ' Takes the 5th character of OpcionesEstacion from one station with NumEs > 0. TOP 1
            ' has no ORDER BY, so which station is used is not fixed when several qualify. For
            ' OpcionesEstacion "ABCD1XYZ" the character is "1".
            strsql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
            cmd.CommandText = strsql
            rs = cmd.ExecuteReader
            While rs.Read
                ' A "1" selects the PC shift-cut menu entries and any other character selects the
                ' standard ones. With no station row the loop never runs, CortesPC stays "", and
                ' Session("cortesPC") keeps whatever value it held before.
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
            ' Reads the 13th character of the Valor stored for the CodigoProducto variable in
            ' TConfiguracion. That single character decides the two electronic invoicing session
            ' values below.
            strsql = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"
            ' This default holds if no configuration row is found. In that case MetodoFacturacionE
            ' is not written and keeps its earlier session value.
            Session("FacturacionElectronica") = "0"
            cmd.CommandText = strsql
            rs = cmd.ExecuteReader
            While rs.Read
                ' Character "1" sets FacturacionElectronica "1" and MetodoFacturacionE
                ' "BUZONFISCAL"; character "2" sets FacturacionElectronica "1" and
                ' MetodoFacturacionE ""; any other character sets "0" and "". For example, a Valor
                ' whose 13th character is "2" yields "1" and "".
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
            ' Both the variable name and the value are trimmed, so padding in either column does
            ' not affect the match. A trimmed Valor of "0" turns the mode off, any other value
            ' turns it on, and a missing row leaves it False. If several rows match, the last one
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

            ' Collects one aI(...) entry per center. It is written only inside the Reportes
            ' submenu, and only when code 59 is present.
            Dim menuCentros As String = ""

            ' This builds one menu entry per active center. Centers with NumCentro <= 0 or marked
            ' 'BORRADO.' are left out. With two centers, menuCentros holds two aI(...) calls, and the
            ' center-related entries are enabled.
            strsql = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
            cmd.CommandText = strsql
            rs = cmd.ExecuteReader
            While rs.Read
                ' Only the description is JavaScript-encoded, so quotes or backslashes in a center
                ' name cannot end the script string early. For Descripcion "Norte " and NumCentro
                ' 3 this appends
                ' aI("text=Norte;url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=3;");
                menuCentros = menuCentros & "aI(""text=" & HttpUtility.JavaScriptStringEncode(Trim(rs.Item("Descripcion"))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(rs.Item("NumCentro")) & ";"");"
                hayCentros = True
            End While
            permitido = True
            If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
                permitido = False
            End If

            rs.Close()

            ' Closes the connection before any output is written, so no database connection is
            ' held while the menu text is produced.
            sqlConn.Close()

            ' The top-level bar always shows Operacion, Reportes, Vales and Modulos. Consultas
            ' needs code 129, and the two invoicing entries need the code sets tested below.
            ' Submenu bodies are written regardless, so a top-level entry such as Reportes can
            ' open an empty submenu when none of its codes is present.
            __w.Write(vbCrLf & "aI(""showmenu=Operacion;text=Operacion;"");" & vbCrLf)
            If opcion129 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
            ' This set and the next one differ. This one includes 150, 99 and 133 but not 75 or
            ' 77. A user holding only code 75 therefore sees Facturacion Empresas but not
            ' Facturacion.
            If opcion150 Or opcion73 Or opcion79 Or opcion99 Or opcion133 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
            End If
            If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
            End If
            ' Ends the top-level entries with "}" and opens the Operacion submenu. Every submenu
            ' header repeats the same margin, vertStyle and offset settings.
            __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If venta_comb Then
                __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;"");" & vbCrLf)
                ' Both center variants need code 13 and at least one center row. The V2 and M
                ' values passed to centros_disponibles.aspx tell the ticket-based link apart from
                ' the manual one.
                If hayCentros Then
                    __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;"");" & vbCrLf)
                If hayCentros Then
                    __w.Write(vbCrLf & "aI(""text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;"");" & vbCrLf)
                End If
                __w.Write(vbCrLf & "aI(""text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;"");" & vbCrLf)
            End If
            ' Code 87 also adds Pagos a Facturas in the Facturacion submenu, and both entries
            ' point to the same pagos_facturas.aspx page.
            If opcion87 Then
                __w.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
            End If
            ' Shares its target, cancelar_movimientos.aspx, with the Cancelar Movimientos entry
            ' that code 107 adds below.
            If opcion85 Then
                __w.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/cancelarnotas/cancelar_movimientos.aspx;"");" & vbCrLf)
            End If
            If opcion107 Then
                __w.Write(vbCrLf & "aI(""text=Cancelar Movimientos;url=/privivan/gasolinera/operacion/cancelarnotas/cancelar_movimientos.aspx;"");" & vbCrLf & "aI(""text=Cancelar Movimientos Masivo;url=/privivan/gasolinera/operacion/cancelarnotas/cancelar_movimientos_masivo.aspx;"");" & vbCrLf)
            End If
            If opcion23 Then
                ' Code 23 adds two entries at once: manual cash sales and the oils point of sale.
                __w.Write(vbCrLf & "aI(""text=Ventas Manuales Contado;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_manuales_contado.aspx;"");" & vbCrLf & "aI(""text=Punto de Venta Aceites;url=/privivan/gasolinera/operacion/puntoventa/punto_venta_aceites.aspx;"");" & vbCrLf)
            End If
            ' This test and the next are exclusive on CortesPC. When CortesPC is "" because there
            ' was no station row, neither entry is written, even if opcion53 is set.
            If opcion53 And CortesPC = "0" Then
                ' Standard shift-cut set: start shift, shift cut, cut per attendant, cut by zones,
                ' editing of cuts, and dispatch mode.
                __w.Write(vbCrLf & "aI(""text=Iniciar Turno;url=/privivan/gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte.aspx;"");" & vbCrLf & "aI(""text=Corte de Turno;url=/privivan/gasolinera/administracion/corteturno/listar_cortes_turno.aspx;"");" & vbCrLf & "aI(""text=Corte por Despachador;url=/privivan/gasolinera/administracion/corteturno/corte_turno1.aspx;"");" & vbCrLf & "aI(""text=Corte de Turno por Zonas;url=/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_zonas.aspx;"");" & vbCrLf & "aI(""text=Edicion de Cortes de Turno;url=/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_edicion.aspx;"");" & vbCrLf & "aI(""text=Modo de Despacho;url=/privivan/gasolinera/operacion/mododedespacho/mododedespacho.aspx;"");" & vbCrLf)
            End If
            If opcion53 And CortesPC = "1" Then
                ' PC shift-cut set: it uses the mass start and finish pages, a per-attendant
                ' display entry, and the _pc variants of the cut and editing pages, and ends with
                ' the same dispatch mode entry.
                __w.Write(vbCrLf & "aI(""text=Iniciar Turno;url=/privivan/gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte_masivo_sencillo2.aspx;"");" & vbCrLf & "aI(""text=Exhibidores por Despachador;url=/privivan/gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte_masivo_sencillo_exhibidores.aspx;"");" & vbCrLf & "aI(""text=Terminar Turno;url=/privivan/gasolinera/administracion/corteturno/listar_despachadores_terminar_corte_masivo_sencillo.aspx;"");" & vbCrLf & "aI(""text=Corte de Turno;url=/privivan/gasolinera/administracion/corteturno/corte_turno_pc.aspx;"");" & vbCrLf & "aI(""text=Edicion de Cortes de Turno;url=/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_edicion_pc.aspx;"");" & vbCrLf & "aI(""text=Modo de Despacho;url=/privivan/gasolinera/operacion/mododedespacho/mododedespacho.aspx;"");" & vbCrLf)
            End If
            If opcion101 Then
                __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
            End If
            If opcion139 Then
                __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
            End If
            If opcion127 Then
                __w.Write(vbCrLf & "aI(""text=Captura de Datos Extra;url=/privivan/gasolinera/operacion/capturadatosextra/captura_datos_extra.aspx;"");" & vbCrLf)
            End If
            If opcion65 Then
                __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
            End If
            ' Depends on CortesPC only through code 53, not directly. With no station row, this
            ' entry can still appear while both shift-cut sets stay hidden.
            If opcion53 And ModoDeDespacho Then
                __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
            End If
            ' Closes Operacion and opens Reportes. Code 59 controls three things: the gas station
            ' reports here, the center entries from menuCentros, and the monthly invoice report
            ' under Facturacion.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Reportes"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion57 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
            End If
            If opcion59 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
                ' menuCentros goes between Credito y Debito and Personalizados. With no centers it
                ' is "" and adds nothing.
                __w.Write(menuCentros)
                __w.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
            End If
            If opcion61 Then
                __w.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
            End If
            If opcion137 Then
                __w.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
            End If
            If opcion89 Then
                __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
            End If
            ' Factura Rapida, Factura Tickets and Factura PV all use listar_empresas_factura.aspx
            ' and pass opcion 4, 5 and 8. The same page takes 1, 2, 6 and 7 under Facturacion
            ' Empresas and 9 under Vales.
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
                ' The leading tab is whitespace in the emitted script and has no effect on the
                ' menu.
                __w.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
            End If
            ' Unlike the top-level Facturacion test, this set includes 75 and 77 but not 150 or
            ' 133. A user with only code 75 therefore gets these five entries even though the
            ' top-level Facturacion entry is hidden.
            If opcion73 Or opcion75 Or opcion77 Or opcion79 Or opcion99 Or opcion81 Or opcion83 Or opcion85 Or opcion87 Or opcion89 Then
                __w.Write(vbCrLf & "aI(""text=Mantenimiento de Facturas;url=/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx;"");" & vbCrLf & "aI(""text=Estatus Factura Electronica;url=/privivan/facturacion/mantenimiento_facturas/estatus_factura_electronica.aspx;"");" & vbCrLf & "aI(""text=Series de Facturas;url=/privivan/facturacion/series/series_facturas.aspx;"");" & vbCrLf & "aI(""text=Factura Mensual No Facturado;url=/privivan/facturacion/factura_mensual/factura_mensual_nofacturado.aspx;"");" & vbCrLf & "aI(""text=Cancelar Notas;url=/privivan/gasolinera/operacion/cancelarnotas/cancelar_notas.aspx;"");" & vbCrLf)
            End If
            If opcion81 Then
                __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
            End If
            ' Opens Facturacion Empresas. A single code can add two entries: 77 adds credit-ticket
            ' invoicing and the one-percent charge, and 75 adds deposit and prepaid-debit
            ' invoicing.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            If opcion77 Then
                __w.Write(vbCrLf & "aI(""text=Factura Credito Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=6;"");" & vbCrLf & "aI(""text=Cobrar 1 por ciento;url=/privivan/facturacion/cobrar1porciento/cobrar1porciento.aspx;"");" & vbCrLf)
            End If
            If opcion75 Then
                __w.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
            End If
            If opcion73 Then
                __w.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
            End If
            ' Automatic invoicing appears for either the cash invoicing code 73 or the
            ' credit-ticket code 77.
            If opcion73 Or opcion77 Then
                __w.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
            ' Consulting vales is granted by any of the four vale codes. Each other vale action
            ' needs its own code.
            If opcion131 Or opcion133 Or opcion135 Or opcion137 Then
                __w.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
            End If
            ' Code 131 adds both Crear Vales and, through the next test, Imprimir Vales.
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
            ' Code 137 adds Caducar Vales and Inventario de Vales here, and the Vales report under
            ' Reportes.
            If opcion137 Then
                __w.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
            End If
            If opcion137 Then
                ' The report URL and its parameters are placed inside the liga value of
                ' abrir_pagina.htm exactly as written, with no extra encoding.
                __w.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
            End If
            ' Consultas and Modulos have fixed entries and need no permission flag. The final "}"
            ' closes the Modulos block and ends the output.
            __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Consultas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf & vbCrLf & "aI(""text=Movimientos;url=/privivan/gasolinera/consultas/movimientos/selvoto_movimientos.aspx;"");" & vbCrLf & "aI(""text=Monitor de Movimientos;url=/privivan/gasolinera/consultas/movimientos/movimientos_visual.aspx;"");" & vbCrLf & "aI(""text=Movimiento;url=/privivan/gasolinera/consultas/movimientos/selvoto_movimiento.aspx;"");" & vbCrLf & "aI(""text=Identificadores;url=/privivan/gasolinera/consultas/identificadores/identificadores.aspx;"");" & vbCrLf & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Modulos"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf & vbCrLf & "aI(""text=Catalogos;url=/privivan/selvoto.asp;"");" & vbCrLf & "aI(""text=Configuracion;url=/privivan/selvoto_configuracion.aspx;"");" & vbCrLf & vbCrLf & "}" & vbCrLf)
            Finally
            sqlConn.Close()
            End Try
        End Sub

        ''' <summary>
        ''' The order matters. The base setup runs first, then the render delegate is registered,
        ''' and the shared file dependencies are attached. Request.ValidateInput last makes later
        ''' reads of the form, query string and cookies validate their values.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed constant rather than computing a value from the page.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1300730220
        End Function

        ''' <summary>
        ''' Adds no work of its own; each request goes straight to the base Page handling, which
        ''' leads to FrameworkInitialize and the render delegate.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class
End Namespace
