Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Page class that ASP.NET creates for captura_datos_extra.aspx. It inherits the code-behind class,
''' and the builder methods below fill that class's fields (idenvalidar, Titulo, PC1 to PC28 and
''' others). The constructor does a one-time shared set-up. FrameworkInitialize builds a head and a
''' form under the page. Rendering goes through __Render__control1, which renders the head; the
''' head's own delegate, __Render__control2, queries the database and writes a permission-dependent
''' menu script.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class gasolinera_operacion_capturadatosextra_captura_datos_extra_aspx

    Inherits Global.gasolinera_operacion_capturadatosextra_captura_datos_extra

    Implements System.Web.SessionState.IRequiresSessionState
    Implements System.Web.IHttpAsyncHandler

    ''' <summary>
    ''' Guards the one-time block in the constructor. It is False until the first instance has
    ''' stored the dependency list and True after that. Being Shared, it is seen by every instance
    ''' in the application domain.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' The value that SetStringResourcePointer receives in FrameworkInitialize. The constructor
    ''' assigns it Nothing during the one-time set-up.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Holds the wrapped form of the seven dependency paths. GetWrappedFileDependencies produces it
    ''' once, and AddWrappedFileDependencies attaches it to each instance in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' MyBase.New runs first, so the code-behind base is fully constructed before this page
        ' sets its path, timeout and compatibility mode.
        MyBase.New()
        ' This is the same path as the first entry of the dependency list built below.
        Me.AppRelativeVirtualPath = "~/gasolinera/operacion/capturadatosextra/captura_datos_extra.aspx"
        ' The shared fields are filled once per application domain and reused by every later
        ' instance of this page.
        If Not __initialized Then
            __stringResource = Nothing
            ' Dim dependencies(6) declares seven elements, indexes 0 to 6. Adding a file means
            ' raising the bound as well.
            Dim dependencies(6) As String
            ' The list holds the page markup and its code-behind, then the control_pos_carga user
            ' control and its code, then three included pages under ~/comunes.
            dependencies(0) = "~/gasolinera/operacion/capturadatosextra/captura_datos_extra.aspx"
            dependencies(1) = "~/gasolinera/operacion/capturadatosextra/captura_datos_extra.aspx.vb"
            dependencies(2) = "~/controles/control_pos_carga.ascx"
            dependencies(3) = "~/controles/control_pos_carga.ascx.vb"
            dependencies(4) = "~/comunes/menu_arriba_operacion.aspx"
            dependencies(5) = "~/comunes/arriba.asp"
            dependencies(6) = "~/comunes/idents.asp"
            ' A change to any file in this list invalidates the page so that it is rebuilt.
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' Raised last, after __fileDependencies has been assigned. Later constructions skip
            ' the whole block and reuse the stored list.
            __initialized = True
        End If
        ' ScriptTimeout is in seconds and applies to the whole server request.
        Me.Server.ScriptTimeout = 30000000
        ' AspCompatMode runs the request on a single-threaded apartment thread.
        ' BeginProcessRequest below relies on it through AspCompatBeginProcessRequest.
        Me.AspCompatMode = True
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            ' With auto events off, handlers such as Page_Load are not bound by name. They run
            ' only if wired explicitly, for example with Handles.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Builds the stylesheet link that becomes Controls(0) of the head. The href is site-absolute
    ''' under /privivan, so it does not depend on the folder this page lives in.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlLink
        Dim __ctrl As New HtmlLink()
        __ctrl.Href = "/privivan/css/Estilo3.css"
        ' HtmlLink has no Rel property, so rel is set through IAttributeAccessor and written out
        ' as a plain attribute.
        CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the page title, which becomes Controls(1) of the head.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlTitle
        Dim __ctrl As New HtmlTitle()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        ' The title text is a literal child control. HtmlTitle renders its children between the
        ' title tags.
        __parser.AddParsedSubObject(New LiteralControl(".:OPERACION:. SELVOTO"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        ' The head's content is written by __Render__control2, which also queries the database for
        ' the menu on every render.
        Dim __ctrl As New HtmlHead("head")
        ' Built and added first, so the link takes index 0 of the head's Controls.
        ' __Render__control2 renders it by that index before anything else.
        Dim __ctrl1 As HtmlLink = Me.__BuildControl__control3()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(__ctrl1)
        ' Added second, so the title takes index 1. __Render__control2 renders it near the end,
        ' after the menu script.
        Dim __ctrl2 As HtmlTitle = Me.__BuildControl__control4()
        __parser.AddParsedSubObject(__ctrl2)
        ' Rendering is handed to __Render__control2, so the link and the title appear only where
        ' that method renders them by index.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control2))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Render delegate for the head. It reads the user's option codes into Boolean flags, then runs
    ''' four more queries on the same open connection: station options, invoicing configuration,
    ''' dispatch mode and centres. It stores cortesPC, FacturacionElectronica and MetodoFacturacionE
    ''' in Session and writes a menu script whose items depend on those flags. Each reader is closed
    ''' before the next ExecuteReader reuses the command.
    ''' </summary>
    Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Controls(0) is the stylesheet link added first in __BuildControl__control2. Everything
        ' after it in this method runs on every render, including the database queries.
        parameterContainer.Controls(0).RenderControl(__w)
        ' Writes the next fixed block of the head from the string resource, by offset and length,
        ' right after the stylesheet link.
        Me.WriteUTF8ResourceString(__w, 10653, 354, True)

        ' Session values are Objects. CType to String gives Nothing when the key is absent, and
        ' the parameter added below turns that into "".
        Dim idenvalidar As String = CType(Session("idenvalidar"), String)

        Dim conn As SqlConnection = Nothing
        ' One command object carries all five queries, and only CommandText changes between them.
        ' The @identificador parameter added for the first query stays in Parameters for the later
        ' ones, which do not refer to it.
        Dim command As New SqlCommand
        Dim reader As SqlDataReader = Nothing

        ' The connection string is read from application state under the key Conexion, so this
        ' page uses whatever database the application has configured there.
        Dim cadenaconexion As String = CType(Application("Conexion"), String)


        ' Reused for each query text in turn.
        Dim cadenasql As String = ""
        Dim CortesPorPC As String = ""


        ' Each flag starts False and becomes True only when the first query returns its matching
        ' option code. A user with no matching codes gets a menu made of the unconditional entries
        ' and fixed resource blocks alone.
        Dim P11 As Boolean = False
        Dim P12 As Boolean = False
        Dim P13 As Boolean = False
        Dim P14 As Boolean = False
        Dim P15 As Boolean = False

        Dim P31 As Boolean = False
        Dim P32 As Boolean = False
        Dim P93 As Boolean = False

        Dim P33 As Boolean = False
        Dim P34 As Boolean = False

        Dim P21 As Boolean = False
        Dim P22 As Boolean = False
        Dim P23 As Boolean = False
        Dim P24 As Boolean = False
        Dim P25 As Boolean = False

        Dim P41 As Boolean = False
        Dim P42 As Boolean = False
        Dim P43 As Boolean = False
        Dim P44 As Boolean = False
        Dim P69 As Boolean = False
        Dim P95 As Boolean = False
        Dim P53 As Boolean = False
        Dim P91 As Boolean = False
        Dim P101 As Boolean = False
        Dim permitido As Boolean = False
        Dim P139 As Boolean = False
        Dim P65 As Boolean = False
        Dim P67 As Boolean = False
        Dim P111 As Boolean = False
        Dim P112 As Boolean = False
        Dim P113 As Boolean = False
        Dim P114 As Boolean = False

        Dim P57 As Boolean = False
        Dim P59 As Boolean = False
        Dim P61 As Boolean = False
        Dim P63 As Boolean = False

        Dim P73 As Boolean = False
        Dim P75 As Boolean = False
        Dim P77 As Boolean = False
        Dim P79 As Boolean = False

        Dim P133 As Boolean = False
        Dim P131 As Boolean = False

        Dim P135 As Boolean = False
        Dim P137 As Boolean = False
        Dim P99 As Boolean = False

        Dim P81 As Boolean = False
        Dim P83 As Boolean = False
        Dim P85 As Boolean = False
        Dim P87 As Boolean = False
        Dim P89 As Boolean = False

        Dim C130 As Boolean = False
        ' Set from the ModoDeDespacho configuration row. Together with P53 it gates the
        ' dispatcher-positions entry in the Operacion menu.
        Dim ModoDeDespacho As Boolean = False
        Dim P127 As Boolean = False
        Dim P129 As Boolean = False
        Dim P150 As Boolean = False
        Dim P107 As Boolean = False

        ' Becomes True as soon as the centre query returns one row. It gates the two centre
        ' variants of the sales entries under P13.
        Dim blnCentros As Boolean = False


        ' Created before Try, so conn already refers to a connection object when the Finally block
        ' closes it.
        conn = New SqlConnection(cadenaconexion)
        Try
        ' Opening inside Try means a failed open still reaches Finally. SqlConnection.Close on a
        ' connection that never opened does not throw.
        conn.Open()
        ' Attached once here; every later query reuses the same command and connection without
        ' setting Connection again.
        command.Connection = conn

        ' The outer join returns one row per option assigned to the user whose identificador
        ' matches.
        cadenasql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        ' A missing session value is sent as an empty string, so the parameter always carries a
        ' value rather than Nothing.
        command.Parameters.AddWithValue("@identificador", If(idenvalidar, ""))

        command.CommandText = cadenasql
        ' The reader is closed before the next ExecuteReader on this command, because the later
        ' queries share the connection.
        reader = command.ExecuteReader()

        ' Example: a user holding options 13 and 59 produces two rows, which set P13 and P59. A
        ' user with no options still produces one row through the left join, with opcion NULL.
        ' DBNull.ToString() gives "", which matches no Case, so every flag stays False. An unknown
        ' identificador returns no rows at all, with the same outcome.
        While reader.Read()

            ' Each joined row carries one option code, and the code is matched as text. A code not
            ' listed here is ignored, and a repeated code only sets the same flag again, so the
            ' order of the rows never matters.
            Select Case reader("opcion").ToString()

                ' panel 1
                Case "11"
                    P11 = True
                Case "12"
                    P12 = True
                Case "13"
                    P13 = True
                Case "14"
                    P14 = True
                Case "15"
                    P15 = True


                    ' panel 2
                Case "31"
                    P31 = True
                Case "32"
                    P32 = True
                Case "93"
                    P93 = True

                Case "33"
                    P33 = True
                Case "34"
                    P34 = True

                    ' panel 3
                Case "21"
                    P21 = True
                Case "22"
                    P22 = True
                Case "23"
                    P23 = True
                Case "24"
                    P24 = True
                Case "25"
                    P25 = True


                    ' panel 4
                Case "41"
                    P41 = True
                Case "42"
                    P42 = True
                Case "43"
                    P43 = True
                Case "44"
                    P44 = True
                Case "69"
                    P69 = True

                Case "95"
                    P95 = True

                Case "53"
                    P53 = True

                Case "91"
                    P91 = True

                Case "101"
                    P101 = True

                Case "139"
                    P139 = True

                Case "65"
                    P65 = True

                Case "67"
                    P67 = True

                Case "111"
                    P111 = True

                Case "112"
                    P112 = True

                Case "113"
                    P113 = True

                Case "114"
                    P114 = True

                    ' panel permisos
                Case "57"
                    P57 = True
                Case "59"
                    P59 = True
                Case "61"
                    P61 = True
                Case "63"
                    P63 = True

                    ' panel facturas pagos
                Case "73"
                    P73 = True
                Case "75"
                    P75 = True
                Case "77"
                    P77 = True
                Case "79"
                    P79 = True
                Case "133"
                    P133 = True
                Case "131"
                    P131 = True
                Case "135"
                    P135 = True
                Case "137"
                    P137 = True
                Case "99"
                    P99 = True

                    ' panel 5   
                Case "81"
                    P81 = True
                Case "83"
                    P83 = True
                Case "85"
                    P85 = True
                Case "87"
                    P87 = True
                Case "89"
                    P89 = True

                Case "130"
                    C130 = True

                Case "127"
                    P127 = True

                Case "129"
                    P129 = True

                Case "150"
                    P150 = True

                Case "107"
                    P107 = True

            End Select

        End While
        ' Closing here frees the connection for the station query. Opening a second reader while
        ' this one is open would fail on a connection without multiple active result sets.
        reader.Close()


        '++++++++++++++++++++ SELECCIONAR LA OPERACION DE CORTES POR PC ++++++++++++++++++++++++
        cadenasql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 5, 1) From TEstaciones Where NumEs > 0"
        ' --------------------------------------------
        command.CommandText = cadenasql
        ' With no matching row the loop body never runs. CortesPorPC then stays "" and
        ' Session("cortesPC") keeps whatever an earlier request stored.
        reader = command.ExecuteReader()
        ' Top 1 limits this loop to one pass at most. SUBSTRING takes the fifth character of
        ' OpcionesEstacion, and a shorter value gives "", which falls into the Else branch.
        While reader.Read()
            ' Example: a fifth character of "1" stores "1" in both CortesPorPC and
            ' Session("cortesPC"). A fifth character of "0", "2" or "" stores "0" in both. With
            ' Option Strict Off, the column value is compared to "1" through late binding.
            If reader("Opcion") = "1" Then
                CortesPorPC = "1"
                Session("cortesPC") = "1"
            Else
                CortesPorPC = "0"
                Session("cortesPC") = "0"
            End If
        End While
        ' Closed before the invoicing query reuses the command.
        reader.Close()
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++


        '++++++++++++++++++++ VALIDACION PARA MOSTRAR LA NUMERACION DE FACTURACION ELECTRONICA SE EN ENCUENTRA ACTIVADO EN SELVOTO ++++++++++++++++++++++++
        cadenasql = "Select Top 1 Opcion = SUBSTRING(OpcionesEstacion, 7, 1) From TEstaciones Where NumEs > 0"

        ' Only this query is executed. It reads the 13th character of the CodigoProducto value,
        ' and a shorter value yields "", which counts as off.
        cadenasql = "Select Top 1 FE     = SUBSTRING(Valor           ,13, 1) From TConfiguracion Where Variable = 'CodigoProducto'"

        ' The default is set before reading, so with no matching row electronic invoicing is off
        ' for this session. MetodoFacturacionE is not touched in that case and keeps any earlier
        ' session value.
        Session("FacturacionElectronica") = "0"

        ' --------------------------------------------
        command.CommandText = cadenasql
        ' Top 1 limits this query to one row at most. The character read is compared as text
        ' against "1" and "2".
        reader = command.ExecuteReader()
        While reader.Read()
            ' "1" and "2" both turn electronic invoicing on, but only "1" selects BUZONFISCAL; "2"
            ' leaves the method empty. Any other character turns it off. If several rows match,
            ' the last one read wins.
            If ((reader("FE") = "1") Or (reader("FE") = "2")) Then
                Session("FacturacionElectronica") = "1"

                If (reader("FE") = "1") Then
                    Session("MetodoFacturacionE") = "BUZONFISCAL"
                Else
                    Session("MetodoFacturacionE") = ""
                End If
            Else
                Session("FacturacionElectronica") = "0"
                Session("MetodoFacturacionE") = ""
            End If

        End While
        ' Closed before the dispatch-mode query reuses the command.
        reader.Close()
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        '++++++++++++++++++++ SELECCIONAR EL MODO DE DESPACHO ++++++++++++++++++++++++
        cadenasql = "Select ModoDeDespacho = LTrim(RTrim(Valor)) From TConfiguracion Where LTrim(RTrim(Variable)) = 'ModoDeDespacho'"
        ' --------------------------------------------
        command.CommandText = cadenasql
        ' With no row, ModoDeDespacho stays False. Any value other than "0", including an empty one, sets
        ' it True. With several rows the last one read wins.
        reader = command.ExecuteReader()
        ' Both sides of the Where are trimmed, so a Variable stored with padding still matches,
        ' and the loop compares the trimmed Valor.
        While reader.Read()
            ' Example: a Valor of " 0 " arrives as "0" and keeps ModoDeDespacho False. A Valor of
            ' "1" or "2" sets it True.
            If reader("ModoDeDespacho") = "0" Then
                ModoDeDespacho = False
            Else
                ModoDeDespacho = True
            End If
        End While
        ' Closed before the centre query reuses the command.
        reader.Close()
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++


        '++++++++++++++++++++ SELECIONAR LOS CENTROS A LOS CUALES SE PUEDEN TRASPASAR TICKETS ++++++++++++++++++++++++
        Dim menuCentros As String = ""

        ' Rows whose Descripcion is exactly 'BORRADO.' and rows with NumCentro <= 0 are left out
        ' of the centre list.
        cadenasql = "Select Descripcion, IPClientes, NumCentro from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
        ' --------------------------------------------
        command.CommandText = cadenasql
        reader = command.ExecuteReader()
        ' Example: two centre rows produce two aI items that point to the same
        ' redirigir_a_centro.aspx page and differ only in NumCentro, which is trimmed but not
        ' encoded. Descripcion goes through JavaScriptStringEncode, so quotes and backslashes in
        ' it are escaped inside the script string.
        While reader.Read()
            ' Each centre adds one complete aI("text=...;url=...;"); item. The string is written
            ' only inside the Reportes menu when P59 is set; it is not used elsewhere.
            menuCentros = menuCentros & "aI(""text=" & HttpUtility.JavaScriptStringEncode(Trim(reader("Descripcion"))) & ";url=/privivan/gasolinera/operacion/ventascombustibles/redirigir_a_centro.aspx?NumCentro=" & Trim(reader("NumCentro")) & ";"");"
            ' At least one centre row turns on the two "a Centros" entries under P13.
            blnCentros = True
        End While
        permitido = True
        If (P69 = False And P95 = False And P12 = True And P53 = False And P114 = True) Then
            permitido = False
        End If
        ' Closed before the connection itself is closed, which ends the database work for this
        ' render.
        reader.Close()
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++


        conn.Close()

        ' From here the menu script is built by interleaving fixed resource blocks with
        ' conditional writes. Each "}" closes one menuname block before the next "with(milonic=new
        ' menuname(...)){" opens. A write moved across one of those boundaries lands in a
        ' different menu.
        Me.WriteUTF8ResourceString(__w, 11007, 2127, False)
        ' Loads the menu script library from /privivan/comunes/menu.asp and opens an inline
        ' script. Its first brace begins the top-level item list, which the "}" written together
        ' with the Vales and Modulos entries closes.
        __w.Write("<script language=""JavaScript"" src=""/privivan/comunes/menu.asp""></script>" & vbCrLf & "<script language=""JavaScript"">{")
        ' Consultas appears in the top bar only with option 129. The showmenu value names the
        ' submenu that opens from this entry.
        If P129 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/consultas.gif;showmenu=Consultas;text=Consultas;"");" & vbCrLf)
        End If
        ' Reportes is written for every user, whether or not any report flag is set.
        __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/reportes.gif;showmenu=Reportes;text=Reportes;"");" & vbCrLf)
        ' The Facturacion top-level entry is shown only when at least one of these flags is set.
        ' Keep this list in step with the conditions inside the Facturacion block below, or the
        ' entry may open an empty menu or be missing while its items exist.
        If P150 Or P73 Or P79 Or P99 Or P133 Or P81 Or P83 Or P85 Or P87 Or P89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacion.gif;showmenu=Facturacion;text=Facturación;"");" & vbCrLf)
        End If
        ' Same rule for the Facturacion Empresas entry: keep these flags in step with the
        ' conditions in that menu's block.
        If P73 Or P75 Or P77 Or P79 Or P81 Or P83 Or P85 Or P87 Or P89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturacionempresas.gif;showmenu=Facturacion Empresas;text=Facturación Empresas;"");" & vbCrLf)
        End If
        ' Vales and Modulos are top-level entries for every user. This same write closes the
        ' top-level list and opens the Operacion menu with vertical style, a margin of 3 and a top
        ' offset of 2.
        __w.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Operacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' Example: with P13 and one centre row, five items are written in this order: ticket
        ' sales, ticket sales to centres, manual sales, manual sales to centres, mass credits.
        ' With no centre rows, only three are written.
        If P13 Then
            __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets.aspx;"");" & vbCrLf)
            ' The centre variants of the sales pages are offered only when at least one centre was
            ' found above.
            If blnCentros Then
                __w.Write(vbCrLf & "aI(""text=Ventas Basadas en Ticket a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""text=Ventas Manuales;url=/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles.aspx;"");" & vbCrLf)
            If blnCentros Then
                __w.Write(vbCrLf & "aI(""text=Ventas Manuales a Centros;url=/privivan/gasolinera/operacion/ventascombustibles/centros_disponibles.aspx?V2=1&M=1;"");" & vbCrLf)
            End If
            __w.Write(vbCrLf & "aI(""text=Abonos Masivos;url=/privivan/gasolinera/operacion/ventascombustibles/abonos_masivos.aspx;"");" & vbCrLf)
        End If
        ' P87 also adds Pagos a Facturas to the Facturacion menu, so the one flag controls both
        ' payment entries.
        If P87 Then
            __w.Write(vbCrLf & "aI(""text=Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/pagos_cuenta.aspx;"");" & vbCrLf)
        End If
        ' Cancelling account payments has its own flag, P85, separate from P87, which governs
        ' creating them.
        If P85 Then
            __w.Write(vbCrLf & "aI(""text=Canc. de Pagos a la Cuenta;url=/privivan/gasolinera/operacion/pagocuenta/canc_pagos_cuenta.aspx;"");" & vbCrLf)
        End If
        ' The P107 and P23 items come from the string resource rather than inline text, so their
        ' text and target are fixed by the resource offset and length.
        If P107 Then
            Me.WriteUTF8ResourceString(__w, 13134, 384, True)
        End If
        If P23 Then
            Me.WriteUTF8ResourceString(__w, 13518, 350, True)
        End If
        ' Exactly one of this pair fires when P53 is set and CortesPorPC is "0" or "1". If
        ' TEstaciones returned no row, CortesPorPC stays "" and neither is written.
        If P53 And CortesPorPC = "0" Then
            Me.WriteUTF8ResourceString(__w, 13868, 340, True)
        End If
        If P53 And CortesPorPC = "1" Then
            Me.WriteUTF8ResourceString(__w, 14208, 680, True)
        End If
        ' Ticket reprinting depends on P101 alone, with no check of station options.
        If P101 Then
            __w.Write(vbCrLf & "aI(""text=ReImpresion Tickets;url=/privivan/gasolinera/operacion/reimpresion_tickets/reimpresion_tickets.aspx;"");" & vbCrLf)
        End If
        If P139 Then
            __w.Write(vbCrLf & "aI(""text=Transaccion de Pago Electronico;url=/privivan/gasolinera/operacion/transaccionespagoelectronico/estatus_transacciones_pagoelectronico.aspx;"");" & vbCrLf)
        End If
        ' Another resource-based item, written only for option 127.
        If P127 Then
            Me.WriteUTF8ResourceString(__w, 14888, 333, True)
        End If
        ' The manual finalisation entry depends on P65 alone.
        If P65 Then
            __w.Write(vbCrLf & "aI(""text=Finalizar Manualmente una Venta;url=/privivan/gasolinera/operacion/manualmente/manualmente.aspx;"");" & vbCrLf)
        End If
        ' This entry needs both P53 and a dispatch mode other than "0".
        If P53 And ModoDeDespacho Then
            __w.Write(vbCrLf & "aI(""text=Despachadores en Posiciones de Carga;url=/privivan/gasolinera/operacion/despachadoresenPC/despachadoresenPC.aspx;"");" & vbCrLf)
        End If
        If P67 And Not P67 Then
            __w.Write(vbCrLf & "aI(""text=Autoservicio;url=/privivan/gasolinera/operacion/autoservicio/autoservicio.aspx?idenvalidar=")
            __w.Write(Session("idenvalidar"))
            __w.Write(";"");" & vbCrLf)
        End If
        ' This fixed block from the resource closes the Operacion menu and opens the next one
        ' before the report items are written.
        Me.WriteUTF8ResourceString(__w, 15221, 1038, True)
        ' The report items begin here, inside the menu opened by the preceding resource block.
        If P57 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/empresas2.gif;text=Empresa;url=/privivan/reportes/repempresas/listar_empresas.aspx;"");" & vbCrLf)
        End If
        ' Example: with P59 and two centre rows, the report menu lists Gasolinera, Credito y
        ' Debito, the two centre items, then Personalizados and Especiales. P59 also adds Reporte
        ' para Factura Mensual to the Facturacion menu further down.
        If P59 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/estacion2.gif;text=Gasolinera;url=/privivan/reportes/repgasolinera/reportes_gasolinera.aspx;"");" & vbCrLf & "aI(""text=Credito y Debito;url=/privivan/reportes/repgasolinera/reportes_general_empresas.aspx;"");" & vbCrLf)
            ' menuCentros is "" when no centre row was found, so in that case this write adds
            ' nothing.
            __w.Write(menuCentros)
            __w.Write(vbCrLf & "aI(""text=Personalizados;url=/privivan/reportes/reportespersonalizados/reportes_personalizados.aspx;"");" & vbCrLf & "aI(""text=Especiales;url=/privivan/reportes/reportesespeciales/reportes_especiales.aspx;"");" & vbCrLf)
        End If
        ' Listados depends on P61 alone.
        If P61 Then
            __w.Write(vbCrLf & "aI(""text=Listados;url=/privivan/reportes/listados/listados.aspx;"");" & vbCrLf)
        End If
        ' P137 also gates Caducar Vales and Inventario de Vales in the Vales menu.
        If P137 Then
            __w.Write(vbCrLf & "aI(""text=Vales;url=/privivan/reportes/repvales/reportes_vales.aspx;"");" & vbCrLf)
        End If
        If P63 Then
        End If
        ' The invoice reports entry carries its own image, like Empresa and Gasolinera.
        If P89 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/facturas.gif;text=Facturas;url=/privivan/reportes/facturas/reportes_facturas.aspx;"");" & vbCrLf)
        End If
        ' Closes the report menu and opens Facturacion with the same margin, style and offset as
        ' the other submenus.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' Factura Rapida, Factura Tickets, Factura PV, Factura Vales, Factura Contado, Deposito
        ' and Debito PrePagada all target listar_empresas_factura.aspx. They differ only in the
        ' opcion query value.
        If P79 Then
            __w.Write(vbCrLf & "aI(""text=Factura Rapida;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=4;"");" & vbCrLf)
        End If
        If P99 Then
            __w.Write(vbCrLf & "aI(""text=Factura Tickets;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=5;"");" & vbCrLf)
        End If
        If P150 Then
            __w.Write(vbCrLf & "aI(""text=Factura PV;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=8;"");" & vbCrLf)
        End If
        If P59 Then
            __w.Write(vbCrLf & "aI(""text=Reporte para Factura Mensual;url=/privivan/facturacion/factura_mensual/factura_mensual.aspx;"");" & vbCrLf)
        End If
        ' Invoice reprinting is governed by P83.
        If P83 Then
            __w.Write(vbCrLf & "aI(""text=ReImpresion Facturas;url=/privivan/facturacion/reimpresion/reimpresion.aspx;"");" & vbCrLf)
        End If
        ' This item is written with a leading tab, which the script ignores as whitespace.
        If P87 Then
            __w.Write(vbCrLf & vbTab & "aI(""text=Pagos a Facturas;url=/privivan/facturacion/pagosfacturas/pagos_facturas.aspx;"");" & vbCrLf)
        End If
        ' This fixed block is added to the Facturacion menu when any invoicing flag, including
        ' P75, P77 or P85, is set.
        If P73 Or P75 Or P77 Or P79 Or P99 Or P81 Or P83 Or P85 Or P87 Or P89 Then
            ' The resource block lands between the reprint and payment items and Modificar
            ' Facturas, so moving this check changes the order of the Facturacion items.
            Me.WriteUTF8ResourceString(__w, 16259, 456, True)
        End If
        ' Modifying invoices depends on P81 alone.
        If P81 Then
            __w.Write(vbCrLf & "aI(""text=Modificar Facturas;url=/privivan/facturacion/modifica_facturas/modifica_facturas.aspx;"");" & vbCrLf)
        End If
        ' Closes Facturacion and opens Facturacion Empresas.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Facturacion Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' A resource-based item, written only for option 77.
        If P77 Then
            Me.WriteUTF8ResourceString(__w, 16715, 289, True)
        End If
        ' One flag writes two items, Factura Deposito with opcion 2 and Factura Debito PrePagada
        ' with opcion 7.
        If P75 Then
            __w.Write(vbCrLf & "aI(""text=Factura Deposito;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=2;"");" & vbCrLf & "aI(""text=Factura Debito PrePagada;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=7;"");" & vbCrLf)
        End If
        ' Cash invoices use opcion 1 of the same list page.
        If P73 Then
            __w.Write(vbCrLf & "aI(""text=Factura Contado;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=1;"");" & vbCrLf)
        End If
        ' Automatic invoicing is shown for either P73 or P77.
        If P73 Or P77 Then
            __w.Write(vbCrLf & "aI(""text=Facturación Automatica;url=/privivan/facturacion/factura_automatica/factura_automatica.aspx;"");" & vbCrLf)
        End If
        ' Closes Facturacion Empresas and opens the Vales menu.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Vales"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' Consulting vouchers is offered to anyone holding at least one voucher option.
        If P131 Or P133 Or P135 Or P137 Then
            __w.Write(vbCrLf & "aI(""text=Consultar Vales;url=/privivan/vales/consultar_vales.aspx;"");" & vbCrLf)
        End If
        ' Crear Vales and Imprimir Vales are both tied to P131, through two separate checks.
        If P131 Then
            __w.Write(vbCrLf & "aI(""text=Crear Vales;url=/privivan/vales/crear_vales.aspx;"");" & vbCrLf)
        End If
        If P131 Then
            __w.Write(vbCrLf & "aI(""text=Imprimir Vales;url=/privivan/vales/imprimir_vales.aspx;"");" & vbCrLf)
        End If
        ' Factura Vales sits in the Vales menu but targets the invoicing list page with opcion 9.
        If P133 Then
            __w.Write(vbCrLf & "aI(""text=Factura Vales;url=/privivan/facturacion/listar_empresas_factura.aspx?opcion=9;"");" & vbCrLf)
        End If
        ' Changing voucher state is governed by P135.
        If P135 Then
            __w.Write(vbCrLf & "aI(""text=Cambiar Estado de Vales;url=/privivan/vales/estado_vales.aspx;"");" & vbCrLf)
        End If
        If P137 Then
            __w.Write(vbCrLf & "aI(""text=Caducar Vales;url=/privivan/vales/caducar_vales.aspx;"");" & vbCrLf)
        End If
        ' The inventory report opens through abrir_pagina.htm. The report URL and its options are
        ' carried in the liga parameter, with loca and nomb alongside it.
        If P137 Then
            __w.Write(vbCrLf & "aI(""text=Inventario de Vales;url=/privivan/comunes/abrir_pagina.htm?liga=/privivan/reportes/repvales/reporte_vales.aspx?TipoReporte=1&Detallado=0&loca=/privivan/selvoto_operacion.aspx&nomb=ReporteVales;"");" & vbCrLf)
        End If
        ' Closes the Vales menu and then the inline script element.
        __w.Write(vbCrLf & "}</script>")
        ' The rest of the head comes from the resource in three blocks, one before the title and
        ' two after it.
        Me.WriteUTF8ResourceString(__w, 17004, 939, False)
        ' Controls(1) of the head is the HtmlTitle, because __BuildControl__control2 adds the link
        ' first and the title second. The title is therefore rendered after the menu script.
        ' Changing the order in which they are added changes what these indexes point to.
        parameterContainer.Controls(1).RenderControl(__w)
        ' Written after the title, completing the head.
        Me.WriteUTF8ResourceString(__w, 17943, 332, True)
        Me.WriteUTF8ResourceString(__w, 18275, 440, True)
        Finally
            ' Closing in Finally releases the connection when a query or a write throws. When the
            ' earlier close has already run, this second Close does nothing.
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the AJAX toolkit script manager and stores it in ToolkitScriptManager1 so the
    ''' code-behind can reach it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlToolkitScriptManager1() As AjaxControlToolkit.ToolkitScriptManager
        Dim __ctrl As New AjaxControlToolkit.ToolkitScriptManager()
        Me.ToolkitScriptManager1 = __ctrl
        ' The theme skin is applied to the control before its ID is assigned.
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "ToolkitScriptManager1"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        ' The hidden inputs sit directly in the form. The form is not a naming container, so each
        ' field posts under its own ID.
        Me.idenvalidar = __ctrl
        ' The type is written as a plain attribute on the input tag.
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "idenvalidar"
        __ctrl.Name = "idenvalidar"
        Return __ctrl
    End Function

    ''' <summary>
    ''' The same pattern as idenvalidar, for the second hidden field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlidenvalidar2() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.idenvalidar2 = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "idenvalidar2"
        __ctrl.Name = "idenvalidar2"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden field adaptador, bound to its code-behind field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControladaptador() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.adaptador = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "adaptador"
        __ctrl.Name = "adaptador"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden field opcion, bound to its code-behind field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlopcion() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        Me.opcion = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "opcion"
        __ctrl.Name = "opcion"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the Titulo label. Its literal child becomes the text rendered inside the label's
    ''' span.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTitulo() As Label
        Dim __ctrl As New Label()
        Me.Titulo = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Titulo"
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl("Captura de Datos Extra"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the refresh image button with refresh.gif. Clicking it submits the form by post.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlBtnActualizar() As ImageButton
        Dim __ctrl As New ImageButton()
        Me.BtnActualizar = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "BtnActualizar"
        __ctrl.ImageUrl = "/privivan/design/refresh.gif"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Server-side text box for CNumEmpresa. Columns = 1 only affects output if the box is later
    ''' made visible.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumEmpresa() As TextBox
        Dim __ctrl As New TextBox()
        Me.CNumEmpresa = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumEmpresa"
        ' When Visible is False the text box is not written to the HTML at all, so the browser
        ' never sees or posts it.
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    ''' <summary>
    ''' Same set-up as CNumEmpresa, for CNumUsuario.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCNumUsuario() As TextBox
        Dim __ctrl As New TextBox()
        Me.CNumUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "CNumUsuario"
        __ctrl.Visible = False
        __ctrl.Columns = 1
        Return __ctrl
    End Function

    ''' <summary>
    ''' LUsuario gets the Labels class but no text from the markup, so it renders an empty span
    ''' unless Text is set.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlLUsuario() As Label
        Dim __ctrl As New Label()
        Me.LUsuario = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "LUsuario"
        __ctrl.CssClass = "Labels"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC1() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC1 = __ctrl
        ' The user control is attached to this page before its properties are set. All 28
        ' positions start hidden and render only if Visible is later set to True.
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC1"
        Return __ctrl
    End Function

    ''' <summary>
    ''' PC2 to PC28 repeat the PC1 pattern. Only the field they fill and their ID change, and each
    ''' ID must stay distinct within the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC2() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC2 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC2"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC3() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC3 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC3"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC4() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC4 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC4"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC5() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC5 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC5"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC6() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC6 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC6"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC7() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC7 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC7"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC8() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC8 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC8"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC9() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC9 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC9"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC10() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC10 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC10"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC11() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC11 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC11"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC12() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC12 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC12"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC13() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC13 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC13"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC14() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC14 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC14"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC15() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC15 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC15"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC16() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC16 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC16"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC17() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC17 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC17"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC18() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC18 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC18"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC19() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC19 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC19"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC20() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC20 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC20"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC21() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC21 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC21"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC22() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC22 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC22"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC23() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC23 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC23"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC24() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC24 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC24"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC25() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC25 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC25"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC26() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC26 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC26"
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC27() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC27 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC27"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Last of the 28 positions, filling PC28 and closing the fourth table row.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPC28() As controles_control_pos_carga_ascx
        Dim __ctrl As New controles_control_pos_carga_ascx()
        Me.PC28 = __ctrl
        __ctrl.InitializeAsUserControl(Me.Page)
        __ctrl.Visible = False
        __ctrl.ID = "PC28"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the form with its children in output order: the script manager, four hidden fields, a
    ''' resource literal, the title row with Titulo and BtnActualizar, the two server text boxes,
    ''' the header row with LUsuario, and the 28-position table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlforma() As HtmlForm
        Dim __ctrl As New HtmlForm()
        Me.forma = __ctrl
        __ctrl.ID = "forma"
        __ctrl.Name = "forma"
        ' The form submits by post, so the hidden fields and the button click arrive in the
        ' request body.
        __ctrl.Method = "post"
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        ' The script manager is the first control in the form, ahead of any control that may
        ' register scripts with it.
        Dim __ctrl1 As AjaxControlToolkit.ToolkitScriptManager = Me.__BuildControlToolkitScriptManager1()
        __parser.AddParsedSubObject(__ctrl1)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim __ctrl2 As HtmlInputHidden = Me.__BuildControlidenvalidar()
        __parser.AddParsedSubObject(__ctrl2)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim __ctrl3 As HtmlInputHidden = Me.__BuildControlidenvalidar2()
        __parser.AddParsedSubObject(__ctrl3)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim __ctrl4 As HtmlInputHidden = Me.__BuildControladaptador()
        __parser.AddParsedSubObject(__ctrl4)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim __ctrl5 As HtmlInputHidden = Me.__BuildControlopcion()
        __parser.AddParsedSubObject(__ctrl5)
        ' This literal comes from the string resource at a fixed offset and length. It stays valid
        ' only while the resource it points into is the same.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18715, 1003, True))
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""TablaPrincipal"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">"))
        Dim __ctrl6 As Label = Me.__BuildControlTitulo()
        __parser.AddParsedSubObject(__ctrl6)
        ' A run of non-breaking spaces separates the title label from the refresh button in the
        ' same cell.
        __parser.AddParsedSubObject(New LiteralControl("&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & vbCrLf & "                        "))
        Dim __ctrl7 As ImageButton = Me.__BuildControlBtnActualizar()
        __parser.AddParsedSubObject(__ctrl7)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<hr />" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim __ctrl8 As TextBox = Me.__BuildControlCNumEmpresa()
        __parser.AddParsedSubObject(__ctrl8)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim __ctrl9 As TextBox = Me.__BuildControlCNumUsuario()
        __parser.AddParsedSubObject(__ctrl9)
        ' Opens the green-headed table whose first row holds the caption and, in the next cell,
        ' LUsuario.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""middle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    <table class=""TablaSecVerde"" width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr bgColor=""#006600"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""80%"">Captura de Datos Extra:</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
        Dim __ctrl10 As Label = Me.__BuildControlLUsuario()
        __parser.AddParsedSubObject(__ctrl10)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colSpan=""2"">" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    <table cellpadding=""3"" cellspacing=""3"" width=""100%"" style=""color:Black"" class=""TablaAncha"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        ' Positions are laid out seven per table row: PC1-PC7, PC8-PC14, PC15-PC21 and PC22-PC28.
        ' Each one sits in its own centred cell.
        Dim __ctrl11 As controles_control_pos_carga_ascx = Me.__BuildControlPC1()
        __parser.AddParsedSubObject(__ctrl11)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl12 As controles_control_pos_carga_ascx = Me.__BuildControlPC2()
        __parser.AddParsedSubObject(__ctrl12)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl13 As controles_control_pos_carga_ascx = Me.__BuildControlPC3()
        __parser.AddParsedSubObject(__ctrl13)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl14 As controles_control_pos_carga_ascx = Me.__BuildControlPC4()
        __parser.AddParsedSubObject(__ctrl14)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl15 As controles_control_pos_carga_ascx = Me.__BuildControlPC5()
        __parser.AddParsedSubObject(__ctrl15)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl16 As controles_control_pos_carga_ascx = Me.__BuildControlPC6()
        __parser.AddParsedSubObject(__ctrl16)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl17 As controles_control_pos_carga_ascx = Me.__BuildControlPC7()
        __parser.AddParsedSubObject(__ctrl17)
        ' After PC7 the literal closes the first row of positions and opens the next. The same
        ' closing literal follows PC14 and PC21.
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        </tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl18 As controles_control_pos_carga_ascx = Me.__BuildControlPC8()
        __parser.AddParsedSubObject(__ctrl18)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl19 As controles_control_pos_carga_ascx = Me.__BuildControlPC9()
        __parser.AddParsedSubObject(__ctrl19)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl20 As controles_control_pos_carga_ascx = Me.__BuildControlPC10()
        __parser.AddParsedSubObject(__ctrl20)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl21 As controles_control_pos_carga_ascx = Me.__BuildControlPC11()
        __parser.AddParsedSubObject(__ctrl21)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl22 As controles_control_pos_carga_ascx = Me.__BuildControlPC12()
        __parser.AddParsedSubObject(__ctrl22)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl23 As controles_control_pos_carga_ascx = Me.__BuildControlPC13()
        __parser.AddParsedSubObject(__ctrl23)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl24 As controles_control_pos_carga_ascx = Me.__BuildControlPC14()
        __parser.AddParsedSubObject(__ctrl24)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        </tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl25 As controles_control_pos_carga_ascx = Me.__BuildControlPC15()
        __parser.AddParsedSubObject(__ctrl25)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl26 As controles_control_pos_carga_ascx = Me.__BuildControlPC16()
        __parser.AddParsedSubObject(__ctrl26)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl27 As controles_control_pos_carga_ascx = Me.__BuildControlPC17()
        __parser.AddParsedSubObject(__ctrl27)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl28 As controles_control_pos_carga_ascx = Me.__BuildControlPC18()
        __parser.AddParsedSubObject(__ctrl28)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl29 As controles_control_pos_carga_ascx = Me.__BuildControlPC19()
        __parser.AddParsedSubObject(__ctrl29)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl30 As controles_control_pos_carga_ascx = Me.__BuildControlPC20()
        __parser.AddParsedSubObject(__ctrl30)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl31 As controles_control_pos_carga_ascx = Me.__BuildControlPC21()
        __parser.AddParsedSubObject(__ctrl31)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        </tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl32 As controles_control_pos_carga_ascx = Me.__BuildControlPC22()
        __parser.AddParsedSubObject(__ctrl32)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl33 As controles_control_pos_carga_ascx = Me.__BuildControlPC23()
        __parser.AddParsedSubObject(__ctrl33)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl34 As controles_control_pos_carga_ascx = Me.__BuildControlPC24()
        __parser.AddParsedSubObject(__ctrl34)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl35 As controles_control_pos_carga_ascx = Me.__BuildControlPC25()
        __parser.AddParsedSubObject(__ctrl35)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl36 As controles_control_pos_carga_ascx = Me.__BuildControlPC26()
        __parser.AddParsedSubObject(__ctrl36)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl37 As controles_control_pos_carga_ascx = Me.__BuildControlPC27()
        __parser.AddParsedSubObject(__ctrl37)
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "            <td align=""center"">"))
        Dim __ctrl38 As controles_control_pos_carga_ascx = Me.__BuildControlPC28()
        __parser.AddParsedSubObject(__ctrl38)
        ' After PC28 the literal closes the position table and every enclosing cell, row and table
        ' opened above it.
        __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        </tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "    </table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the page's own child list and sets its render delegate. Both fixed indexes used by
    ''' __Render__control1 come from the order of the two adds here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_operacion_capturadatosextra_captura_datos_extra_aspx)
        ' The culture is set before any control is created, so controls built below see it.
        Me.InitializeCulture()
        ' Added first, so the head is Controls(0) of the page.
        Dim __ctrl1 As HtmlHead = Me.__BuildControl__control2()
        Dim __parser As IParserAccessor = CType(__ctrl, IParserAccessor)
        __parser.AddParsedSubObject(__ctrl1)
        ' Added second, so the form is Controls(1) of the page.
        Dim __ctrl2 As HtmlForm = Me.__BuildControlforma()
        __parser.AddParsedSubObject(__ctrl2)
        ' The page renders through __Render__control1, which writes the surrounding HTML and the
        ' two child controls at fixed indexes.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    ''' <summary>
    ''' Render delegate for the page. It writes the doctype and the html tag, the head by index,
    ''' then the body with an optional database name, and the form by index.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Declares XHTML 1.0 Transitional, which the browser uses to choose its rendering mode.
        __w.Write(vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html>" & vbCrLf & vbTab)
        ' Controls(0) is the head and Controls(1) is the form, in the order __BuildControlTree
        ' adds them.
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & "<BODY>" & vbCrLf & vbTab & vbTab)
        __w.Write("<script>" & vbCrLf & "//<div id=""Div1"" style=""LEFT: 5px; POSITION: absolute; TOP: 45px""><img src=""/privivan/design//SelvotoFlotillas.png"" width=""130""></div>" & vbCrLf & "</script>" & vbCrLf & "<font size=""4"">")
        ' The database name from Application("BD") is shown only when it differs from SELVOTO,
        ' compared without regard to case.
        If UCase(Application("BD")) <> "SELVOTO" Then
            Response.Write("<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Application("BD"))
        End If
        __w.Write("</font>" & vbCrLf)
        __w.Write("<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab)
        ' The form, with its hidden fields and the position table, is rendered after two line
        ' breaks.
        parameterContainer.Controls(1).RenderControl(__w)
        ' Closes the body and the html element after the form.
        __w.Write(vbCrLf & vbTab & "</BODY>" & vbCrLf & "</html>" & vbCrLf & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' The string resource pointer must be set before the tree is built.
        ' CreateResourceBasedLiteralControl and every WriteUTF8ResourceString call read their text
        ' from it by offset and length.
        Me.SetStringResourcePointer(__stringResource, 0)
        ' Passes the page itself as the container, so the head and the form become the page's
        ' direct children.
        Me.__BuildControlTree(Me)
        ' Attaches the shared dependency list to this instance, so a change to any listed file
        ' invalidates the page.
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' ValidateInput marks the form, query string and cookies for request validation.
        ' Dangerous-looking input then raises an exception when those collections are read.
        Me.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' This fixed value identifies the page type, for example in view state checks. It must
        ' stay stable for the same page.
        Return 1502546400
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Function BeginProcessRequest(ByVal context As HttpContext, ByVal cb As AsyncCallback, ByVal data As Object) As IAsyncResult Implements IHttpAsyncHandler.BeginProcessRequest
        ' These two methods complete the asynchronous handler contract by passing through to the
        ' ASP compatibility pipeline that AspCompatMode requires.
        Return Me.AsyncPageBeginProcessRequest(context, cb, data)
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overridable Sub EndProcessRequest(ByVal ar As IAsyncResult) Implements IHttpAsyncHandler.EndProcessRequest
        ' Completes the request started by BeginProcessRequest, using the IAsyncResult it
        ' returned.
        Me.AsyncPageEndProcessRequest(ar)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
