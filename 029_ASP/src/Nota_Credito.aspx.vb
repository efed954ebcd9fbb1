' After a permission check, this page copies an existing invoice into a new invoice under the
' series in Session("NumSerie1") and moves its items and movements to the new number. It then
' builds a credit note from the original invoice's items and redirects to a listing page.
' Page_Load reads the default credit-note series and the outstanding balance, then calls
' GenerarFactura, which does the database copy in one transaction and hands the new invoice to
' factFacturas. Page_Load waits on that response and calls GenerarNotaCredito only if the response
' has no error. Values pass between these steps through lblNumNotaCredito, lblNumEmpresa and
' txtTasaIVA, so the series lookup and GenerarFactura must run before GenerarNotaCredito.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.HttpResponse
Imports System.Web.HttpServerUtility
Imports System.Web.HttpSessionState
Imports privivan

Imports System.Data.OleDb

Partial Class facturacion_mantenimiento_facturas_Nota_Credito
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' Runs the whole flow on every load. Each Response.Redirect uses the default end-response
    ''' behaviour, so it stops the request and nothing after it runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim ClaseSelvoto As New PriviVan.ClassSelvoto
        Dim NumUsuario As Integer

        ' Permiso returns a code. 0 sends the user to the error page, -1 means no privilege, 1
        ' grants access and 2 means the user is suspended. Any other value falls through with
        ' NumUsuario still 0.
        Select Case ClaseSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 154)
            Case 0
                ' The error text, the database name and the server name go to the error page in
                ' the query string.
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                'Usuario sin permiso
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Nota Credito"
                Session("mensaje3") = "Opcion: Nota Credito"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            ' This is the only branch that sets NumUsuario, which later goes to the log row and to
            ' the credit note.
            Case 1
                'Asignamos los permisos
                NumUsuario = ClaseSelvoto.NumUsuario
            Case 2
                'Usuario Suspendido...
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select


        Dim objConn As SqlConnection = Nothing
        Dim drConfig As SqlDataReader = Nothing
        Dim cm As New SqlCommand
        Dim sql As String = ""
        Dim cn As String = Application("Conexion") ' Cadena de Conexión


        Dim NumFacturaACancelar As Integer
        Dim NumSerieACancelar As Integer


        ' Builds the four-digit year followed by the month padded to two digits, so month 3
        ' becomes "03". Only the tipobusqueda "2" redirect uses it.
        Dim strCarpetaEnFE_PDF As String = String.Format("{0}{1}", Now.Year.ToString, Now.Month.ToString.PadLeft(2, "0"))

        ' Both request values are required. Non-numeric text raises a conversion error before any
        ' database work starts.
        NumFacturaACancelar = CInt(Request("NumFactura"))
        NumSerieACancelar = CInt(Request("NumSerie"))

        'Conexión con SQL Server
        Try
            ' If the connection cannot be opened, the user goes to the error page, so later steps
            ' never see a closed command connection.
            objConn = New SqlConnection(cn)
            objConn.Open()
            cm.Connection = objConn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Buscar la ultima serie seleccionada
        Try

            ' Selects the TSeriesNC row whose trimmed SerieBF equals the Valor of configuration
            ' variable NOTACREDITODEFAULT. Top 1 keeps the subquery to a single value.
            sql = "Select * From TSeriesNC Where LTrim(RTrim(SerieBF)) = (Select Top 1 Valor From TConfiguracionFE Where LTrim(RTrim(Variable)) = 'NOTACREDITODEFAULT') "


            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sql
            drConfig = cm.ExecuteReader

            If drConfig.Read Then
                ' GenerarNotaCredito later parses this label with CInt to get the note's series,
                ' so this step must succeed before a note can be built.
                Me.lblNumNotaCredito.Text = drConfig.Item("NumSerieNC")
                drConfig.Close()

            Else
                ' With no default series, session messages are set and control jumps to
                ' Redireccionar. Invoice and note generation are skipped, so both file-name
                ' variables stay Nothing in the redirect.
                Session("mensaje") = "1"
                Session("mensaje1") = "NO SE TIENE CONFIGURADO LA SERIE DE NOTA DE CREDITO POR DEFAULT\n\nCONFIGURELO EN EL SERVIDOR"
                GoTo Redireccionar
            End If

        Catch Ex As Exception

            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=No se Encontro las tablas para Nota de Credito&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Ex.Message))
        End Try


        Dim adeudo As Double = 0
        'Adeudo
        Try
            ' The balance is Monto minus MontoPagado of the original invoice, so 1000 billed and
            ' 400 paid gives 600. If no row exists, Read returns False and Item throws, which
            ' leads to the error page.
            sql = "Select (Monto - MontoPagado) as Adeudo From TFacturas Where NumFactura = " & NumFacturaACancelar.ToString & " and NumSerie = " & NumSerieACancelar.ToString
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sql
            drConfig = cm.ExecuteReader
            drConfig.Read()
            adeudo = drConfig.Item("Adeudo")
            drConfig.Close()
        Catch Ex As Exception
            objConn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=No se Encontro las tablas para Nota de Credito&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Ex.Message))
        End Try

        ' Closing again at Redireccionar does no harm, because SqlConnection.Close may be called
        ' on an already closed connection.
        objConn.Close()

        Dim UltimoNumFacturaCancelacion As Integer = 0
        Dim NumSerieNuevo As Integer = 0
        ' GenerarFactura fills UltimoNumFacturaCancelacion and NumSerieNuevo through its ByRef
        ' parameters. Only a result above 0 leads on to the wait and the credit note.
        Dim resultado As Integer = 0

        Dim respuestaArchivoFactura As factFacturas.RespuestaTransaccion = Nothing
        Dim respuestaArchivoNotaCredito As factFacturas.RespuestaTransaccion = Nothing


        Dim nombreArchivoFacturaElectronica As String = Nothing
        Dim nombreArchivoNotaCredito As String = Nothing

        'Se genera primero la factura
        resultado = GenerarFactura(NumFacturaACancelar, NumSerieACancelar, NumUsuario, UltimoNumFacturaCancelacion, NumSerieNuevo)

        'Se necesita tener la factura para relacionarla con la nota de credito
        If resultado > 0 Then

            'ESPERANDO RESPUESTA
            Dim objFactura As New factFacturas
            Dim NumTransaccion As Integer = 1

            'Compulsivamente se espera la respuesta
            respuestaArchivoFactura = objFactura.EsperarRespuesta(resultado, Now, cn)


            ' The factFacturas instance exposes its connection as objConn, and it is closed once
            ' the wait returns.
            objFactura.objConn.Close()
            objFactura = Nothing

            ' The note is generated only if the copied invoice's response has no error. With a
            ' positive balance, the note is applied to the original invoice: a balance of 600
            ' passes its number and series. A balance of 0 passes 0 and 0, which makes Aplicada 0.
            If Not respuestaArchivoFactura.HuboError Then

                'La factura si se timbro correctamente podemos generar la nota de credito

                respuestaArchivoNotaCredito = GenerarNotaCredito(NumFacturaACancelar, NumSerieACancelar, IIf(adeudo > 0, NumFacturaACancelar, 0), IIf(adeudo > 0, NumSerieACancelar, 0), NumUsuario)

            Else
                ' A stamping error on the copied invoice means no credit note is attempted. This
                ' placeholder carries the message and the error flag.
                respuestaArchivoNotaCredito = New factFacturas.RespuestaTransaccion
                respuestaArchivoNotaCredito.Respuesta = "01 NO SE GENERO NOTA DE CREDITO"
                respuestaArchivoNotaCredito.HuboError = True
            End If
        End If

        ' If resultado was 0 or less, both responses stay Nothing and no file names are built. A
        ' file name like "ABC" becomes "ABC.pdf&Resultado=0". Because this text is concatenated
        ' into the redirect URL, Resultado arrives as a separate query parameter.
        If Not respuestaArchivoFactura Is Nothing AndAlso Not respuestaArchivoFactura.HuboError Then

            nombreArchivoFacturaElectronica = String.Format("{0}.pdf", respuestaArchivoFactura.NombreArchivo)

            nombreArchivoFacturaElectronica &= "&Resultado=0"

        End If


        ' Same rule for the credit note: the placeholder response created after a stamping error
        ' has HuboError set, so it yields no file name.
        If Not respuestaArchivoNotaCredito Is Nothing AndAlso Not respuestaArchivoNotaCredito.HuboError Then

            nombreArchivoNotaCredito = String.Format("{0}.pdf", respuestaArchivoNotaCredito.NombreArchivo)

            nombreArchivoNotaCredito &= "&Resultado=0"
        End If

' Reached both by normal flow and by the GoTo when no default credit-note series exists.
Redireccionar:
        objConn.Close()

        ' tipobusqueda picks the return page. Only "2" carries the PDF folder and file names. Any
        ' other value causes no redirect, and the page renders.
        Select Case Request("tipobusqueda")
            Case "1"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_facturas.aspx?NumEmpresa=" & Request("NumEmpresa"))
            Case "2"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx?CarpetaEnFE_PDF=" & strCarpetaEnFE_PDF & "&NombreArchivoNotaCredito=" & nombreArchivoNotaCredito & "&NombreArchivoFacturaElectronica=" & nombreArchivoFacturaElectronica & "&FacturaInicial=" & Request("FacturaInicial") & "&FacturaFinal=" & Request("FacturaFinal"))
            Case "3"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas_adeudo.aspx?Adeudo=" & Request("Adeudo"))
        End Select

    End Sub

    ''' <summary>
    ''' Copies the original invoice under the next number of series Session("NumSerie1") and returns
    ''' the result of RealizarFacturaEspecialTransaccion for the new invoice. As side effects, it
    ''' sets NumFacturaNueva and NumSerieNueva through ByRef, and it sets lblNumEmpresa and
    ''' txtTasaIVA, which GenerarNotaCredito reads back.
    ''' </summary>
    Protected Function GenerarFactura(ByVal NumFacturaAnt As Integer, ByVal NumSerieAnt As Integer, ByVal NumUsuario As Integer, ByRef NumFacturaNueva As Integer, ByRef NumSerieNueva As Integer) As Integer
        Dim objConn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim sql As String = ""
        Dim cn As String = Application("Conexion")
        Dim drConsulta As SqlDataReader = Nothing
        Dim Descripcion As String
        Dim FechaEmision As String
        Dim Concepto As String
        Dim Monto As Double
        Dim MontoPagado As Double
        Dim NumCuenta As String
        Dim InfoAdicional As String
        Dim NumEmpresa As Integer
        Dim NumFacturaSustituta As String
        Dim FolioInicial As String
        Dim FolioFinal As String


        Dim Iva As Integer
        Dim NumUsuarioConsulta As Integer
        Dim SerieElectronica As Integer

        Dim TipoPago As String
        Dim TipoFactura As String


        'Iniciamos una transaccion
        Dim objTrans As System.Data.SqlClient.SqlTransaction = Nothing

        'Conexión con SQL Server
        Try
            objConn = New SqlConnection(cn)
            objConn.Open()
            ' Every statement up to the commit runs in this one transaction, so a failure in a
            ' later step can undo the earlier ones.
            objTrans = objConn.BeginTransaction
            cm.Connection = objConn
            cm.Transaction = objTrans

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Obteniendo la nueva serie de la factura a generar
        Try

            ' Inside the transaction, UPDLOCK holds the series row until commit. Two concurrent
            ' requests therefore cannot both read the same NumFacturaSerie before the increment
            ' below.
            sql = "Select 	NumSerie, Descripcion, NumFacturaSerie From TSeriesFact WITH (UPDLOCK) " & _
                    "Where NumSerie = @NumSerie1"

            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumSerie1", Session("NumSerie1"))

            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sql
            drConsulta = cm.ExecuteReader

            drConsulta.Read()
            ' The new invoice takes the counter's current value, and the counter is raised
            ' afterwards. A counter of 57 gives invoice 57 and leaves the series at 58.
            NumFacturaNueva = drConsulta.Item("NumFacturaSerie")
            NumSerieNueva = drConsulta.Item("NumSerie")
            Descripcion = drConsulta.Item("Descripcion")
            drConsulta.Close()

        Catch Ex As Exception
            ' If the session series is missing or has no row, Item throws. The return URL is
            ' stored in Session("Regresar") and the user is sent to pick a series, after which
            ' this page can be reached again.
            Session("Regresar") = "/privivan/facturacion/mantenimiento_facturas/Nota_Credito.aspx?NumEmpresa=" & Request("NumEmpresa") & "&NumFactura=" & NumFacturaAnt.ToString & "&NumSerie=" & NumSerieAnt.ToString
            objConn.Close()
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx?Opcion=154")
        End Try
        'Obteniedo la factura de donde se va a copiar
        Try

            ' Set DateFormat dmy makes SQL Server read date strings in this batch as
            ' day-month-year. The insert below repeats it because it is a separate batch.
            sql = "Set DateFormat dmy " & _
                "Select * From TFacturas " & _
                "Where Numfactura = " & NumFacturaAnt.ToString & " and NumSerie = " & NumSerieAnt.ToString

            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sql
            drConsulta = cm.ExecuteReader

            drConsulta.Read()

            NumEmpresa = drConsulta.Item("NumEmpresa")
            lblNumEmpresa.Text = NumEmpresa.ToString


            ' The copy is dated at the current time, not at the original emission date.
            FechaEmision = FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.ShortTime)

            Concepto = drConsulta.Item("Concepto")
            NumUsuarioConsulta = drConsulta.Item("NumUsuario")
            Monto = drConsulta.Item("Monto")
            MontoPagado = drConsulta.Item("MontoPagado")
            ' The paid amount read from the original is replaced with 0, so the new invoice starts
            ' with its full Monto as balance.
            MontoPagado = 0

            TipoPago = drConsulta.Item("TipoPago")

            InfoAdicional = drConsulta.Item("InfoAdicional")
            TipoFactura = drConsulta.Item("TipoFactura")
            NumCuenta = drConsulta.Item("NumCtaPago")
            FolioInicial = drConsulta.Item("FolioInicial")
            FolioFinal = drConsulta.Item("FolioFinal")
            Iva = drConsulta.Item("IVA")
            ' The rate is kept in txtTasaIVA because GenerarNotaCredito reads the note's IVA from
            ' this control with CInt.
            txtTasaIVA.Text = Iva.ToString

            SerieElectronica = drConsulta.Item("SerieElectronica")

            ' A NULL NumFacturaSustituta comes back as DBNull, and assigning it to a String
            ' throws. The inner Catch turns that into an empty string.
            Try
                NumFacturaSustituta = drConsulta.Item("NumFacturaSustituta")
            Catch
                NumFacturaSustituta = ""
            End Try

            ' Text columns are passed as parameters, and the numeric, type and folio values are
            ' concatenated from the original row. Only the number, series, emission date and paid
            ' amount differ from the source.
            sql = "Set DateFormat dmy " & _
                  "Insert Into TFacturas " & _
                  "(NumFactura, NumEmpresa, Fecha_Emision, Concepto, NumUsuario, Monto, MontoPagado, " & _
                  "TipoPago, NumCtaPago, InfoAdicional, NumSerie, TipoFactura, NumFacturaSustituta, FolioInicial, FolioFinal, IVA) " & _
                  "Values(" & _
                  NumFacturaNueva.ToString & ", " & NumEmpresa.ToString & ",'" & FechaEmision & "',@Concepto," & NumUsuarioConsulta.ToString & _
                  "," & Monto.ToString & "," & MontoPagado.ToString & "," & TipoPago & ", @NumCtaPago, " & _
                  "@InfoAdicional," & NumSerieNueva.ToString & ", " & TipoFactura & ", @NumFacturaSustituta, " & FolioInicial & _
                  ", " & FolioFinal & ", " & Iva.ToString & ")"


            ' The reader must be closed before ExecuteNonQuery on the same connection, because an
            ' open reader blocks other commands on it.
            drConsulta.Close()

            ' Clearing removes @NumSerie1 from the series query before the insert's own parameters
            ' are added.
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@Concepto", Concepto)
            cm.Parameters.AddWithValue("@NumCtaPago", NumCuenta.Trim)
            cm.Parameters.AddWithValue("@InfoAdicional", InfoAdicional)
            cm.Parameters.AddWithValue("@NumFacturaSustituta", NumFacturaSustituta)

            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sql
            cm.ExecuteNonQuery()

        Catch
            ' This Catch closes the connection without an explicit rollback. Closing a connection
            ' with an uncommitted transaction rolls that transaction back.
            objConn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=251&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        'Actualizando el folio de renobación de la serie seleccionada
        Try

            ' The counter is raised only after the row that uses its old value has been inserted.
            ' It targets the same session series that the locked read used.
            sql = "Update TSeriesFact set NumFacturaSerie = NumFacturaSerie + 1 Where NumSerie = @NumSerie1"

            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumSerie1", Session("NumSerie1").ToString)

            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sql
            cm.ExecuteNonQuery()

        Catch
            objTrans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        'Generando el sql para el insert de volumen y los articulos a facturar

        Try
            'Generando la importacion de volumen
            sql = "Insert Into TArticulosFactura (NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) " & _
                    "Select NumFactura = " & NumFacturaNueva.ToString & ", NumSerie = " & NumSerieNueva.ToString & ", Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA " & _
                    "From TArticulosFactura " & _
                    "Where NumFactura = " & NumFacturaAnt.ToString & " and NumSerie = " & NumSerieAnt.ToString

            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sql
            cm.ExecuteNonQuery()

        Catch
            objTrans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try
        'Actualizando la tabla de movs para el NUEVO NUMERO DE FACTURA

        Try
            ' Movements are moved from the original invoice to the new one, so after commit the
            ' original has no TMovs rows left.
            sql = "Update TMovs " & _
                  "Set NumFactura = " & NumFacturaNueva.ToString & ", " & _
                  "NumSerie = " & NumSerieNueva.ToString & _
                  " Where NumFactura = " & NumFacturaAnt.ToString & " and NumSerie = " & NumSerieAnt.ToString


            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sql
            cm.ExecuteNonQuery()

        Catch
            objTrans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        Try

            ' The log row records the original invoice number, not the new one.
            sql = "Insert Into TBitacora (NumUsuario, NumFactura, Descripcion) " & _
                "Values (" & _
                NumUsuario.ToString + "," & NumFacturaAnt.ToString + ",'Nota Credito Generada')"

            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = sql
            cm.ExecuteNonQuery()
        Catch
            objTrans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try


        'Ejecutamos el commit 
        Try
            ' The Finally closes the connection whether the commit succeeds or not.
            objTrans.Commit()
        Catch
            objTrans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            objConn.Close()
            objConn = Nothing
        End Try


        'Realizando la factura
        Dim objFactura As New factFacturas
        ' This call runs after the commit, so the copied invoice stays in the database even if it
        ' returns 0 or less. Page_Load treats a value above 0 as success and passes it to
        ' EsperarRespuesta.
        Dim resultadoFactura As Integer

        'Intentamos crear el archivo de la factura mediante realizarFactura (Recordar que objFactura.objConn no se encuentra abierto)
        resultadoFactura = objFactura.RealizarFacturaEspecialTransaccion(NumFacturaNueva, NumSerieNueva, 1, cn)

        objFactura = Nothing

        'Si el archivo TXT fue creado exitosamente, resultado mayor a 0...
        GenerarFactura = resultadoFactura


    End Function

    ''' <summary>
    ''' Builds one text row per invoice item, scaling quantities and amounts by Porcentaje. At 100,
    ''' the real price and amount pass through unchanged. Precio, Importe and ImporteSR have IVA
    ''' removed, and whether IEPS is added back depends on chkDesglosarIEPS. The result is returned
    ''' as a DataView for grid binding.
    ''' </summary>
    Function CreateDataSource(ByVal objFactura As factFacturas.factFactura, Optional ByVal Porcentaje As Double = 100.0) As ICollection


        Dim dt As New DataTable()
        Dim row As DataRow


        dt.Columns.Add(New DataColumn("Cantidad", GetType(String)))
        dt.Columns.Add(New DataColumn("Descripcion", GetType(String)))
        dt.Columns.Add(New DataColumn("Precio", GetType(String)))
        dt.Columns.Add(New DataColumn("PrecioReal", GetType(String)))
        dt.Columns.Add(New DataColumn("Importe", GetType(String)))
        dt.Columns.Add(New DataColumn("ImporteSR", GetType(String)))
        dt.Columns.Add(New DataColumn("ImporteReal", GetType(String)))
        dt.Columns.Add(New DataColumn("IEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIEPS", GetType(String)))
        dt.Columns.Add(New DataColumn("TotalIVA", GetType(String)))

        If Not objFactura.ArticulosFactura Is Nothing Then
            For Each articuloFactura As factFacturas.factArticulosFactura In objFactura.ArticulosFactura
                row = dt.NewRow()

                ' Rounded to two decimals, so a Volumen of 40 at 50 percent gives 20.
                row("Cantidad") = Math.Round(articuloFactura.Volumen * (Porcentaje / 100.0), 2)
                row("Descripcion") = articuloFactura.Descripcion
                row("PrecioReal") = articuloFactura.Precio
                row("IEPS") = articuloFactura.IEPS
                row("TotalIEPS") = articuloFactura.TotalIEPS * (Porcentaje / 100.0)
                row("TotalIVA") = articuloFactura.TotalIVA * (Porcentaje / 100.0)
                row("ImporteReal") = articuloFactura.Monto * (Porcentaje / 100.0)

                ' Unchecked keeps IEPS inside the net price. With Precio 22, IEPS 4 and IVA 16,
                ' (22-4)/1.16 = 15.5172, and adding IEPS back gives 19.5172. Checked leaves the
                ' price at 15.5172.
                If Not chkDesglosarIEPS.Checked Then

                    'El importe se calcula deduciendo el IEPS antes de sacar el precio sin IVA
                    '1. Precio - IEPS 
                    '2. El resultado se divide entre 1 + IVA (1.16)
                    '3. Por ultimo, multiplicado por el porcentaje a facturar
                    row("Precio") = Math.Round(((articuloFactura.Precio - articuloFactura.IEPS) / (1.0 + (objFactura.IVA / 100))) + articuloFactura.IEPS, 4)
                    row("Importe") = Math.Round((((articuloFactura.Monto - articuloFactura.TotalIEPS) / (1.0 + (objFactura.IVA / 100))) + articuloFactura.TotalIEPS) * (Porcentaje / 100.0), 2)
                    ' ImporteSR is the same amount as Importe but without rounding.
                    row("ImporteSR") = (((articuloFactura.Monto - articuloFactura.TotalIEPS) / (1.0 + (objFactura.IVA / 100))) + articuloFactura.TotalIEPS) * (Porcentaje / 100.0)

                Else

                    'El importe se calcula deduciendo el IEPS de precio antes de sacar el precio sin IVA
                    '1. Precio - IEPS 
                    '2. El resultado se divide entre 1 + IVA (1.16)
                    row("Precio") = Math.Round((articuloFactura.Precio - articuloFactura.IEPS) / (1.0 + (objFactura.IVA / 100)), 4)
                    row("Importe") = Math.Round((((articuloFactura.Monto - articuloFactura.TotalIEPS) / (1.0 + (objFactura.IVA / 100))) * (Porcentaje / 100.0)), 2)
                    ' Here Importe and ImporteSR exclude TotalIEPS, so 1160 with 0 IEPS at 16
                    ' percent gives 1000.
                    row("ImporteSR") = (((articuloFactura.Monto - articuloFactura.TotalIEPS) / (1.0 + (objFactura.IVA / 100))) * (Porcentaje / 100.0))

                End If

                dt.Rows.Add(row)
            Next
        End If

        Return New DataView(dt)

    End Function

    ''' <summary>
    ''' Builds the credit note from the items of the parent invoice at 100 percent, sends it, and
    ''' waits for its stamped response.
    ''' </summary>
    Protected Function GenerarNotaCredito(ByVal NumFacturaPadre As Integer, ByVal NumSeriePadre As Integer, ByVal NumFacturaAplicada As Integer, ByVal NumSerieAplicada As Integer, ByVal NumUsuario As Integer) As factFacturas.RespuestaTransaccion
        Dim objFactura As New factFacturas
        Dim factNotaCredito As New factFacturas.factNotaCredito
        Dim resultado As Integer
        Dim NumArchivo As Integer

        Dim idx As Integer
        Dim Monto As Double
        Dim Concepto As String = ""

        Dim objFactFactura As New factFacturas.factFactura
        ' The lookup uses the parent invoice; the applied one is 0/0 when there was no debt.
        objFactFactura = objFactura.BuscarFacturaE(NumFacturaPadre, NumSeriePadre, Application("Conexion"))

        ' The grid is used as the item source. Its template must expose lblDescripcion, lblIEPS,
        ' lblImporteReal, lblPrecioReal, lblTotalIEPS, lblTotalIVA and lblCantidad, with text that
        ' CDbl can parse. The IVA-stripped Precio and Importe columns never reach the note.
        dgDatosFactura.DataSource = CreateDataSource(objFactFactura, 100)
        dgDatosFactura.DataBind()

        ' With zero items the loop does not run: the item array stays unset, Monto is 0 and
        ' Concepto is empty.
        For idx = 0 To dgDatosFactura.Items.Count - 1

            'Aumentamos el tamaño del arreglo de los artículos
            ReDim Preserve factNotaCredito.ArticulosNotaCredito(dgDatosFactura.Items.Count - 1)

            factNotaCredito.ArticulosNotaCredito(idx) = New factFacturas.factArticulosNotaCredito

            factNotaCredito.ArticulosNotaCredito(idx).Descripcion = DirectCast(dgDatosFactura.Items(idx).FindControl("lblDescripcion"), Label).Text
            factNotaCredito.ArticulosNotaCredito(idx).IEPS = CDbl(DirectCast(dgDatosFactura.Items(idx).FindControl("lblIEPS"), Label).Text)
            factNotaCredito.ArticulosNotaCredito(idx).Monto = CDbl(DirectCast(dgDatosFactura.Items(idx).FindControl("lblImporteReal"), Label).Text)
            factNotaCredito.ArticulosNotaCredito(idx).NumNotaCredito = 0
            ' The series comes from lblNumNotaCredito, which Page_Load filled from the default
            ' configuration.
            factNotaCredito.ArticulosNotaCredito(idx).NumSerieNC = CInt(lblNumNotaCredito.Text)
            factNotaCredito.ArticulosNotaCredito(idx).Precio = CDbl(DirectCast(dgDatosFactura.Items(idx).FindControl("lblPrecioReal"), Label).Text)
            factNotaCredito.ArticulosNotaCredito(idx).TotalIEPS = CDbl(DirectCast(dgDatosFactura.Items(idx).FindControl("lblTotalIEPS"), Label).Text)
            factNotaCredito.ArticulosNotaCredito(idx).TotalIVA = CDbl(DirectCast(dgDatosFactura.Items(idx).FindControl("lblTotalIVA"), Label).Text)
            factNotaCredito.ArticulosNotaCredito(idx).Volumen = CDbl(DirectCast(dgDatosFactura.Items(idx).FindControl("lblCantidad"), Label).Text)

            ' The total is the sum of the original item amounts at 100 percent, so items of 1160
            ' and 580 give 1740.
            Monto += factNotaCredito.ArticulosNotaCredito(idx).Monto

            ' Each item appends " quantity de description (price)  amount", building one concept
            ' line for the whole note.
            Concepto &= " " & DirectCast(dgDatosFactura.Items(idx).FindControl("lblCantidad"), Label).Text & " de " & DirectCast(dgDatosFactura.Items(idx).FindControl("lblDescripcion"), Label).Text.Trim & " (" & DirectCast(dgDatosFactura.Items(idx).FindControl("lblPrecioReal"), Label).Text.Trim & ")  " & DirectCast(dgDatosFactura.Items(idx).FindControl("lblImporteReal"), Label).Text

        Next

        With factNotaCredito
            .NumNotaCredito = 0
            .NumSerieNC = CInt(lblNumNotaCredito.Text)
            .NumFacturaAplicada = NumFacturaAplicada
            .NumSerieAplicada = NumSerieAplicada
            ' Aplicada is 1 only when Page_Load passed the original invoice as the applied one,
            ' which happens when its balance was positive.
            .Aplicada = If(NumFacturaAplicada > 0, 1, 0)
            .NumFacturaPadre = NumFacturaPadre
            .NumSeriePadre = NumSeriePadre
            .Concepto = Concepto
            .NumUsuario = NumUsuario
            .Monto = Monto
            .InfoAdicional = ""
            ' IVA and NumEmpresa come from controls that GenerarFactura sets. If it had not run
            ' first, these would be empty and CInt would throw.
            .IVA = CInt(txtTasaIVA.Text)
            .Porcentaje = 100.0
            .NumEmpresa = CInt(lblNumEmpresa.Text)
        End With

        ' The value returned by RealizarNotaCredito is passed to EsperarRespuesta together with
        ' the current time.
        NumArchivo = 1

        'Enviamos a hacer la factura. La función de abajo regresa el numero de archivo
        resultado = objFactura.RealizarNotaCredito(factNotaCredito, NumArchivo, Application("Conexion"))

        'ESPERANDO RESPUESTA

        Dim respuesta As factFacturas.RespuestaTransaccion = objFactura.EsperarRespuesta(resultado, Now, Application("Conexion"))

        ' The connection exposed by the factFacturas instance is closed, and the response goes
        ' back to Page_Load, which reads HuboError and NombreArchivo.
        objFactura.objConn.Close()
        objFactura = Nothing


        GenerarNotaCredito = respuesta

    End Function


End Class
