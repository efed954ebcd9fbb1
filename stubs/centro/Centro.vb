' Stand-in for a remote partner centre (TCentrosSelvoto): the other program that privivan reaches at
' http://<IPClientes>/centro/... . It answers the direct HTTP pages and the SOAP methods the code calls
' (verificar_centro, meter_venta_de_selvoto, cancelar_movimientos_de_selvoto, verificar_producto_desde_selvoto,
' the remote user and identifier pages, WS_DatosBasicos.DatosBasicos, WS_ImportacionMovimientos.ImportarVenta/EstadoVenta,
' WS_Lectura.InfoEmpresa, WS_ReportesPersonalizados.ReportePersonalizado (the centre's sales between two dates),
' the remotogas entry that redirigir_a_centro posts to), working on a SQLite store of
' its own (<folder>/centro.db, seeded with two client companies, their drivers and vehicles and the driver and
' vehicle 0 that any company may pick, and the station's administrator as a centre user who may create users, on
' first start). It also answers the tag provider's verificar_id, which web.config sends here as to a proxy. A sale sent twice is refused with "VENTA YA INGRESADA"
' (meter_venta_de_selvoto answers "Ok" / "Venta ya Ingresada": ventas_combustibles_centro compares them as
' written, gas_venta_ticket in capitals).
' Use: dotnet centro.dll <port> <folder>     (point TCentrosSelvoto.IPClientes at 127.0.0.1:<port>)
Imports System.Data
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml
Imports Microsoft.Data.Sqlite

