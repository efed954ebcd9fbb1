Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports Xunit

' Productos, exhibidores y el punto de venta de aceites, por HTTP contra el programa en marcha.
Public Class ProductosTests
    ''' <summary>
    ''' Base paths for the product and display-case pages; each call appends a page name to one of
    ''' them.
    ''' </summary>
    Private Const Productos As String = "/privivan/gasolinera/administracion/productos/"
    Private Const Exhibidores As String = "/privivan/gasolinera/configuracion/exhibidoresproductos/"
    ''' <summary>
    ''' Random suffixes keep descriptions and display-case numbers distinct from rows left in the
    ''' database by earlier runs.
    ''' </summary>
    Private Shared ReadOnly Azar As New Random

    ''' <summary>
    ''' Pairs alternate name and value, so Campos("A","1","B","2") gives {A:1, B:2}. A repeated name
    ''' keeps its last value, Campos() gives an empty form, and an odd count throws at Pares(i + 1).
    ''' </summary>
    Private Shared Function Campos(ParamArray Pares() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i = 0 To Pares.Length - 1 Step 2 : d(Pares(i)) = Pares(i + 1) : Next
        Return d
    End Function

    ' Da de alta un producto (asignado a los despachadores) y devuelve su número, que da el autocompletado.
    Private Shared Function AltaProducto(n As Navegador, Descripcion As String, Precio As String) As Integer
        n.Abrir(Productos & "alta_producto.aspx")
        ' The description also fills the code field.
        n.Enviar(Campos("CCodigo", Descripcion, "CPrecio", Precio, "CDescripcion", Descripcion, "CUnidad", "PZA"), "BtnAceptar")
        ' Asks the autocomplete web service for up to 10 matches of the description, because the
        ' new product's number is not shown on the page.
        Dim r = n.Cliente.PostAsync(Navegador.Base & "/privivan/ws/WSBusquedas.asmx/BuscarProducto",
            New StringContent("{""prefixText"":""" & Descripcion & """,""count"":10}", Encoding.UTF8, "application/json")).Result
        ' The reply carries items shaped "number,description", so a reply containing
        ' "123,ACEITEA42" returns 123. With no match the group is "" and CInt throws, which fails
        ' the test here. The description goes into the pattern unescaped.
        Return CInt(Regex.Match(r.Content.ReadAsStringAsync.Result, "(\d+)," & Descripcion).Groups(1).Value)
    End Function

    Private Shared Function AltaExhibidor(n As Navegador, Numero As Integer, ParamArray Prods() As Integer) As String
        n.Abrir(Exhibidores & "alta_exhibidor_productos.aspx")
        ' Products are joined with commas, so (p1, p2) is sent as "p1,p2". The returned page is
        ' what the tests search for the new description or a PRIMARY KEY message.
        Return n.Enviar(Campos("CNumExhibidorProductos", Numero.ToString, "CDescripcion", "Vitrina " & Numero, "ProductosAut", String.Join(",", Prods)), "BtnAceptar")
    End Function

    Private Shared Sub Comprar(n As Navegador, Producto As Integer, Cantidad As Integer)
        n.Abrir(Productos & "compras_productos.aspx")
        ' Singleline lets .*? cross lines, and the lazy match takes the first quantity box after
        ' the product's cell. That box's full control name becomes the form key.
        Dim Caja = Regex.Match(n.Html, "<td>" & Producto & "</td>.*?name=""([^""]+CCantidad)""", RegexOptions.Singleline).Groups(1).Value
        n.Enviar(Campos(Caja, Cantidad.ToString, "CDescripcion", "Compra"), "BtnAceptar")
    End Sub

    Private Shared Function Texto(n As Navegador, Id As String) As String
        ' Reads the text of the element with that id up to the next tag, for example "12.5000". It
        ' returns "" when the id is absent.
        Return Regex.Match(n.Html, "id=""" & Id & """[^>]*>([^<]*)<").Groups(1).Value
    End Function

    <Fact>
    Public Sub AltaDeProductoYConsulta()
        Dim n = Navegador.Administrador()
        Dim p = AltaProducto(n, "ACEITEA" & Azar.Next(99999), "12.5")
        n.Abrir(Productos & "consulta_productos.aspx?Producto=" & p)
        ' Prices come back with four decimals, so 12.5 reads as 12.5000.
        Assert.Equal("12.5000", Texto(n, "LPrecio"))
        Assert.Equal("Si", Texto(n, "LManejoInventario"))
    End Sub

    <Fact>
    Public Sub ModificacionDeProductoPideClavePemex()
        Dim n = Navegador.Administrador()
        Dim p = AltaProducto(n, "ACEITEM" & Azar.Next(99999), "10")
        n.Abrir(Productos & "consulta_productos.aspx?Producto=" & p)
        ' Modificar only switches the page into editing, so it sends no fields.
        n.Enviar(Campos(), "BtnModificar")
        ' With an empty PEMEX key nothing is saved, and the page still offers BtnGuardar.
        n.Enviar(Campos("CPrecio", "20", "CClavePemex", ""), "BtnGuardar")
        Assert.Contains("BtnGuardar", n.Html)
        n.Enviar(Campos("CPrecio", "20", "CClavePemex", "7"), "BtnGuardar")
        n.Abrir(Productos & "consulta_productos.aspx?Producto=" & p)
        Assert.Equal("20.0000", Texto(n, "LPrecio"))
        ' Un cambio de precio que no se pudo eliminar va a la página de error (212) con su número.
        UsuariosTests.Consola(n)
        ' The image button is pressed by sending its .x and .y coordinates. The inserted price
        ' change 7 is what the error page is expected to show on the next line.
        n.Enviar(Campos("CSQL", "Insert Into TCambiosDePrecio (NumCambioDePrecio, FechaDeEjecucion) Values (7, GetDate())", "BtnPlay.x", "1", "BtnPlay.y", "1"))
        Assert.Contains(">NumCambioDePrecio: 7<", n.Abrir("/privivan/comunes/error.aspx?back=-1&err=212&ref=7"))
    End Sub

    <Fact>
    Public Sub ExhibidorSeDaDeAltaSeModificaYSeBorra()
        Dim n = Navegador.Administrador()
        Dim p1 = AltaProducto(n, "ACEITEX" & Azar.Next(99999), "10"), p2 = AltaProducto(n, "ACEITEY" & Azar.Next(99999), "10")
        Dim x = Azar.Next(1000, 30000)
        Assert.Contains("Vitrina " & x, AltaExhibidor(n, x, p1, p2))
        ' Repeating the same number must fail on the primary key instead of creating a second
        ' display case.
        Assert.Contains("PRIMARY KEY", AltaExhibidor(n, x, p1))
        n.Abrir(Exhibidores & "exhibidor_productos.aspx?NumExhibidorProductos=" & x & "&NumEs=1")
        n.Enviar(Campos("CDescripcion", "Vitrina Nueva " & x, "ProductosAut", p1.ToString), "BtnAceptar")
        Assert.Contains("Vitrina Nueva " & x, n.Html)
        n.Abrir(Exhibidores & "exhibidor_productos.aspx?NumExhibidorProductos=" & x & "&NumEs=1")
        ' Only the assigned-products list is searched, because p2 may still appear elsewhere on
        ' the page.
        Assert.DoesNotContain("value=""" & p2 & """>", Regex.Match(n.Html, "id=""ProductosAut"".*?</select>", RegexOptions.Singleline).Value)
        n.Abrir(Exhibidores & "listar_exhibidores.aspx")
        ' The first postback link after the row's number cell is the delete link. Its target sits
        ' between HTML-encoded apostrophes (&#39;).
        Dim Borrar = Regex.Match(n.Html, "<td>" & x & "</td>.*?__doPostBack\(&#39;([^&]+)&#39;", RegexOptions.Singleline).Groups(1).Value
        ' Posting just __EVENTTARGET acts as a click on that link.
        n.Enviar(Campos("__EVENTTARGET", Borrar))
        Assert.DoesNotContain("Vitrina Nueva " & x, n.Html)
    End Sub

    <Fact>
    Public Sub CompraEntradaSalidaYTraspasoEntreExhibidores()
        Dim n = Navegador.Administrador()
        Dim p = AltaProducto(n, "ACEITET" & Azar.Next(99999), "10")
        Dim a = Azar.Next(1000, 30000), b = a + 1
        AltaExhibidor(n, a, p) : AltaExhibidor(n, b, p)
        Comprar(n, p, 20)
        n.Abrir(Productos & "entradas_salidas.aspx?Producto=" & p)
        Assert.Equal("20.0000", Texto(n, "LDisponibles"))
        ' Type 2 is an outflow: 20 bought minus 2 written off leaves 18 in the warehouse.
        n.Enviar(Campos("CCantidad", "2", "RadioTipoMov", "2", "CDescripcion", "Merma"), "BtnGuardar")
        n.Abrir(Exhibidores & "entrada_salida_exhibidor.aspx?NumExhibidorProductos=" & a & "&NumEs=1")
        ' Type 1 stocks the case from the warehouse: 18 - 5 leaves 13 there and 5 in case a.
        n.Enviar(Campos("CProducto", p.ToString, "CCantidad", "5", "RadioTipoMov", "1", "CDescripcion", "Surtido"), "BtnAceptar")
        n.Abrir(Exhibidores & "entrada_salida_exhibidor.aspx?NumExhibidorProductos=" & a & "&NumEs=1")
        ' Sending no button only posts the product so the page loads its stock figures.
        n.Enviar(Campos("CProducto", p.ToString), Nothing)
        Assert.Equal("13.0000", Texto(n, "LDisponiblesAlmacen"))
        Assert.Equal("5.0000", Texto(n, "LDisponiblesExhibidor"))
        ' Traspaso del exhibidor a al b: más de lo que hay es un error; 2 dejan 3 y 2.
        n.Abrir(Productos & "entrada_salida_exhibidor.aspx")
        ' Moving 9 exceeds the 5 in case a, so it is refused.
        n.Enviar(Campos("CProducto", p.ToString, "CNumExhibidorOrigen", a.ToString, "CNumExhibidorDestino", b.ToString, "CCantidad", "9", "CDescripcion", "T"), "BtnAceptar")
        Assert.Contains("no puede ser mayor", n.Html)
        n.Abrir(Productos & "entrada_salida_exhibidor.aspx")
        n.Enviar(Campos("CProducto", p.ToString, "CNumExhibidorOrigen", a.ToString, "CNumExhibidorDestino", b.ToString, "CCantidad", "2", "CDescripcion", "T"), "BtnAceptar")
        ' A VB string does not process escapes, so "\n" is matched as a backslash and an n. Moving
        ' 2 leaves 5 - 2 = 3 in a and 2 in b.
        Assert.Contains("Vitrina " & a & ": 3\nVitrina " & b & ": 2", n.Html)
        ' Dos salidas de 10 desde páginas abiertas con 13 en almacén: la segunda ya no cabe y no se guarda.
        Dim m = Navegador.Administrador()
        n.Abrir(Productos & "entradas_salidas.aspx?Producto=" & p)
        m.Abrir(Productos & "entradas_salidas.aspx?Producto=" & p)
        ' m removes 10 of 13, leaving 3.
        m.Enviar(Campos("CCantidad", "10", "RadioTipoMov", "2", "CDescripcion", "Merma"), "BtnGuardar")
        ' n's page still showed 13, but 10 no longer fits in 3, so the stock stays at 3.
        n.Enviar(Campos("CCantidad", "10", "RadioTipoMov", "2", "CDescripcion", "Merma"), "BtnGuardar")
        n.Abrir(Productos & "entradas_salidas.aspx?Producto=" & p)
        Assert.Equal("3.0000", Texto(n, "LDisponibles"))
    End Sub

    <Fact>
    Public Sub ListaDeProductosLlevaASusPaginas()
        Dim n = Navegador.Administrador()
        Dim d = "ACEITEL" & Azar.Next(99999)
        Dim p = AltaProducto(n, d, "10")
        n.Abrir(Productos & "listar_productos.aspx")
        ' The row runs from the product's number cell to the end of that row.
        Dim Fila = Regex.Match(n.Html, "<td>" & p & "</td>.*?</tr>", RegexOptions.Singleline).Value
        Assert.Contains(d, Fila)
        For Each Pagina In {"consulta_productos", "manejo_productos", "entradas_salidas"}
            Assert.Contains(Pagina & ".aspx?Producto=" & p, Fila)
        Next
    End Sub

    <Fact>
    Public Sub ManejoDeProductoModificaYBorra()
        Dim n = Navegador.Administrador()
        Dim d = "ACEITEJ" & Azar.Next(99999)
        Dim p = AltaProducto(n, d, "10")
        n.Abrir(Productos & "manejo_productos.aspx?Producto=" & p)
        ' One save changes price, PEMEX key and unit. The returned list shows the row with
        ' 40.0000.
        n.Enviar(Campos("CPrecio", "40", "CClavePemex", "7", "CUnidad", "LTS"), "BtnGuardar")
        Assert.Matches("<td>" & p & "</td><td>[^<]*</td><td>" & d & "</td><td>40.0000</td>", n.Html)
        n.Abrir(Productos & "manejo_productos.aspx?Producto=" & p)
        Assert.Matches("value=""LTS""[^>]*id=""CUnidad""", n.Html)
        n.Enviar(Campos(), "BtnEliminar")
        Assert.DoesNotContain(d, n.Html)
        n.Abrir(Productos & "manejo_productos.aspx?Producto=" & p)
        ' Once the product is deleted, opening its page redirects to error 171.
        Assert.Contains("err=171", n.Url)
    End Sub

    <Fact>
    Public Sub ReporteDeInventarioLlevaALaEstacion()
        Dim n = Navegador.Administrador()
        n.Abrir(Productos & "reporte_productos.aspx")
        ' The report page redirects, so the viewer's parameters show up in n.Url.
        Assert.Contains("TipoReporte=29", n.Url)
        Assert.Contains("NumEs=1", n.Url)
        Assert.Contains("rep_exhibidores_productos2.rpt", n.Html)
    End Sub

    <Fact>
    Public Sub PuntoDeVentaAceitesVendeDelExhibidor()
        Dim n = Navegador.Administrador()
        Dim d = "ACEITEV" & Azar.Next(99999)
        Dim p = AltaProducto(n, d, "15")
        Comprar(n, p, 10)
        n.Abrir(Exhibidores & "entrada_salida_exhibidor.aspx?NumExhibidorProductos=1&NumEs=1")
        ' Display case 1 may not exist yet. An error URL on opening it triggers its creation with
        ' p.
        If n.Url.Contains("error") Then AltaExhibidor(n, 1, p)
        n.Abrir(Exhibidores & "exhibidor_productos.aspx?NumExhibidorProductos=1&NumEs=1")
        ' The current options are collected and p is added, so saving keeps the other assignments.
        Dim Actuales = Regex.Matches(Regex.Match(n.Html, "id=""ProductosAut"".*?</select>", RegexOptions.Singleline).Value, "value=""(\d+)""").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToList
        Actuales.Add(p.ToString)
        n.Enviar(Campos("ProductosAut", String.Join(",", Actuales)), "BtnAceptar")
        n.Abrir(Exhibidores & "entrada_salida_exhibidor.aspx?NumExhibidorProductos=1&NumEs=1")
        ' Loading p first fills in the product's fields before stocking 4 units.
        n.Enviar(Campos("CProducto", p.ToString), Nothing)
        n.Enviar(Campos("CProducto", p.ToString, "CCantidad", "4", "RadioTipoMov", "1", "CDescripcion", "Surtido"), "BtnAceptar")
        n.Abrir("/privivan/gasolinera/operacion/puntoventa/punto_venta_aceites.aspx")
        ' The search uses the same "number,description" form as autocomplete. It is refused until
        ' an attendant is read.
        n.Enviar(Campos("BusquedaProducto$txtBusqueda", p & "," & d), "BtnBuscar")
        Assert.Contains("Primero lea al Despachador", n.Html)
        n.Enviar(Campos("txtDespachador", "DESP1"), "btnBuscarDespachador")
        ' "qty*description" asks for 5 units. Only 4 are stocked, so it is refused.
        n.Enviar(Campos("BusquedaProducto$txtBusqueda", "5*" & d), "BtnBuscar")
        Assert.Contains("Solo hay en existencia 4 piezas", n.Html)
        n.Enviar(Campos("BusquedaProducto$txtBusqueda", "3*" & d), "BtnBuscar")
        n.Enviar(Campos("chkImprimirTicket", "on"), "BtnFinalizarVenta")
        Assert.Contains("Venta realizada por", n.Html)
        n.Abrir(Exhibidores & "entrada_salida_exhibidor.aspx?NumExhibidorProductos=1&NumEs=1")
        n.Enviar(Campos("CProducto", p.ToString), Nothing)
        Assert.Equal("1.0000", Texto(n, "LDisponiblesExhibidor"))
    End Sub
End Class
