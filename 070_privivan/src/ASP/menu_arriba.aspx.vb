' Writes a script that defines the page's top menu bar, showing only the items the signed-in user
' is authorized for. The render method reads the user identifier from session and the connection
' string from application state. It collects that user's option codes into one Boolean flag per
' code, closes the connection, and only then writes the script. The script is a fixed resource
' chunk followed by one block per section, with each item written only when its flag is set.
' FrameworkInitialize installs that render method, and the shared fields are filled once by the
' first instance constructed.
Imports privivan
Imports System
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Namespace Global.ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class comunes_menu_arriba_aspx
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Guards the one-time setup in the constructor so the dependency list is built only by the
    ''' first instance; later instances reuse the shared values below.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Holds the wrapped dependency list on this page's own .aspx path, which FrameworkInitialize
    ''' registers for every request.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' Set on every instance before the shared setup, so each page object knows its virtual
        ' path even when the shared fields are already filled.
        Me.AppRelativeVirtualPath = "~/comunes/menu_arriba.aspx"
        ' The check and the assignment are not synchronized, so two first requests may both run
        ' this block; each writes the same values, so the result is the same.
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies(0) As String
            dependencies(0) = "~/comunes/menu_arriba.aspx"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' Raises the script timeout for this request; the value is in seconds.
        Server.ScriptTimeout = 30000000
    End Sub

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            ' Casts the context profile to the default profile type; the cast fails if a different
            ' profile type is configured.
            Return CType(Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            ' Returning False means the page does not wire Page_Load-style handlers by name, so
            ' all output comes from the render delegate set in __BuildControlTree.
            Return False
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            ' Exposes the running application object typed as the site's global class; the cast
            ' requires the application to be that class.
            Return CType(Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As comunes_menu_arriba_aspx)
        InitializeCulture()
        ' The page has no child controls; rendering is handed entirely to __Render__control1,
        ' which writes the whole menu script.
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        ' The session value may be missing; CStr then yields Nothing, which the query parameter
        ' below turns into an empty string, so no rows match and no flagged item is shown.
        Dim identificador As String = CStr(Session("idenvalidar"))
        Dim conexion As SqlConnection = Nothing
        Dim comando As New SqlCommand
        Dim lector As SqlDataReader = Nothing
        ' The connection string comes from application state, so it must be stored there before
        ' this page renders.
        Dim cadenaConexion As String = CStr(Application("Conexion"))
        Dim sql As String = ""
        ' Each flag starts False and becomes True only if a matching code row is read; together
        ' they decide which menu items are written.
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
        Dim mostrar As Boolean = False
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
        ' Gets one fragment per centre row from the second query; the menu writing below does not
        ' read it.
        Dim centros As String

        ' The connection is created outside the Try, so the Finally below can always call Close on
        ' it, even when Open fails.
        conexion = New SqlConnection(cadenaConexion)
        Try
        conexion.Open()
        comando.Connection = conexion
        ' The left outer join keeps the user row even when it has no authorized options; such a
        ' row carries a NULL opcion, which the loop skips.
        sql = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        comando.CommandText = sql
        ' Binds the identifier as a parameter rather than splicing it into the SQL text, with an
        ' empty string when the session value is missing.
        comando.Parameters.AddWithValue("@identificador", If(identificador, ""))
        lector = comando.ExecuteReader()
        ' One row per authorized option; a repeated code just sets the same flag again, and the
        ' order of rows does not matter.
        While lector.Read()
            ' Skips the NULL opcion produced by the join for a user without option rows.
            If Not IsDBNull(lector("opcion")) Then
            ' Compares the column value with string codes; any code not listed here is ignored and
            ' changes no flag.
            Select Case lector("opcion")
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
                Case "130"
                    opcion130 = True
                Case "131"
                    opcion131 = True
                Case "107"
                    opcion107 = True
            End Select
            End If
        End While
        ' The reader must be closed before the same command and connection run the next query,
        ' since one connection allows only one open reader here.
        lector.Close()

        ' Lists centres with a positive number, leaving out rows whose description is the deleted
        ' marker.
        sql = "Select Descripcion, IPClientes from TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.'"
        comando.CommandText = sql
        lector = comando.ExecuteReader()
        centros = ""
        While lector.Read()
            centros = centros & ",""" & Trim(CStr(lector("Descripcion"))) & """,""http://" & Trim(CStr(lector("IPClientes"))) & "/centro/remotogas/"",,,1"
        End While
        mostrar = True
        ' Clears the flag only for this exact mix: codes 12 and 114 present while 69, 95 and 53
        ' are absent. For example, a user with only 12 and 114 gets False, while adding 69 keeps
        ' it True.
        If Not opcion69 And Not opcion95 And opcion12 And Not opcion53 And opcion114 Then
            mostrar = False
        End If
        Finally
            ' Runs even when a query throws; closing an already closed reader has no effect, so
            ' the double close after the first loop is harmless.
            If lector IsNot Nothing Then lector.Close()
            ' Closes the connection before any output is written, so rendering the menu never
            ' holds a database connection.
            conexion.Close()
        End Try

        ' Writes a fixed stretch of the page's UTF-8 resource text, given by offset and length,
        ' ahead of the per-user parts.
        Me.WriteUTF8ResourceString(__w, 17757, 2482, True)
        ' The Inventario entry in the top bar depends only on code 69, while its submenu block
        ' near the end is always written.
        If opcion69 Then
            __w.Write(vbCrLf & "aI(""showmenu=Inventario;text=Inventario;"");" & vbCrLf)
        End If
        ' Adds the Modulos entry for every user and closes the top-level block, then opens the
        ' Empresas submenu that the next items fill.
        __w.Write(vbCrLf & "aI(""showmenu=Modulos;text=Modulos;"");" & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Empresas"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' Code 12 drives both Alta and Modificacion here. For example, a user with codes 11 and 12
        ' gets Alta, Baja and Modificacion but not Consulta or Susp/Activar.
        If opcion12 Then
            __w.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/empresas/alta_empresa.aspx;"");" & vbCrLf)
        End If
        If opcion11 Then
            ' The list pages receive the option code in the query string, so one list page serves
            ' Baja, Consulta, Modificacion and Susp/Activar.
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
        ' Each section block is closed and the next one opened unconditionally, so a section with
        ' no permitted items still appears as an empty submenu.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Conductores"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf)
        ' Conductores and Vehiculos share the codes 31 to 34 and 93, so one grant enables the same
        ' action in both sections.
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
            ' Modificacion Masiva reuses code 32 and adds M=1 to tell the list page it is in bulk
            ' mode.
            __w.Write(vbCrLf & "aI(""text=Modificacion Masiva;url=/privivan/conductores/listar_empresas_conductor.aspx?opcion=32&M=1;"");" & vbCrLf)
        End If
        ' Vehiculos repeats the Conductores items and conditions, pointing at the vehicle pages
        ' instead.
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
        ' Despachadores uses codes 21 to 25, with 22 covering both Alta and Modificacion.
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
        ' Usuarios uses codes 41 to 44, with 42 covering both Alta and Modificacion.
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
        ' Closes Usuarios and writes the Inventario and Modulos submenus with fixed items that no
        ' flag filters.
        __w.Write(vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Inventario"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf & "aI(""text=Productos;url=/privivan/gasolinera/administracion/productos/listar_productos.aspx;"");" & vbCrLf & vbCrLf & "}" & vbCrLf & vbCrLf & "with(milonic=new menuname(""Modulos"")){" & vbCrLf & "margin=3;" & vbCrLf & "style=vertStyle;" & vbCrLf & "top=""offset=2"";" & vbCrLf & "aI(""text=Operacion;url=/privivan/selvoto_operacion.aspx;"");" & vbCrLf & "aI(""text=Configuracion;url=/privivan/selvoto_configuracion.aspx;"");" & vbCrLf & "}" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' The base call must run first so the page is initialized before the string resource and
        ' control tree are attached.
        MyBase.FrameworkInitialize()
        ' Points the page at its shared string resource, which WriteUTF8ResourceString reads from
        ' during rendering.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Registers this page's file dependency for the request, reusing the list built in the
        ' constructor.
        AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation, so the request values are checked when they are read.
        Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed number that identifies this page type.
        Return 1426583158
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Runs the standard page lifecycle, which ends in the render delegate above.
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
