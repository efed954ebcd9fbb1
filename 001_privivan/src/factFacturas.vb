' Runs SQL Server stored procedures and queries for electronic invoicing: it reads series and
' configuration values, loads invoices with their articles, creates invoices and credit notes,
' applies and cancels credit notes, and polls the status of queued transactions. Every method
' builds its command in the shared objCmd field (and objDA for the DataSet methods), adds
' parameters through agregarParametroCOM or agregarParametroDA, opens the shared objConn only if
' it is closed, and then runs the command. Nothing here closes the connection, so once it is open
' it is reused, and later SQLServer arguments are not applied. Readers are closed before any
' follow-up command runs on the same connection.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient

Public Class factFacturas

#Region "Declarations"

    ''' <summary>
    ''' Starts with no connection string. Methods that take SQLServer assign it just before opening
    ''' a closed connection. BuscarSeries, CargarDirectorioFacturas, CargarConfiguracion, ToNumSerie
    ''' and RealizarFactura do not assign it, so the caller must set it or open the connection
    ''' first.
    ''' </summary>
    Public objConn As IDbConnection = New SqlConnection
    Private objParam As SqlParameter
    ''' <summary>
    ''' Each method replaces this command before adding parameters, so a call discards the command
    ''' and parameters of any earlier call. agregarParametroCOM always adds to whatever command is
    ''' stored here at that moment.
    ''' </summary>
    Private objCmd As New SqlCommand
    ''' <summary>
    ''' Built from objCmd, so its SelectCommand is the same object as objCmd. agregarParametroDA
    ''' relies on this to add parameters to the current command.
    ''' </summary>
    Private objDA As SqlDataAdapter


#End Region

    ''' <summary>
    ''' Filled by CargarDirectorioFacturas. A path stays Nothing when its configuration row is
    ''' absent.
    ''' </summary>
    Public Class factDirectorios
        Public DirectorioXML As String
        Public DirectorioPDF As String

    End Class
    ''' <summary>
    ''' Filled by BuscarFacturaE from one result row. Database nulls arrive as 0 for numbers,
    ''' Nothing for strings and the default Date for dates, because they pass through
    ''' VerificarNulos.
    ''' </summary>
    Public Class factFactura
        Public NumFactura As Integer
        Public NumFacturaE As Integer
        Public NumSerie As Integer
        Public SerieE As String
        Public NumEmpresa As Integer
        Public RazonSocial As String
        Public RFC As String
        Public Direccion As String
        Public Colonia As String
        Public Ciudad As String
        Public Estado As String
        Public CodigoPostal As String
        Public Email As String
        Public Fecha_Emision As Date
        Public Concepto As String
        Public NumUsuario As Integer
        Public Cancelada As Integer
        Public Monto As Double
        Public MontoPagado As Double
        Public MontoGeneradoNC As Double
        Public TipoFactura As Integer
        Public TipoPago As Integer
        Public TipoPagoDesc As String
        Public InfoAdicional As String
        Public Fecha_Real As Date
        Public Fecha_Pago As Date
        Public IVA As Integer
        Public VerificadaCFD As Integer
        Public SerieElectronica As Integer

        ''' <summary>
        ''' Stays Nothing when the article query returns no rows. Otherwise it holds one element per
        ''' row, in reader order.
        ''' </summary>
        Public ArticulosFactura() As factArticulosFactura
    End Class
    Public Class factArticulosFactura

        Public NumFactura As Integer
        Public NumSerie As Integer
        Public Volumen As Double
        Public Descripcion As String
        Public Precio As Double
        Public Monto As Double
        Public IEPS As Double
        Public TotalIEPS As Double
        Public TotalIVA As Double

    End Class
    ''' <summary>
    ''' Input to RealizarNotaCredito, which sends only the company, user, series, parent invoice,
    ''' amount, percentage, IVA, concept, Aplicada (as AplicarNC) and InfoAdicional fields. It then
    ''' receives the new number in NumNotaCredito.
    ''' </summary>
    Public Class factNotaCredito
        Public NumNotaCredito As Integer
        Public NumSerieNC As Integer
        Public NumNotaCreditoE As Integer
        Public SerieE As String

        Public NumFacturaAplicada As Integer
        Public NumSerieAplicada As Integer

        Public NumFacturaPadre As Integer
        Public NumSeriePadre As Integer
        Public Concepto As String
        Public NumUsuario As Integer
        Public Cancelada As Integer

        Public Monto As Double
        Public Aplicada As Integer

        Public TipoPago As Integer
        Public TipoPagoDesc As String
        Public InfoAdicional As String
        Public Fecha_Emision As Date
        Public Fecha_Real As Date
        Public Fecha_Aplicacion As Date
        Public Fecha_Cancelacion As Date
        Public Fecha_Cancelacion_Aplicacion As Date
        Public VerificadaCFD As Integer
        Public IVA As Integer
        Public Porcentaje As Double
        Public NumEmpresa As Integer
        Public RazonSocial As String
        Public RFC As String
        Public Direccion As String
        Public Colonia As String
        Public Ciudad As String
        Public Estado As String
        Public CodigoPostal As String
        Public Email As String
        ''' <summary>
        ''' RealizarNotaCredito reads Length on this array once the header is created, so it must
        ''' not be Nothing. An empty array skips the article inserts.
        ''' </summary>
        Public ArticulosNotaCredito() As factArticulosNotaCredito
    End Class
    Public Class factArticulosNotaCredito
        Public NumNotaCredito As Integer
        Public NumSerieNC As Integer
        Public Volumen As Double
        Public Descripcion As String
        Public Precio As Double
        Public Monto As Double
        Public IEPS As Double
        Public TotalIEPS As Double
        Public TotalIVA As Double
    End Class

    ''' <summary>
    ''' Result of EsperarRespuesta. The numbering fields, file name and date are filled only when a
    ''' generation succeeds.
    ''' </summary>
    Public Class RespuestaTransaccion
        Public NumFactura As Integer
        Public NumSerie As Integer
        Public NumFacturaE As Integer
        Public SerieE As String
        Public HuboError As Boolean
        ''' <summary>
        ''' Starts with "00" on success, "01 " plus the server's text on a reported error, and "02"
        ''' when no usable answer arrived. Cancellation success uses a plain message instead.
        ''' </summary>
        Public Respuesta As String
        Public NombreArchivo As String
        Public FechaFactura As Date

    End Class

    ''' <summary>
    ''' Returns every table the series procedure produces, filled through the adapter.
    ''' </summary>
    Public Function BuscarSeries() As DataSet
        objCmd = New SqlCommand("FE_BuscarSeries", objConn)
        objDA = New SqlDataAdapter(objCmd)
        Dim rsDatos As New DataSet

        objDA.SelectCommand.CommandType = CommandType.StoredProcedure

        Try
            ' Does not assign a connection string, so a closed connection must already be
            ' configured.
            If objConn.State = ConnectionState.Closed Then objConn.Open()
            objDA.Fill(rsDatos)
        Catch ex As Exception
            Throw (ex)
        End Try

        Return rsDatos

    End Function

    ''' <summary>
    ''' Scans all configuration rows and keeps only the two path variables.
    ''' </summary>
    Public Function CargarDirectorioFacturas() As factDirectorios

        Dim objDirectorio As New factFacturas.factDirectorios
        Dim objRS As SqlDataReader
        objCmd = New SqlCommand("FE_CargarConfiguracion", objConn)
        ' This adapter is never filled. It is built only so that setting SelectCommand.CommandType
        ' also sets objCmd, which runs ExecuteReader below.
        objDA = New SqlDataAdapter(objCmd)

        objDA.SelectCommand.CommandType = CommandType.StoredProcedure

        Try
            If objConn.State = ConnectionState.Closed Then objConn.Open()
            objRS = objCmd.ExecuteReader()
        Catch ex As Exception
            Throw (ex)
        End Try

        While objRS.Read


            ' Names are trimmed and upper-cased before comparing, so "rutaxml " matches. If a
            ' variable repeats, the last row read wins.
            If objRS.Item("Variable").ToString.Trim.ToUpper = "RUTAXML" Then

                objDirectorio.DirectorioXML = objRS.Item("Valor").ToString.Trim

            ElseIf objRS.Item("Variable").ToString.Trim.ToUpper = "RUTAPDF" Then

                objDirectorio.DirectorioPDF = objRS.Item("Valor").ToString.Trim
            End If


        End While

        ' The reader must be closed before objConn can run another command.
        objRS.Close()

        Return objDirectorio
    End Function
    ''' <summary>
    ''' Reads the whole configuration table and returns the value of the requested variable. For
    ''' example, asking for "rutapdf" matches a row "RUTAPDF", and the result is "" if nothing
    ''' matches. Because the loop never stops early, the last matching row wins.
    ''' </summary>
    Public Function CargarConfiguracion(ByVal Variable As String) As String

        Dim resultado As String = ""
        Dim objRS As SqlDataReader

        objCmd = New SqlCommand("FE_CargarConfiguracion", objConn)
        objDA = New SqlDataAdapter(objCmd)

        objDA.SelectCommand.CommandType = CommandType.StoredProcedure

        Try
            If objConn.State = ConnectionState.Closed Then objConn.Open()
            objRS = objCmd.ExecuteReader()
        Catch ex As Exception
            Throw (ex)
        End Try

        While objRS.Read


            If objRS.Item("Variable").ToString.Trim.ToUpper = Variable.ToUpper.Trim Then

                resultado = objRS.Item("Valor").ToString.Trim

            End If


        End While

        objRS.Close()

        Return resultado
    End Function

    ''' <summary>
    ''' Maps an electronic series code to its numeric series through a parameterized query. If no
    ''' row matches, ExecuteScalar gives Nothing and CInt turns that into 0.
    ''' </summary>
    Public Function ToNumSerie(ByVal SerieE As String) As Integer

        objCmd = New SqlCommand("Select NumSerie From TSeriesFact Where SerieBF = @SerieE", objConn)

        objDA = New SqlDataAdapter(objCmd)

        objDA.SelectCommand.CommandType = CommandType.Text
        agregarParametroCOM("SerieE", SerieE, SqlDbType.VarChar)

        Try

            If objConn.State = ConnectionState.Closed Then objConn.Open()

            Return CInt(objCmd.ExecuteScalar)

        Catch ex As Exception

            Throw (ex)

        End Try


    End Function
    ''' <summary>
    ''' Returns True only when the procedure's first result cell equals 1. Any other value, or no
    ''' row (read as 0), gives False.
    ''' </summary>
    Public Function CargarRemision(ByVal NumFacturaE As Integer, ByVal SerieE As String, ByVal SQLServer As String) As Boolean

        Dim Resultado As Integer


        Dim objDirectorio As New factFacturas.factDirectorios

        objCmd = New SqlCommand("FE_CargarRemision", objConn)
        objDA = New SqlDataAdapter(objCmd)


        objDA.SelectCommand.CommandType = CommandType.StoredProcedure
        ' The number is passed as text, because agregarParametroCOM takes a String. It is then
        ' sent as an Int parameter.
        agregarParametroCOM("NumFacturaE", NumFacturaE.ToString, SqlDbType.Int)
        agregarParametroCOM("SerieE", SerieE, SqlDbType.VarChar)


        Try

            ' In this single-line If, both statements after Then are conditional: the connection
            ' string is assigned and opened only when the connection is closed.
            If objConn.State = ConnectionState.Closed Then objConn.ConnectionString = SQLServer : objConn.Open()

            Resultado = CInt(objCmd.ExecuteScalar)

        Catch ex As Exception
            Throw (ex)
        End Try


        If Resultado = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fills a DataSet with the transactions of one operation between two dates. It can optionally
    ''' keep only those with errors.
    ''' </summary>
    Public Function CargarTransacciones(ByVal FechaInicial As Date, ByVal FechaFinal As Date, ByVal Operacion As String, ByVal SQLServer As String, ByVal SoloConError As Boolean) As DataSet

        Dim rsDatos As New DataSet

        objCmd = New SqlCommand("FE_CargarTransacciones", objConn)
        objDA = New SqlDataAdapter(objCmd)


        objDA.SelectCommand.CommandType = CommandType.StoredProcedure
        agregarParametroDA("FechaInicial", FechaInicial, SqlDbType.DateTime)
        agregarParametroDA("FechaFinal", FechaFinal, SqlDbType.DateTime)
        agregarParametroDA("Operacion", Operacion, SqlDbType.VarChar)
        ' The Boolean flag is sent as an integer, 1 or 0.
        If SoloConError Then
            agregarParametroDA("SoloConError", 1, SqlDbType.Int)
        Else
            agregarParametroDA("SoloConError", 0, SqlDbType.Int)
        End If

        Try

            If objConn.State = ConnectionState.Closed Then objConn.ConnectionString = SQLServer : objConn.Open()

            objDA.Fill(rsDatos)

        Catch ex As Exception
            Throw (ex)
        End Try

        Return rsDatos
    End Function

    ''' <summary>
    ''' Unlike the other methods, this one returns errors instead of throwing them. The result is
    ''' "OK" on success or the exception message.
    ''' </summary>
    Public Function ReactivarTransaccion(ByVal NumTransaccion As Integer, ByVal SQLServer As String) As String


        objCmd = New SqlCommand("FE_ReactivarTransaccion", objConn)
        objCmd.CommandType = CommandType.StoredProcedure

        agregarParametroCOM("NumTransaccion", NumTransaccion, SqlDbType.Int)

        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.ConnectionString = SQLServer
                objConn.Open()
            End If
            objCmd.ExecuteNonQuery()
        Catch ex As Exception
            Return ex.Message
        End Try

        Return "OK"

    End Function
    ''' <summary>
    ''' Polls the transaction's status every half second, calling itself again, until it reaches a
    ''' final state or 50 seconds pass after Fecha. That gives roughly 100 nested calls at most,
    ''' plus query time. The caller should pass the moment the wait began, and pass the same Fecha
    ''' on every call.
    ''' </summary>
    Public Function EsperarRespuesta(ByVal NumTransaccion As Integer, ByVal Fecha As Date, ByVal SQLServer As String) As RespuestaTransaccion

        Dim objRespuesta As New RespuestaTransaccion
        Dim objRS As SqlDataReader


        ' Timeout check. With Fecha at 10:00:00 and Now at 10:00:51, Now minus 50 seconds is
        ' 10:00:01, which is later than Fecha, so polling ends with the "02" message.
        If DateAdd(DateInterval.Second, -50, Now) > Fecha Then
            objRespuesta.HuboError = True
            objRespuesta.Respuesta = "02 MENSAJE No HUBO RESPUESTA DEL PROGRAMA DE FACTURACION ELECTRONICA, REVISE QUE SE ESTE EJECUTANDO EN EL SERVIDOR"
            Return objRespuesta
        Else
            objCmd = New SqlCommand("FE_AUTO_EsperarRespuesta", objConn)
            objCmd.CommandType = CommandType.StoredProcedure
            agregarParametroCOM("NumTransaccion", NumTransaccion, SqlDbType.Int)

            Try
                If objConn.State = ConnectionState.Closed Then
                    objConn.ConnectionString = SQLServer
                    objConn.Open()
                End If
                objRS = objCmd.ExecuteReader
            Catch ex As Exception
                Throw (ex)

            End Try

            If objRS.Read Then
                If objRS.Item("Operacion").ToString.Trim.ToUpper = "GENERACFD" Then
                    ' For generation, states 8, 3, 5, 7 and 9 are final and any other state keeps
                    ' polling. Only state 8 counts as success.
                    If objRS.Item("Estado") = 8 Or objRS.Item("Estado") = 3 Or objRS.Item("Estado") = 5 Or objRS.Item("Estado") = 7 Or objRS.Item("Estado") = 9 Then
                        If objRS.Item("Estado") = 8 Then
                            ' Read before the reader closes. These columns are used only in the
                            ' success case.
                            objRespuesta.FechaFactura = CDate(objRS.Item("FechaFactura"))
                            objRespuesta.NumFactura = CInt(objRS.Item("NumFactura"))
                            objRespuesta.NumFacturaE = CInt(objRS.Item("NumFacturaE"))
                            objRespuesta.NumSerie = CInt(objRS.Item("NumSerie"))
                            objRespuesta.SerieE = CStr(objRS.Item("SerieE"))
                            objRespuesta.NombreArchivo = objRS.Item("NombreArchivo").ToString.Trim
                            objRespuesta.HuboError = False
                            objRespuesta.Respuesta = "00"
                            ' The reader is closed before returning in every branch, so the shared
                            ' connection can run the next command.
                            objRS.Close()
                            Return objRespuesta
                        Else
                            objRespuesta.HuboError = True
                            objRespuesta.Respuesta = "01 " + objRS.Item("Respuesta")
                            objRS.Close()
                            Return objRespuesta
                        End If
                    Else
                        ' Not final yet. The reader is closed first, because the recursive call
                        ' opens a new reader on the same connection.
                        objRS.Close()
                        Threading.Thread.Sleep(500)
                        Return EsperarRespuesta(NumTransaccion, Fecha, SQLServer)
                    End If
                ElseIf objRS.Item("Operacion").ToString.Trim.ToUpper = "CANCELACFD" Then

                    ' For cancellation, state 2 is success, state 3 is an error and any other
                    ' state keeps polling.
                    If objRS.Item("Estado") = 2 Then
                        objRespuesta.HuboError = False
                        objRespuesta.Respuesta = "Nota de Credito Cancelada Correctamente"
                        objRS.Close()
                        Return objRespuesta

                    ElseIf objRS.Item("Estado") = 3 Then
                        objRespuesta.HuboError = True
                        objRespuesta.Respuesta = "01 " + objRS.Item("Respuesta")
                        objRS.Close()
                        Return objRespuesta
                    Else
                        objRS.Close()
                        Threading.Thread.Sleep(500)
                        Return EsperarRespuesta(NumTransaccion, Fecha, SQLServer)
                    End If

                End If
            End If

            ' Reached when there is no row, or when the operation is neither generation nor
            ' cancellation. Both cases report the "02" no-answer message.
            objRespuesta.HuboError = True
            objRespuesta.Respuesta = "02 MENSAJE No HUBO RESPUESTA DEL PROGRAMA DE FACTURACION ELECTRONICA, REVISE QUE SE ESTE EJECUTANDO EN EL SERVIDOR"
            objRS.Close()
            Return objRespuesta

        End If

    End Function

    ''' <summary>
    ''' Loads one invoice by electronic number and series code, then loads its articles. If no row
    ''' is found, it returns a new empty factFactura whose NumFactura is 0 and whose article array
    ''' is Nothing.
    ''' </summary>
    Public Function BuscarFacturaE(ByVal NumFacturaE As Integer, ByVal SerieE As String, ByVal SQLServer As String) As factFactura

        objCmd = New SqlCommand("FE_BuscarFacturaE", objConn)

        objCmd.CommandType = CommandType.StoredProcedure
        agregarParametroCOM("NumFacturaE", NumFacturaE, SqlDbType.Int)
        ' The series code is trimmed, so trailing spaces from callers do not prevent a match.
        agregarParametroCOM("SerieE", SerieE.Trim, SqlDbType.VarChar)
        Dim objFactura As New factFactura
        Dim objRS As SqlDataReader

        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.ConnectionString = SQLServer
                objConn.Open()
            End If
            objRS = objCmd.ExecuteReader
        Catch ex As Exception
            Throw (ex)

        End Try

        If objRS.Read() Then

            With objFactura

                ' VerificarNulos turns DBNull into Nothing. CInt and CDbl then give 0, CStr gives
                ' Nothing and CDate gives the default Date, instead of throwing on a null column.
                .NumFactura = CInt(VerificarNulos(objRS.Item("NumFactura")))
                .NumFacturaE = CInt(VerificarNulos(objRS.Item("NumFacturaE")))
                .NumSerie = CInt(VerificarNulos(objRS.Item("NumSerie")))
                .SerieE = CStr(VerificarNulos(objRS.Item("SerieE")))
                .NumEmpresa = CInt(VerificarNulos(objRS.Item("NumEmpresa")))
                .RazonSocial = CStr(VerificarNulos(objRS.Item("RazonSocial")))
                .RFC = CStr(VerificarNulos(objRS.Item("RFC")))
                .Direccion = CStr(VerificarNulos(objRS.Item("Direccion")))
                .Colonia = CStr(VerificarNulos(objRS.Item("Colonia")))
                .Ciudad = CStr(VerificarNulos(objRS.Item("Ciudad")))
                .Estado = CStr(VerificarNulos(objRS.Item("Estado")))
                .CodigoPostal = CStr(VerificarNulos(objRS.Item("CodigoPostal")))
                .Email = CStr(VerificarNulos(objRS.Item("email")))
                .Fecha_Emision = CDate(VerificarNulos(objRS.Item("Fecha_Emision")))
                .Concepto = CStr(VerificarNulos(objRS.Item("Concepto")))
                .NumUsuario = CInt(VerificarNulos(objRS.Item("NumUsuario")))
                .Cancelada = CInt(VerificarNulos(objRS.Item("Cancelada")))
                .Monto = CDbl(VerificarNulos(objRS.Item("Monto")))
                .MontoPagado = CDbl(VerificarNulos(objRS.Item("MontoPagado")))
                .TipoPago = CInt(VerificarNulos(objRS.Item("TipoPago")))
                .TipoFactura = CInt(VerificarNulos(objRS.Item("TipoFactura")))

                .TipoPagoDesc = CStr(VerificarNulos(objRS.Item("TipoPagoDesc")))
                .InfoAdicional = CStr(VerificarNulos(objRS.Item("InfoAdicional")))
                .Fecha_Real = CDate(VerificarNulos(objRS.Item("Fecha_Real")))
                .Fecha_Pago = CDate(VerificarNulos(objRS.Item("Fecha_Pago")))
                .IVA = CInt(VerificarNulos(objRS.Item("IVA")))
                .VerificadaCFD = CInt(VerificarNulos(objRS.Item("VerificadaCFD")))
                .SerieElectronica = CInt(VerificarNulos(objRS.Item("SerieElectronica")))
                .MontoGeneradoNC = CDbl(VerificarNulos(objRS.Item("MontoGeneradoNC")))


            End With

            ' The reader must be closed before BuscarFacturaEArticulos runs its own reader on the
            ' shared connection.
            objRS.Close()

            BuscarFacturaEArticulos(objFactura, SQLServer)

        End If
        ' Closes the reader in the not-found case. In the found case it is already closed.
        If objRS.IsClosed = False Then
            objRS.Close()
        End If

        Return objFactura

    End Function

    ''' <summary>
    ''' Overload chosen when the series is an Integer. It finds the electronic number and series
    ''' code, then delegates to the String overload, whose result replaces the object. If no row is
    ''' found, an empty factFactura is returned.
    ''' </summary>
    Public Function BuscarFacturaE(ByVal NumFactura As Integer, ByVal NumSerie As Integer, ByVal SQLServer As String) As factFactura

        ' The two Integer values are concatenated into the SQL text, so only numeric text can
        ' reach the query.
        objCmd = New SqlCommand("Select NumFacturaE, SerieE From TFacturas Where NumFactura = " & NumFactura.ToString & "  and NumSerie = " & NumSerie.ToString, objConn)

        objCmd.CommandType = CommandType.Text

        Dim objFactura As New factFactura
        Dim objRS As SqlDataReader

        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.ConnectionString = SQLServer
                objConn.Open()
            End If
            objRS = objCmd.ExecuteReader
        Catch ex As Exception
            Throw (ex)

        End Try

        If objRS.Read() Then
            objFactura.NumFacturaE = CInt(objRS.Item("NumFacturaE"))
            objFactura.SerieE = CStr(objRS.Item("SerieE"))

            objRS.Close()

            ' The first reader was closed just above, so the delegated lookup can open its own
            ' reader.
            objFactura = BuscarFacturaE(objFactura.NumFacturaE, objFactura.SerieE, SQLServer)
        End If

        If objRS.IsClosed = False Then
            objRS.Close()
        End If

        Return objFactura

    End Function


    ''' <summary>
    ''' Appends one factArticulosFactura per result row to the invoice passed in, keyed by its
    ''' NumFactura and NumSerie. It is called only after that invoice's own reader is closed.
    ''' </summary>
    Protected Sub BuscarFacturaEArticulos(ByRef objFactura As factFactura, ByVal SQLServer As String)

        objCmd = New SqlCommand("FE_BuscarFacturaEArticulos", objConn)

        objCmd.CommandType = CommandType.StoredProcedure
        agregarParametroCOM("NumFactura", objFactura.NumFactura, SqlDbType.Int)
        agregarParametroCOM("NumSerie", objFactura.NumSerie, SqlDbType.Int)
        Dim objRS As SqlDataReader

        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.ConnectionString = SQLServer
                objConn.Open()
            End If
            objRS = objCmd.ExecuteReader
        Catch ex As Exception
            Throw (ex)

        End Try

        While objRS.Read()


            ' The array grows by one element per row. For three rows, its length goes 1, 2, 3, and
            ' each new row is written at the last index.
            If objFactura.ArticulosFactura Is Nothing Then
                Array.Resize(objFactura.ArticulosFactura, 1)
            Else
                Array.Resize(objFactura.ArticulosFactura, objFactura.ArticulosFactura.Length + 1)
            End If

            Dim I As Integer = objFactura.ArticulosFactura.Length - 1

            objFactura.ArticulosFactura(I) = New factArticulosFactura

            With objFactura.ArticulosFactura(I)

                .NumFactura = CInt(VerificarNulos(objRS.Item("NumFactura")))
                .NumSerie = CInt(VerificarNulos(objRS.Item("NumSerie")))
                .Volumen = CDbl(VerificarNulos(objRS.Item("Volumen")))
                .Descripcion = CStr(VerificarNulos(objRS.Item("Descripcion")))
                .Precio = CDbl(VerificarNulos(objRS.Item("Precio")))
                .Monto = CDbl(VerificarNulos(objRS.Item("Monto")))
                .IEPS = CDbl(VerificarNulos(objRS.Item("IEPS")))
                .TotalIEPS = CDbl(VerificarNulos(objRS.Item("TotalIEPS")))
                .TotalIVA = CDbl(VerificarNulos(objRS.Item("TotalIVA")))


            End With

        End While

        objRS.Close()


    End Sub

    ''' <summary>
    ''' Converts a database null into Nothing and leaves every other value unchanged. The VB
    ''' conversion functions can turn Nothing into a default value, whereas DBNull would make them
    ''' throw.
    ''' </summary>
    Protected Function VerificarNulos(ByVal Valor As Object) As Object

        If IsDBNull(Valor) Then
            Return Nothing
        Else
            Return Valor
        End If

    End Function

    ''' <summary>
    ''' Creates an invoice through a single procedure and returns the number from its first result
    ''' cell. NumMovs is passed through as a string, and EnviarCorreo is sent as a TinyInt.
    ''' </summary>
    Public Function RealizarFactura(ByVal NumSerie As Integer, ByVal NumMovs As String, ByVal NumEmpresa As Integer, ByVal NumUsuario As Integer, ByVal Monto As Decimal, ByVal FormaPago As Integer, ByVal NumCtaPago As String, ByVal Descripcion As String, ByVal EnviarCorreo As Integer) As Integer


        Dim NumFactura As Integer
        objCmd = New SqlCommand("FE_AUTO_RealizarFactura", objConn)
        objCmd.CommandType = CommandType.StoredProcedure
        agregarParametroCOM("NumEmpresa", NumEmpresa, SqlDbType.Int)
        agregarParametroCOM("NumUsuario", NumUsuario, SqlDbType.Int)
        agregarParametroCOM("NumSerie", NumSerie, SqlDbType.Int)
        ' Every value passes through agregarParametroCOM's String parameter, so this Decimal
        ' becomes text before it is sent as Float.
        agregarParametroCOM("Monto", Monto, SqlDbType.Float)
        agregarParametroCOM("Descripcion", Descripcion, SqlDbType.Text)
        agregarParametroCOM("FormaPago", FormaPago, SqlDbType.Int)
        agregarParametroCOM("NumCtaPago", NumCtaPago, SqlDbType.VarChar)
        agregarParametroCOM("NumMovs", NumMovs, SqlDbType.VarChar)
        agregarParametroCOM("EnviarCorreo", EnviarCorreo, SqlDbType.TinyInt)

        Try

            ' Does not assign a connection string, so the connection must already be configured or
            ' open.
            If objConn.State = ConnectionState.Closed Then objConn.Open()

            NumFactura = CInt(objCmd.ExecuteScalar)

        Catch ex As Exception
            Throw (ex)
        End Try

        Return NumFactura




    End Function

    ''' <summary>
    ''' Runs in three steps on the shared connection: it creates the credit note header, inserts
    ''' each article, and then creates the note's transaction. If the header procedure returns 0 or
    ''' less, no articles or transaction are created and that value is returned.
    ''' </summary>
    Public Function RealizarNotaCredito(ByVal objNotaCredito As factNotaCredito, ByVal EnviarCorreo As Integer, ByVal SQLServer As String) As Integer


        Dim NumNotaCredito As Integer
        objCmd = New SqlCommand("FE_NC_RealizarNotaCredito", objConn)
        objCmd.CommandType = CommandType.StoredProcedure
        With objNotaCredito
            agregarParametroCOM("NumEmpresa", .NumEmpresa, SqlDbType.Int)
            agregarParametroCOM("NumUsuario", .NumUsuario, SqlDbType.Int)
            agregarParametroCOM("NumSerieNC", .NumSerieNC, SqlDbType.Int)
            agregarParametroCOM("NumFacturaPadre", .NumFacturaPadre, SqlDbType.Int)
            agregarParametroCOM("NumSeriePadre", .NumSeriePadre, SqlDbType.Int)
            agregarParametroCOM("Monto", .Monto, SqlDbType.Float)
            agregarParametroCOM("Porcentaje", .Porcentaje, SqlDbType.Float)
            ' IVA is an Integer field but is sent as a Float parameter.
            agregarParametroCOM("IVA", .IVA, SqlDbType.Float)
            agregarParametroCOM("Concepto", .Concepto, SqlDbType.VarChar)
            agregarParametroCOM("AplicarNC", .Aplicada, SqlDbType.Int)
            agregarParametroCOM("InfoAdicional", .InfoAdicional, SqlDbType.VarChar)
        End With
        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.ConnectionString = SQLServer
                objConn.Open()
            End If
            NumNotaCredito = CInt(objCmd.ExecuteScalar)
        Catch ex As Exception
            Throw (ex)
        End Try

        If NumNotaCredito > 0 Then
            ' The header number is stored in the object, because the local variable is overwritten
            ' by each later procedure result.
            objNotaCredito.NumNotaCredito = NumNotaCredito
            ' Every article is stamped with the new note number before it is sent.
            For X = 0 To objNotaCredito.ArticulosNotaCredito.Length - 1
                objNotaCredito.ArticulosNotaCredito(X).NumNotaCredito = objNotaCredito.NumNotaCredito
                objCmd = New SqlCommand("FE_NC_RealizarNotaCreditoArticulos", objConn)
                objCmd.CommandType = CommandType.StoredProcedure
                objCmd.Parameters.Clear()
                ' The Double fields are converted to Decimal. They then become text in
                ' agregarParametroCOM and are sent as Float.
                Dim Volumen As Decimal = CDec(objNotaCredito.ArticulosNotaCredito(X).Volumen)
                Dim Descripcion As String = objNotaCredito.ArticulosNotaCredito(X).Descripcion
                Dim Precio As Decimal = CDec(objNotaCredito.ArticulosNotaCredito(X).Precio)
                Dim TMonto As Decimal = CDec(objNotaCredito.ArticulosNotaCredito(X).Monto)
                Dim TotalIVA As Decimal = CDec(objNotaCredito.ArticulosNotaCredito(X).TotalIVA)
                Dim IEPS As Decimal = CDec(objNotaCredito.ArticulosNotaCredito(X).IEPS)
                Dim TotalIEPS As Decimal = CDec(objNotaCredito.ArticulosNotaCredito(X).TotalIEPS)

                agregarParametroCOM("NumNotaCredito", objNotaCredito.NumNotaCredito, SqlDbType.Int)
                agregarParametroCOM("NumSerieNC", objNotaCredito.NumSerieNC, SqlDbType.Int)
                agregarParametroCOM("Volumen", Volumen, SqlDbType.Float)
                agregarParametroCOM("Descripcion", Descripcion, SqlDbType.VarChar)
                agregarParametroCOM("Precio", Precio, SqlDbType.Float)
                agregarParametroCOM("Monto", TMonto, SqlDbType.Float)
                agregarParametroCOM("TotalIVA", TotalIVA, SqlDbType.Float)
                agregarParametroCOM("IEPS", IEPS, SqlDbType.Float)
                agregarParametroCOM("TotalIEPS", TotalIEPS, SqlDbType.Float)
                Try
                    If objConn.State = ConnectionState.Closed Then
                        objConn.ConnectionString = SQLServer
                        objConn.Open()
                    End If
                    NumNotaCredito = CInt(objCmd.ExecuteScalar)
                Catch ex As Exception
                    Throw (ex)
                End Try
            Next


            ' Runs only after all articles are inserted. Any article failure throws before this
            ' point, so no transaction is created for a partly inserted note.
            objCmd = New SqlCommand("FE_ESP_RealizarNotaCreditoTransaccion", objConn)

            objCmd.CommandType = CommandType.StoredProcedure
            objCmd.Parameters.Clear()
            agregarParametroCOM("NumNotaCredito", objNotaCredito.NumNotaCredito, SqlDbType.Int)
            agregarParametroCOM("NumSerieNC", objNotaCredito.NumSerieNC, SqlDbType.Int)
            agregarParametroCOM("EnviarCorreo", EnviarCorreo, SqlDbType.TinyInt)

            Try
                If objConn.State = ConnectionState.Closed Then
                    objConn.ConnectionString = SQLServer
                    objConn.Open()
                End If
                NumNotaCredito = CInt(objCmd.ExecuteScalar)
            Catch ex As Exception
                Throw (ex)
            End Try
        End If


        ' On success this holds the transaction procedure's result. The credit note number itself
        ' is in objNotaCredito.NumNotaCredito.
        Return NumNotaCredito

    End Function
    ''' <summary>
    ''' Creates the transaction for an existing invoice and returns the procedure's first result
    ''' cell. It returns 0 if the procedure gives no row.
    ''' </summary>
    Public Function RealizarFacturaEspecialTransaccion(ByVal NumFactura As Integer, ByVal NumSerie As Integer, ByVal EnviarCorreo As Integer, ByVal SQLServer As String) As Integer
        objCmd = New SqlCommand("FE_ESP_RealizarFacturaEspecialTransaccion", objConn)

        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Parameters.Clear()
        agregarParametroCOM("NumFactura", NumFactura, SqlDbType.Int)
        agregarParametroCOM("NumSerie", NumSerie, SqlDbType.Int)
        agregarParametroCOM("EnviarCorreo", EnviarCorreo, SqlDbType.TinyInt)

        Dim Resultado As Integer = 0
        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.ConnectionString = SQLServer
                objConn.Open()
            End If
            Resultado = CInt(objCmd.ExecuteScalar)
        Catch ex As Exception
            Throw (ex)
        End Try
        Return Resultado
    End Function

    ''' <summary>
    ''' Links a credit note to the invoice it is applied to. There is no Try block, so any database
    ''' error goes straight to the caller.
    ''' </summary>
    Public Sub AplicarNotaCredito(ByVal NumNotaCredito As Integer, ByVal NumSerieNC As Integer, ByVal NumFacturaAplicada As Integer, ByVal NumSerieAplicada As Integer, ByVal NumUsuario As Integer, ByVal SQLServer As String)


        objCmd = New SqlCommand("FE_NC_AplicarNotaCredito", objConn)

        objCmd.CommandType = CommandType.StoredProcedure
        agregarParametroCOM("NumNotaCredito", NumNotaCredito, SqlDbType.Int)
        agregarParametroCOM("NumSerieNC", NumSerieNC, SqlDbType.Int)
        agregarParametroCOM("NumFacturaAplicada", NumFacturaAplicada, SqlDbType.Int)
        agregarParametroCOM("NumSerieAplicada", NumSerieAplicada, SqlDbType.Int)
        agregarParametroCOM("NumUsuario", NumUsuario, SqlDbType.Int)


        If objConn.State = ConnectionState.Closed Then
            objConn.ConnectionString = SQLServer
            objConn.Open()
        End If
        objCmd.ExecuteNonQuery()


    End Sub

    ''' <summary>
    ''' Runs two procedures in order: first the cancellation request for the credit note, then its
    ''' cancellation transaction. It returns the second procedure's first result cell. If either
    ''' step fails, the exception goes to the caller.
    ''' </summary>
    Public Function CancelarNotaCredito(ByVal NumNotaCredito As Integer, ByVal NumSerieNC As Integer, ByVal NumUsuario As Integer, ByVal SQLServer As String) As Integer

        ' Creamos la solicitud de cancelación para la nota de credito
        objCmd = New SqlCommand("FE_NC_CancelarNotaCredito", objConn)

        objCmd.CommandType = CommandType.StoredProcedure
        agregarParametroCOM("NumNotaCredito", NumNotaCredito, SqlDbType.Int)
        agregarParametroCOM("NumSerieNC", NumSerieNC, SqlDbType.Int)
        agregarParametroCOM("NumUsuario", NumUsuario, SqlDbType.Int)
        Dim Resultado As Integer
        Try
            If objConn.State = ConnectionState.Closed Then
                objConn.ConnectionString = SQLServer
                objConn.Open()
            End If
            objCmd.ExecuteNonQuery()

            ' Creamos la Transacción de Cancelación para la nota de Credito
            objCmd = New SqlCommand("FE_NC_CancelarNotaCreditoTransaccion", objConn)

            objCmd.CommandType = CommandType.StoredProcedure
            agregarParametroCOM("NumNotaCredito", NumNotaCredito, SqlDbType.Int)
            agregarParametroCOM("NumSerieNC", NumSerieNC, SqlDbType.Int)

            Try
                If objConn.State = ConnectionState.Closed Then
                    objConn.ConnectionString = SQLServer
                    objConn.Open()
                End If
                ' The outer Try already opened the connection, so this check normally finds it
                ' open.
                Resultado = CInt(objCmd.ExecuteScalar)
            Catch ex As Exception
                Throw (ex)
            End Try

        Catch ex As Exception
            Throw (ex)
        End Try


        Return Resultado

    End Function
    ''' <summary>
    ''' Adds a parameter to the adapter's select command, which is the current objCmd. A Date
    ''' argument arrives here as text, so DateTime parameters are converted back with CDate, while
    ''' all other types keep the text value.
    ''' </summary>
    Protected Sub agregarParametroDA(ByVal param As String, ByVal valor As String, ByVal tipo As SqlDbType)
        objParam = New SqlParameter(param, tipo)
        If tipo = SqlDbType.DateTime Then
            objParam.Value = CDate(valor)
        Else
            objParam.Value = valor
        End If


        objDA.SelectCommand.Parameters.Add(objParam)
    End Sub
    ''' <summary>
    ''' Adds a parameter to the current objCmd, so objCmd must be assigned before this is called.
    ''' Every value is received as text, and SqlClient converts it to the given SqlDbType when the
    ''' command runs.
    ''' </summary>
    Protected Sub agregarParametroCOM(ByVal param As String, ByVal valor As String, ByVal tipo As SqlDbType)
        objParam = New SqlParameter(param, tipo)
        objParam.Value = valor
        objCmd.Parameters.Add(objParam)
    End Sub

End Class
