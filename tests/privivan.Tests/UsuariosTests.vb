Imports Xunit

' Usuarios, estaciones de trabajo y páginas de administración, por HTTP contra el programa en marcha.
' Las tarjetas 3000000000000001 … 07 están libres en existencia (db/14_usuarios.sql); cada prueba usa las suyas.
Public Class UsuariosTests

    ''' <summary>
    ''' Builds a form-field dictionary from alternating name and value arguments, so Campos("A",
    ''' "1", "B", "2") gives {A=1, B=2}. With no arguments, as in Campos(), the dictionary is empty
    ''' and only the named button is sent. A repeated name keeps its last value, because the indexer
    ''' overwrites it. An odd number of arguments throws when c(i + 1) is read past the end.
    ''' </summary>
    Private Shared Function Campos(ParamArray c() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i = 0 To c.Length - 1 Step 2 : d(c(i)) = c(i + 1) : Next
        Return d
    End Function

    ' Alta de un usuario con sus opciones (la lista autorizada viaja como OpcionesAut=41,44).
    Private Shared Function AltaUsuario(n As Navegador, Tarjeta As String, Nombre As String, Opciones As String) As String
        ' Each Enviar in these tests comes right after an Abrir of the page whose form it submits,
        ' so the form is loaded here first.
        n.Abrir("/privivan/usuarios/alta_usuario.aspx")
        ' Every user gets the same CDias, CHoras, CClave and ProductosAut. CSobreNombre is the
        ' first 10 characters of the name: "ANA UNO" (7) stays whole, "GINA SIETE" is exactly 10,
        ' and "CARLOS TRES" becomes "CARLOS TRE". The returned page is checked either for "Alta de
        ' Usuario Nombre:" or for the assigned-card message.
        Return n.Enviar(Campos("CIdentificador", Tarjeta, "CNombre", Nombre, "CSobreNombre", Left(Nombre, 10), "CDias", "5", "CHoras", "0130",
                               "CClave", "x", "OpcionesAut", Opciones, "ProductosAut", "1"), "BtnAceptar")
    End Function

    ''' <summary>
    ''' Registers a workstation by adapter identifier and description, then returns the response
    ''' page. AltaYListaDeEstacionesDeTrabajo reads the station list and the insert-failure message
    ''' from that page.
    ''' </summary>
    Private Shared Function AltaEstacion(n As Navegador, Adaptador As String, Nombre As String) As String
        n.Abrir("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
        Return n.Enviar(Campos("CIdentificador", Adaptador, "CDescripcion", Nombre), "BtnAceptar")
    End Function

    ' Un usuario entra en la estación dada por el programa terminal.
    Private Shared Function Entra(Adaptador As String, Tarjeta As String, Nombre As String) As Navegador
        ' A new Navegador rather than the administrator's, because the same administrator n keeps
        ' being used after each user logs in.
        Dim u As New Navegador
        u.Abrir(Navegador.Entrada(Adaptador, Tarjeta, Nombre))
        Return u
    End Function

    <Fact>
    Public Sub AltaDeUsuariosConOpcionesDistintas()
        Dim n = Navegador.Administrador()
        Assert.Contains("Alta de Usuario Nombre: ANA UNO", AltaUsuario(n, "3000000000000001", "ANA UNO", "41,44"))
        Assert.Contains("Alta de Usuario Nombre: BETO DOS", AltaUsuario(n, "3000000000000002", "BETO DOS", "44"))
        ' Card 3000000000000001 already belongs to ANA UNO, so a second registration with it is
        ' refused.
        Assert.Contains("No Existe el Identificador o Esta Asignado", AltaUsuario(n, "3000000000000001", "OTRO", "44"))
        ' The result is not checked. If adapter 1481 is already registered, the insert fails but
        ' the station still exists, which is all Entra needs.
        AltaEstacion(n, "0000000000001481", "CAJA 14A")
        ' ANA UNO was given options 41 and 44 and BETO DOS only 44. The selvoto page shows a list
        ' link for each granted option and none for the others.
        Dim a = Entra("0000000000001481", "3000000000000001", "CAJA 14A").Abrir("/privivan/selvoto.asp")
        Assert.Contains("listar_usuarios.aspx?opcion=41", a)
        Assert.Contains("listar_usuarios.aspx?opcion=44", a)
        Dim b = Entra("0000000000001481", "3000000000000002", "CAJA 14A").Abrir("/privivan/selvoto.asp")
        Assert.Contains("listar_usuarios.aspx?opcion=44", b)
        Assert.DoesNotContain("listar_usuarios.aspx?opcion=41", b)
        ' Sin ninguna opción entra con los menús de operación y de configuración.
        Assert.Contains("Alta de Usuario Nombre: GINA SIETE", AltaUsuario(n, "3000000000000007", "GINA SIETE", ""))
        Dim g = Entra("0000000000001481", "3000000000000007", "CAJA 14A")
        ' AbsolutePath drops any query string, so EndsWith checks only the page path.
        Assert.EndsWith("/privivan/selvoto_operacion.aspx", New Uri(g.Url).AbsolutePath)
        Assert.Contains("showmenu=Operacion", g.Html)
        Assert.Contains("text=Detalles del Usuario", g.Abrir("/privivan/selvoto_configuracion.aspx"))
    End Sub

    ' Un navegador manda sólo las opciones elegidas: el subm() de la forma, que elige todas las autorizadas, corre dentro
    ' de WebForm_OnSubmit junto con los validadores (web/Global.asax).
    <Fact>
    Public Sub LaFormaDeAltaEligeSusListasAlEnviar()
        ' [^}]* lets any text without a closing brace come before subm();. As a result, the call
        ' must appear inside WebForm_OnSubmit before the first } of its body.
        Assert.Matches("WebForm_OnSubmit = function \(\) \{[^}]*subm\(\);", Navegador.Administrador().Abrir("/privivan/usuarios/alta_usuario.aspx"))
    End Sub

    <Fact>
    Public Sub SuspenderActivarYBorrarUsuario()
        Dim n = Navegador.Administrador()
        AltaUsuario(n, "3000000000000003", "CARLOS TRES", "44")
        AltaEstacion(n, "0000000000002481", "CAJA 14B")
        ' List option 43 suspends: search by name, then press the command in the first result row.
        ' The success message confirms the suspension.
        n.Abrir("/privivan/usuarios/listar_usuarios.aspx?opcion=43")
        n.Enviar(Campos("CBusqueda2", "CARLOS TRES"), "BtnBuscarUsuario")
        Assert.Contains("Operacion Completada con Exito", n.Enviar(Campos(), "DatosUsuario$ctl02$ctl00"))
        ' CARLOS TRES logs in through his own station 2481 and his list page reports him as
        ' suspended.
        Dim c = Entra("0000000000002481", "3000000000000003", "CAJA 14B")
        Assert.Contains("Usuario Suspendido", c.Abrir("/privivan/usuarios/listar_usuarios.aspx?opcion=44"))
        n.Abrir("/privivan/comunes/bitacora.aspx")
        ' The 2000–2099 date range covers any run date, and txtDescripcion narrows the log to this
        ' user. The match also requires ADMIN as the user who made the change.
        Dim Bitacora = n.Enviar(Campos("CFechaInicial", "01/01/2000", "CHoraInicial", "0000", "CFechaFinal", "31/12/2099", "CHoraFinal", "2359", "txtDescripcion", "CARLOS TRES"), "BtnTodas")
        Assert.Matches("Susp de usaurio:CARLOS TRES</td><td>ADMIN<", Bitacora)
        ' Una localización que no es número hace fallar la baja después del Delete: se deshace y el usuario sigue en la lista.
        n.Abrir("/privivan/usuarios/listar_usuarios.aspx?opcion=41")
        n.Enviar(Campos("CBusqueda2", "CARLOS TRES"), "BtnBuscarUsuario")
        n.Enviar(Campos("CLocalizacion", "x"), "DatosUsuario$ctl02$ctl00")
        ' The list is opened fresh and searched again, so the check reads the stored data and not
        ' the page left by the failed removal.
        n.Abrir("/privivan/usuarios/listar_usuarios.aspx?opcion=41")
        Assert.Contains(">CARLOS TRES<", n.Enviar(Campos("CBusqueda2", "CARLOS TRES"), "BtnBuscarUsuario"))
        ' Baja: la tarjeta vuelve a la existencia y sirve para otro usuario.
        n.Abrir("/privivan/usuarios/listar_usuarios.aspx?opcion=41")
        n.Enviar(Campos("CBusqueda2", "CARLOS TRES"), "BtnBuscarUsuario")
        Assert.DoesNotContain(">CARLOS TRES<", n.Enviar(Campos("CLocalizacion", "1"), "DatosUsuario$ctl02$ctl00"))
        Assert.Contains("Alta de Usuario Nombre: CARLA TRES", AltaUsuario(n, "3000000000000003", "CARLA TRES", "44"))
    End Sub

    <Fact>
    Public Sub ConsultaDeUsuario()
        Dim n = Navegador.Administrador()
        AltaUsuario(n, "3000000000000004", "DORA CUATRO", "43,44")
        n.Abrir("/privivan/usuarios/listar_usuarios.aspx?opcion=44")
        n.Enviar(Campos("CBusqueda2", "DORA CUATRO"), "BtnBuscarUsuario")
        ' Pressing the row command in list 44 moves the browser to consulta_usuario.aspx with the
        ' user's number in the query. The page then shows the card, ACTIVO status, option 43 and
        ' the Combustibles product.
        Dim Pagina = n.Enviar(Campos(), "DatosUsuario$ctl02$ctl00")
        Assert.Contains("consulta_usuario.aspx?NumUsuario=", n.Url)
        Assert.Contains(">3000000000000004<", Pagina)
        Assert.Contains(">ACTIVO<", Pagina)
        Assert.Contains(">.OPCION 43<", Pagina)
        Assert.Contains(">Combustibles<", Pagina)
    End Sub

    <Fact>
    Public Sub ModificaUsuarioConSuTarjetaYOpciones()
        Dim n = Navegador.Administrador()
        AltaUsuario(n, "3000000000000005", "EVA CINCO", "44")
        n.Abrir("/privivan/usuarios/listar_usuarios.aspx?opcion=42")
        n.Enviar(Campos("CBusqueda2", "EVA CINCO"), "BtnBuscarUsuario")
        ' List option 42 opens the edit form already filled with the current name.
        Assert.Contains("value=""EVA CINCO""", n.Enviar(Campos(), "DatosUsuario$ctl02$ctl00"))
        ' The consult URL is taken before submitting, while the URL still carries the user's query
        ' string. After the submit the browser is back on the list.
        Dim Consulta = n.Url.Replace("modifica_usuario.aspx", "consulta_usuario.aspx")
        n.Enviar(Campos("CIdentificador", "3000000000000006", "CNombre", "EVA CINCO LOPEZ", "CLocalizacion", "1", "OpcionesAut", "42,44"), "BtnAceptar")
        Assert.Contains("listar_usuarios.aspx?opcion=42", n.Url)
        Dim Pagina = n.Abrir(Consulta)
        Assert.Contains(">3000000000000006<", Pagina)
        Assert.Contains(">EVA CINCO LOPEZ<", Pagina)
        Assert.Contains(">.OPCION 42<", Pagina)
        ' La tarjeta anterior quedó libre.
        Assert.Contains("Alta de Usuario", AltaUsuario(n, "3000000000000005", "FER SEIS", "44"))
    End Sub

    <Fact>
    Public Sub AltaYListaDeEstacionesDeTrabajo()
        Dim n = Navegador.Administrador()
        AltaEstacion(n, "0000000000003481", "CAJA 14C")
        Assert.Contains(">CAJA 14C<", AltaEstacion(n, "0000000000004481", "CAJA 14D"))
        Assert.Contains(">CAJA 14D<", n.Html)
        ' Adapter 3481 is already taken by CAJA 14C, so the insert fails.
        Assert.Contains("No se pudo Insertar la Estacion de Trabajo", AltaEstacion(n, "0000000000003481", "CAJA 14E"))
        n.Abrir("/privivan/gasolinera/configuracion/estaciontrabajo/listar_estaciones_trabajo.aspx")
        ' The filter "3481" appears in 0000000000003481 (CAJA 14C) but not in 0000000000004481
        ' (CAJA 14D), so only 14C is listed.
        Dim Filtrada = n.Enviar(Campos("CIdentificador", "3481"), "BtnBuscar")
        Assert.Contains(">CAJA 14C<", Filtrada)
        Assert.DoesNotContain(">CAJA 14D<", Filtrada)
    End Sub

    ' La consola SQL: la clave del día abre la consola; Verificar deshace lo que corre, Ejecutar muestra el resultado.
    Friend Shared Function Consola(n As Navegador) As String
        n.Abrir("/privivan/comunes/sql.aspx")
        ' The password is the prefix followed by Now.Day, Now.Month and Now.Year with no padding:
        ' 5 March 2026 gives "532026". Friend Shared so VentasTests can open the console too. The
        ' form is sent with no button name.
        Return n.Enviar(Campos("CContrasena", "PASSWORD_PREFIX" & Now.Day & Now.Month & Now.Year))
    End Function

    <Fact>
    Public Sub ConsolaSql()
        Dim n = Navegador.Administrador()
        n.Abrir("/privivan/comunes/sql.aspx")
        ' A wrong password leaves the CSQL field off the page, so the console is not shown.
        Assert.DoesNotContain("CSQL", n.Enviar(Campos("CContrasena", "otra")))
        Assert.Contains(">SELVOTO ", Consola(n))
        Assert.Contains("The command(s) completed successfully.", n.Enviar(Campos("CSQL", "Delete From TUsuarios", "BtnVerificar.x", "1", "BtnVerificar.y", "1")))
        Assert.Contains(">ADMIN<", n.Enviar(Campos("CSQL", "Select SobreNombre From TUsuarios", "BtnPlay.x", "1", "BtnPlay.y", "1")))
        ' A missing table returns SQL Server's own error text on the page.
        Assert.Contains("Invalid object name", n.Enviar(Campos("CSQL", "Select * From TNoExiste", "BtnPlay.x", "1", "BtnPlay.y", "1")))
    End Sub

    <Fact>
    Public Sub ConexionesDeLaEstacion()
        Dim n = Navegador.Administrador()
        ' Una serie propia de la estación para la tabla de folios (sin facturas: total 1, utilizados 0, restantes 1).
        Dim Serie = "C" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
        n.Abrir("/privivan/facturacion/series/series_facturas_configuracion.aspx")
        n.Enviar(Campos("CSerieNueva", Serie, "CSerieBF", "F" & Serie, "CNumFacturaNueva", "40"), "BtnAlta")
        ' La lectura de tanques la escribe el controlador de tanques; aquí la escribe la consola.
        Consola(n)
        n.Enviar(Campos("CSQL", "Insert Into TExistenciasTanques (Fecha) Values (GetDate())", "BtnPlay.x", "1", "BtnPlay.y", "1"))
        Dim Pagina = n.Abrir("/privivan/conexiones.aspx")
        Assert.Contains("Fecha Ultima Conexion con Veeder Root: " & Now.ToString("dd/MM/yyyy"), Pagina)
        ' Matches the end of one cell and the start of the next, with any attributes, so each
        ' value sits in its own cell.
        Const Celda = "</td><td[^>]*>"
        Assert.Matches(">" & Serie & Celda & "40" & Celda & "40" & Celda & "1" & Celda & "0" & Celda & "1<", Pagina)
        ' The third cell may hold any text. Only the printer name, address and Ok are fixed.
        Assert.Matches(">IMPRESORA CAJA" & Celda & "127.0.0.1" & Celda & "[^<]*" & Celda & "Ok<", Pagina)
    End Sub

    <Fact>
    Public Sub SubirArchivoDesdeElMenuDeConfiguracion()
        Dim n = Navegador.Administrador()
        Assert.Contains("src=""/privivan/subirarchivo.aspx""", n.Abrir("/privivan/comunes/subir_vellaro0.aspx"))
        ' The upload form is reopened on each call, because the previous response replaced the
        ' page. The two calls differ only in extension: .txt is accepted and .exe is refused.
        Dim Subir = Function(Nombre As String)
                        n.Abrir("/privivan/subirarchivo.aspx")
                        Return n.Enviar(New Dictionary(Of String, String), "BtnAceptar", Nombre, "hola")
                    End Function
        Assert.Contains(">Archivo Cargado<", Subir("prueba14.txt"))
        Assert.Contains(">Tipo de Archivo no Permitido<", Subir("prueba14.exe"))
    End Sub

    ' Acerca de: la configuración (con acercade=1) abre comunes/acercade.asp, que pasa a comunes/acerca.aspx.
    <Fact>
    Public Sub AcercaDeDesdeLaConfiguracion()
        Dim n = Navegador.Administrador()
        Assert.Contains("""/privivan/comunes/acercade.asp""", n.Abrir("/privivan/selvoto_configuracion.aspx?acercade=1"))
        Dim Destino = Text.RegularExpressions.Regex.Match(n.Abrir("/privivan/comunes/acercade.asp"), "location.replace\(""([^""]+)""").Groups(1).Value
        Assert.Contains("Modulo Flotillas", n.Abrir(New Uri(New Uri(n.Url), Destino).AbsoluteUri))
        Assert.EndsWith("/privivan/comunes/acerca.aspx", n.Url)
    End Sub

    <Fact>
    Public Sub PaginasDeAdministracion()
        Dim n = Navegador.Administrador()
        Assert.Contains("No Existe el Identificador o Esta Asignado", n.Abrir("/privivan/comunes/error.aspx?back=-1&err=359&ref=1"))
        Assert.Contains("PROBADOS SATISFACTORIAMENTE", n.Abrir("/privivan/prueba_bloqueador.aspx"))
        Assert.Contains("id=""btnFecha""", n.Abrir("/privivan/prbAJAX.aspx"))
        Assert.Contains("TC.dll#TC.Lid", n.Abrir("/privivan/pruebaWS.aspx"))
        Assert.Contains("importar_empresas.aspx", n.Abrir("/privivan/comunes/menu_arriba_configuracion.aspx"))
        Assert.Contains("alta_usuario.aspx", n.Abrir("/privivan/comunes/menu_arriba.aspx"))
    End Sub

End Class