Module Centro
    Private Almacen As String

    Function Main(ByVal args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("uso: centro <puerto> <carpeta>")
            Return 2
        End If
        Directory.CreateDirectory(args(1))
        Almacen = "Data Source=" & Path.Combine(args(1), "centro.db")
        Crear()
        Dim Oyente As New HttpListener()
        ' Any host name: the tag provider's requests come to this port as to a proxy (web.config defaultProxy).
        Oyente.Prefixes.Add("http://*:" & args(0) & "/")
        Oyente.Start()
        Console.WriteLine("centro en 127.0.0.1:" & args(0))
        Do
            Dim Ctx = Oyente.GetContext()
            Try
                Atender(Ctx)
            Catch ex As Exception
                Escribir(Ctx, 500, "text/plain", ex.Message)
            End Try
        Loop
    End Function

    Private Sub Crear()
        Using c As New SqliteConnection(Almacen)
            c.Open()
            If Escalar(c, "Select count(*) From sqlite_master Where name = 'TEmpresas'") > 0 Then Return
            Ejecutar(c, "Create Table TTEstadoOperEmpresas (EstadoOperEmpresas int, Descripcion text);" &
                "Insert Into TTEstadoOperEmpresas Values (0, 'SUSPENDIDA'), (1, 'ACTIVA'), (2, 'SOLO CONTADO');" &
                "Create Table TEmpresas (NumEmpresa int, EstadoOper int, Siglas text, RazonSocial text, RFC text, TipoEmpresa int, Saldo real);" &
                "Insert Into TEmpresas Values (1, 1, 'CENA', 'CLIENTE A DEL CENTRO', 'CEA010101AAA', 2, 0), (2, 1, 'CENB', 'CLIENTE B DEL CENTRO', 'CEB010101BBB', 1, 0);" &
                "Create Table TDeptos (NumDepto int, NumEmpresa int, Descripcion text);" &
                "Insert Into TDeptos Values (1, 1, 'OPERACION'), (2, 1, 'VENTAS'), (3, 2, 'GENERAL');" &
                "Create Table TConductores (NumConductor int, NumEmpresa int, NumDepto int, SobreNombre text, Nombre text, Identificador text);" &
                "Insert Into TConductores Values (0, 0, 0, 'NINGUNO', 'NINGUNO', ''), (1, 1, 1, 'JUAN', 'JUAN PEREZ', 'C000000000000001'), (2, 1, 2, 'LUIS', 'LUIS GOMEZ', '');" &
                "Create Table TVehiculos (NumVehiculo int, NumEmpresa int, NumDepto int, Placas text, Descripcion text, Identificador text);" &
                "Insert Into TVehiculos Values (0, 0, 0, 'NINGUNO', 'NINGUNO', ''), (1, 1, 1, 'ABC123', 'CAMIONETA', ''), (2, 1, 2, 'XYZ789', 'SEDAN', '');" &
                "Create Table TProductos (Producto int, Codigo text, Descripcion text, Precio real, PrecioFact real, Tipo int);" &
                "Insert Into TProductos Values (1, '1', 'MAGNA', 20, 20, 1), (2, '2', 'PREMIUM', 22, 22, 1), (3, '3', 'DIESEL', 21, 21, 1);" &
                "Create Table TUsuarios (Identificador text, Nombre text, SobreNombre text, OpcionesRemoto text);" &
                "Insert Into TUsuarios Values ('1000000000000001', 'ADMINISTRADOR', 'ADMIN', '1111111111');" &
                "Create Table TMovs (NumMov integer primary key autoincrement, NumEs int, FolioSelvoto int, Siglas text, NumDepto int, NumConductor int, NumVehiculo int, Identificador text, Fecha text, Descripcion text, Producto text, Volumen real, Precio real, Monto real, CodigoCentro text)")
        End Using
    End Sub

    Private Sub Atender(ByVal Ctx As HttpListenerContext)
        Dim Ruta As String = Ctx.Request.Url.AbsolutePath.ToLowerInvariant()
        Dim Q = Ctx.Request.QueryString
        Using c As New SqliteConnection(Almacen)
            c.Open()
            If Ruta.EndsWith("/ws/ws_datosbasicos.asmx") OrElse Ruta.EndsWith("/ws/ws_importacionmovimientos.asmx") OrElse Ruta.EndsWith("/ws/ws_lectura.asmx") OrElse Ruta.EndsWith("/ws/ws_reportespersonalizados.asmx") Then
                Soap(Ctx, c)
            ElseIf Ruta = "/centro/remotogas/movil_remotogas.aspx" Then
                Dim Campos = System.Web.HttpUtility.ParseQueryString(New StreamReader(Ctx.Request.InputStream).ReadToEnd())
                Escribir(Ctx, 200, "text/html", "<html><body>Centro: entrada remota de " & WebUtility.HtmlEncode(Campos("ad")) & " desde la estacion " & WebUtility.HtmlEncode(Campos("na")) & "</body></html>")
            ElseIf Ruta = "/centro/verificar_centro.aspx" Then
                Escribir(Ctx, 200, "text/plain", "OK")
            ElseIf Ruta.EndsWith("/meter_venta_de_selvoto.aspx") Then
                Dim Codigo As String = Q("CodigoCentro")
                If Codigo = "" Then
                    Escribir(Ctx, 200, "text/plain", "CODIGO VACIO")
                ElseIf Escalar(c, "Select count(*) From TMovs Where CodigoCentro = @p0", Codigo) > 0 Then
                    Escribir(Ctx, 200, "text/plain", "Venta ya Ingresada")
                Else
                    Ejecutar(c, "Insert Into TMovs (CodigoCentro, Descripcion, Fecha) Values (@p0, @p1, datetime('now'))", Codigo, Q("Descripcion"))
                    Escribir(Ctx, 200, "text/plain", "Ok")
                End If
            ElseIf Ruta.EndsWith("/cancelar_movimientos_de_selvoto.aspx") Then
                ' cancelar_movimientos sends the centre's folio times 41; a folio the centre does not hold is answered as not found.
                Dim Folio = Val(Q("FolioCR")) / 41
                If Escalar(c, "Select count(*) From TMovs Where NumMov = @p0", Folio) > 0 Then
                    Ejecutar(c, "Delete From TMovs Where NumMov = @p0", Folio)
                    Escribir(Ctx, 200, "text/plain", "OK")
                Else
                    Escribir(Ctx, 200, "text/plain", "NO SE ENCONTRO LA VENTA")
                End If
            ElseIf Ruta.EndsWith("/verificar_producto_desde_selvoto.aspx") Then
                Escribir(Ctx, 200, "text/plain", If(Escalar(c, "Select count(*) From TProductos Where Codigo = @p0", Q("Codigo")) > 0, "1", "0"))
            ElseIf Ruta.EndsWith("/usuarioscentro/verificar_usuario_selvoto.aspx") Then
                Dim Opciones = Escalar(c, "Select OpcionesRemoto From TUsuarios Where Identificador = @p0", Q("identificador"))
                Escribir(Ctx, 200, "text/plain", If(Opciones Is Nothing, "3", "1 " & Opciones))
            ElseIf Ruta.EndsWith("/usuarioscentro/alta_usuario_remoto.aspx") Then
                If Escalar(c, "Select count(*) From TUsuarios Where Identificador = @p0", Q("identificadorANT")) = 0 Then
                    Escribir(Ctx, 200, "text/plain", "2 USUARIO SIN PRIVILEGIOS EN EL CENTRO")
                ElseIf Escalar(c, "Select count(*) From TUsuarios Where Identificador = @p0", Q("identificador")) > 0 Then
                    Escribir(Ctx, 200, "text/plain", "1 IDENTIFICADOR YA DADO DE ALTA EN EL CENTRO")
                Else
                    Ejecutar(c, "Insert Into TUsuarios Values (@p0, @p1, @p2, @p3)", Q("identificador"), Q("Nombre"), Q("SobreNombre"), Q("OpcionesRemoto"))
                    Escribir(Ctx, 200, "text/plain", "0 USUARIO DADO DE ALTA EN EL CENTRO")
                End If
            ElseIf Ruta = "/selvoto/verificar_id.aspx" Then
                ' The tag provider (reached through the proxy of web.config): a tag of this centre's store is valid.
                Dim Quien = Escalar(c, "Select 'CONDUCTOR' From TConductores Where Identificador = @p0 Union All Select 'VEHICULO' From TVehiculos Where Identificador = @p0 Union All Select 'USUARIO' From TUsuarios Where Identificador = @p0", Q("Identificador"))
                Escribir(Ctx, 200, "text/plain", If(Quien Is Nothing, "IDENTIFICADOR NO REGISTRADO", "IDENTIFICADOR VALIDO, ENTREGADO PARA UN " & Quien))
            ElseIf Ruta.EndsWith("/identificadores/identificadores_remoto.aspx") Then
                Dim Quien = Escalar(c, "Select 'CONDUCTOR: ' || Nombre From TConductores Where Identificador = @p0 Union All Select 'VEHICULO: ' || Placas From TVehiculos Where Identificador = @p0 Union All Select 'USUARIO: ' || Nombre From TUsuarios Where Identificador = @p0", Q("identificador"))
                Escribir(Ctx, 200, "text/plain", If(Quien Is Nothing, "IDENTIFICADOR NO ENCONTRADO", "IDENTIFICADOR ASIGNADO A UN " & Quien))
            Else
                Escribir(Ctx, 404, "text/plain", "No encontrado")
            End If
        End Using
    End Sub

    ' SOAP 1.1 document/literal, wrapped, namespace http://tempuri.org/ as the proxies of 001 send it.
    Private Sub Soap(ByVal Ctx As HttpListenerContext, ByVal c As SqliteConnection)
        Dim Doc As New XmlDocument()
        Doc.Load(Ctx.Request.InputStream)
        Dim Ns As New XmlNamespaceManager(Doc.NameTable)
        Ns.AddNamespace("s", "http://schemas.xmlsoap.org/soap/envelope/")
        Dim Metodo As XmlElement = Doc.SelectSingleNode("/s:Envelope/s:Body/*", Ns)
        Dim P As Func(Of String, String) = Function(n) If(Metodo(n, "http://tempuri.org/") Is Nothing, "", Metodo(n, "http://tempuri.org/").InnerText)
        Dim Resultado As String
        ' The method is picked by the name of the body's first element, and the SOAPAction header
        ' is never read, while an ASP.NET web service routes requests by that header by default.
        Select Case Metodo.LocalName
            Case "DatosBasicos"
                ' This differs from SQL Server's STR, which fills the field with asterisks when
                ' the number does not fit the length. Here the text is only padded on the left,
                ' and a longer result comes back whole, so Str(12345.6, 4, 1) gives "12345.6"
                ' rather than "****".
                c.CreateFunction("Str", Function(v As Double, l As Integer, d As Integer) v.ToString("F" & d, Globalization.CultureInfo.InvariantCulture).PadLeft(l))
                Dim Campos As String = "*"
                If Metodo("CamposExtra", "http://tempuri.org/") IsNot Nothing Then
                    For Each Campo As XmlNode In Metodo("CamposExtra", "http://tempuri.org/").ChildNodes
                        Dim m = Regex.Match(Campo.InnerText, "^\s*(\w+)\s*=\s*(.*)$", RegexOptions.Singleline)
                        ' T-SQL text in SQLite: + joins strings, Str(numero, largo, decimales) is registered below.
                        Campos &= ", " & If(m.Success, m.Groups(2).Value.Replace("+", "||") & " As " & m.Groups(1).Value, Campo.InnerText)
                    Next
                End If
                Dim Tabla As String = Regex.Replace(P("Tabla"), "\W", "")
                Dim Sql As String = "Select " & Campos & " From " & Tabla & If(P("Filtro").Trim = "", "", " Where " & P("Filtro")) &
                                    If(P("Orden").Trim = "", "", " Order By " & P("Orden")) & If(Val(P("NumRegistros")) > 0, " Limit " & Val(P("NumRegistros")), "")
                Resultado = Conjunto(c, Tabla, Sql) & "<Respuesta>OK</Respuesta>"
            Case "InfoEmpresa"
                If P("Busqueda") = "Deptos" Then
                    Resultado = Conjunto(c, "TDeptos", "Select TDeptos.* From TDeptos, TEmpresas Where TDeptos.NumEmpresa = TEmpresas.NumEmpresa and Siglas = @p0", P("Siglas"))
                Else
                    Resultado = Conjunto(c, "TEmpresas", "Select * From TEmpresas Where Siglas = @p0", P("Siglas"))
                End If
                Resultado &= "<NumError>0</NumError><Respuesta>OK</Respuesta>"
            Case "ImportarVenta"
                Dim NumEmpresa = Escalar(c, "Select NumEmpresa From TEmpresas Where Siglas = @p0", P("Siglas"))
                If NumEmpresa Is Nothing Then
                    Resultado = "<Int>0</Int><NumError>2</NumError><Respuesta>EMPRESA NO ENCONTRADA EN EL CENTRO</Respuesta>"
                ElseIf Val(P("NumMov")) <> 0 AndAlso Escalar(c, "Select count(*) From TMovs Where NumEs = @p0 and FolioSelvoto = @p1", P("NumEs"), P("NumMov")) > 0 Then
                    Resultado = "<Int>0</Int><NumError>1</NumError><Respuesta>VENTA YA INGRESADA</Respuesta>"
                Else
                    Ejecutar(c, "Insert Into TMovs (NumEs, FolioSelvoto, Siglas, NumDepto, NumConductor, NumVehiculo, Identificador, Fecha, Descripcion, Producto, Volumen, Precio, Monto) Values (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12)",
                             P("NumEs"), P("NumMov"), P("Siglas"), P("NumDepto"), P("NumConductor"), P("NumVehiculo"), P("Identificador"), P("Fecha"), P("Descripcion"), P("Producto"), P("Volumen"), P("Precio"), P("Monto"))
                    Resultado = "<Int>" & Escalar(c, "Select max(NumMov) From TMovs") & "</Int><NumError>0</NumError><Respuesta>OK</Respuesta>"
                End If
            Case "EstadoVenta"
                Dim Folio = Escalar(c, "Select NumMov From TMovs Where NumMov = @p0", P("NumMov"))
                Resultado = If(Folio Is Nothing, "<Int>0</Int><NumError>1</NumError><Respuesta>VENTA NO ENCONTRADA</Respuesta>", "<Int>" & Folio & "</Int><NumError>0</NumError><Respuesta>OK</Respuesta>")
            Case "ReportePersonalizado"
                ' The centre's sales between the dates (parameters FechaInicial/FechaFinal) with their company's name and type,
                ' as a table named after the procedure (Fecha a datetime column).
                Dim Valores As New Dictionary(Of String, String)
                For Each Par As XmlElement In Metodo.GetElementsByTagName("Parametros", "http://tempuri.org/")
                    If Par("Nombre", "http://tempuri.org/") IsNot Nothing Then Valores(Par("Nombre", "http://tempuri.org/").InnerText) = If(Par("Valor", "http://tempuri.org/") Is Nothing, "", Par("Valor", "http://tempuri.org/").InnerText)
                Next
                Dim Ventas As New DataTable(Regex.Replace(P("Procedimiento"), "\W", ""))
                Ventas.Columns.Add("Fecha", GetType(DateTime))
                Resultado = Conjunto(c, Ventas, "Select TMovs.Siglas, TEmpresas.RazonSocial, TEmpresas.TipoEmpresa, Fecha, Descripcion, Producto, Volumen, Precio, Monto From TMovs Left Join TEmpresas On TEmpresas.Siglas = TMovs.Siglas Where substr(Fecha, 1, 10) Between substr(@p0, 1, 10) and substr(@p1, 1, 10)",
                                     If(Valores.ContainsKey("FechaInicial"), Valores("FechaInicial"), ""), If(Valores.ContainsKey("FechaFinal"), Valores("FechaFinal"), "")) & "<Respuesta>OK</Respuesta>"
            Case Else
                ' An unknown method gets status 500 with an empty body, where an ASP.NET web
                ' service answers 500 with a SOAP Fault envelope.
                Escribir(Ctx, 500, "text/xml", "")
                Return
        End Select
        Escribir(Ctx, 200, "text/xml; charset=utf-8", "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">" &
            "<soap:Body><" & Metodo.LocalName & "Response xmlns=""http://tempuri.org/""><" & Metodo.LocalName & "Result>" & Resultado &
            "</" & Metodo.LocalName & "Result></" & Metodo.LocalName & "Response></soap:Body></soap:Envelope>")
    End Sub

    ' A DataSet with one table, as <DS> (schema + diffgram) the way ASP.NET web services send it.
    Private Function Conjunto(ByVal c As SqliteConnection, ByVal Tabla As String, ByVal Sql As String, ParamArray Valores() As Object) As String
        Return Conjunto(c, New DataTable(Tabla), Sql, Valores)
    End Function

    ' The same, into a table whose columns may be typed beforehand.
    Private Function Conjunto(ByVal c As SqliteConnection, ByVal T As DataTable, ByVal Sql As String, ParamArray Valores() As Object) As String
        Dim Ds As New DataSet("NewDataSet")
        Using Cmd = Comando(c, Sql, Valores), Lector = Cmd.ExecuteReader()
            T.Load(Lector)
        End Using
        Ds.Tables.Add(T)
        Dim Sb As New StringBuilder()
        Using W = XmlWriter.Create(Sb, New XmlWriterSettings With {.OmitXmlDeclaration = True, .ConformanceLevel = ConformanceLevel.Fragment})
            W.WriteStartElement("DS", "http://tempuri.org/")
            Ds.WriteXmlSchema(W)
            Ds.WriteXml(W, XmlWriteMode.DiffGram)
            W.WriteEndElement()
        End Using
        Return Sb.ToString()
    End Function

    Private Function Comando(ByVal c As SqliteConnection, ByVal Sql As String, ByVal Valores() As Object) As SqliteCommand
        Dim Cmd = c.CreateCommand()
        Cmd.CommandText = Sql
        For i = 0 To Valores.Length - 1
            Cmd.Parameters.AddWithValue("@p" & i, If(Valores(i), ""))
        Next
        Return Cmd
    End Function

    Private Function Escalar(ByVal c As SqliteConnection, ByVal Sql As String, ParamArray Valores() As Object) As Object
        Using Cmd = Comando(c, Sql, Valores)
            Dim r = Cmd.ExecuteScalar()
            Return If(r Is DBNull.Value, Nothing, r)
        End Using
    End Function

    Private Sub Ejecutar(ByVal c As SqliteConnection, ByVal Sql As String, ParamArray Valores() As Object)
        Using Cmd = Comando(c, Sql, Valores)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub Escribir(ByVal Ctx As HttpListenerContext, ByVal Estado As Integer, ByVal Tipo As String, ByVal Texto As String)
        Dim b = Encoding.UTF8.GetBytes(Texto)
        Ctx.Response.StatusCode = Estado
        Ctx.Response.ContentType = Tipo
        Ctx.Response.ContentLength64 = b.Length
        Ctx.Response.OutputStream.Write(b, 0, b.Length)
        Ctx.Response.Close()
    End Sub
End Module
