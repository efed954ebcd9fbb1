' Builds printable text for invoices and vouchers and drives electronic invoicing through a SQL
' Server database. It also spells amounts in Spanish words and writes log and print files.
' ImprimirFactura reads the invoice's series flag and hands off to one of three paths: the
' fixed-width conventional layout, a new electronic invoice, or a reprint of an existing PDF name.
' Electronic generation and cancellation insert a row into TTransaccionesFacturaElectronica, read
' its identity on the same connection, and poll that row's Estado until a handled value appears or
' a time limit passes. Each database function opens its own connection from the connection string
' it receives. Most report failure through short codes rather than exceptions.
Imports System.Data.SqlClient
Imports System.IO

Public Module Facturas

    'DameIVA regresa el valor del IVA para la fecha especificada. 
    'Códigos de error: 
    '-1   Error de conexión con la BD
    '-2   Error al interpretar el 
    Public Function DameIVA(ByVal SQLserver As String, ByVal Fecha As Date) As Double
        ' Result is -1 when the connection cannot be opened. It is -2 when the query fails or
        ' returns no row, because reading dr("IVA") after an unsuccessful Read throws into the
        ' catch. Otherwise it is the rate returned by the server function dbo.DameIVA for that
        ' date.
        Dim cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim Q As String = ""
        Dim IVA As Double
        Try
            cn = New SqlConnection(SQLserver)
            cn.Open()
            cm.Connection = cn
        Catch
            DameIVA = -1
            Exit Function
        End Try

        Try
            ' Set DateFormat DMY runs in the same batch as the call, so the server reads the
            ' quoted short date as day, month, year.
            Q = "Set DateFormat DMY Select IVA = dbo.DameIVA('" + Fecha.ToShortDateString() + "')"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = Q
            dr = cm.ExecuteReader()
            dr.Read()
            IVA = dr("IVA")
            dr.Close()
        Catch
            IVA = -2
        End Try
        ' Reached after both a successful and a failed query, so the connection is closed on
        ' either path before the result is returned.
        cn.Close()
        cn = Nothing

        DameIVA = IVA
    End Function

    'Funcion que manda a imprimir las facturas
    'Si el número de serie es electrónico (SerieElectronica = 1) y es una factura nueva se manda llamar la función
    '  ImprimirFacturaElectronica, caso contrario se manda a imprimir una factura ya generada llamando a la función ReImprimirFacturaElectronica. 
    'Códigos de errror 
    '0 - No se pudo conectar con la Base de Datos o no se pudo consultar el numero de serie
    Public Function ImprimirFactura(ByVal SQLserver As String, ByVal NumFactura As Integer, ByVal NumSerie As Integer, ByVal IVA As Double, ByVal FechaEmision As Date, ByVal FacturaNueva As Boolean, ByVal BD_FEC As String, Optional ByVal EnviarCorreo As Boolean = False, Optional ByVal CrearRemision As Boolean = False) As String
        ' Returns "0" when the connection fails or the invoice row cannot be read. Otherwise it
        ' returns whatever string the chosen printing function produces, so callers must interpret
        ' that function's own codes.
        Dim cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim Q As String = ""
        Dim SerieElectronica As Integer = 0

        Try
            cn = New SqlConnection(SQLserver)
            cn.Open()
            cm.Connection = cn
        Catch
            ImprimirFactura = "0"
            Exit Function
        End Try

        Try
            Q = "Select SerieElectronica From TFacturas Where NumSerie = " + NumSerie.ToString + " and NumFactura = " + NumFactura.ToString
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = Q
            dr = cm.ExecuteReader()
            dr.Read()
            ' When Read finds no invoice, this read throws and the catch returns "0".
            SerieElectronica = dr("SerieElectronica")
        Catch ex As Exception
            cn.Close()
            ImprimirFactura = "0"
            Exit Function
        End Try
        dr.Close()
        dr = Nothing
        cn.Close()
        cn = Nothing

        ' A SerieElectronica of 0 selects the text layout whatever FacturaNueva says. Any other
        ' value takes the electronic path, where FacturaNueva decides between creating a new
        ' transaction and only rebuilding the stored PDF name.
        If SerieElectronica = 0 Then
            EscribirENBitacora("LLENDOME POR CONVENCIONAL...")
            ImprimirFactura = ImprimirFacturaConvencional(SQLserver, NumFactura, NumSerie)
        Else
            If FacturaNueva Then
                EscribirENBitacora("LLENDOME POR ELECTRONICA...")
                ImprimirFactura = ImprimirFacturaElectronica(SQLserver, NumFactura, NumSerie, IVA, FechaEmision, BD_FEC, EnviarCorreo, CrearRemision)
            Else
                ImprimirFactura = ReImprimirFacturaElectronica(SQLserver, NumFactura, NumSerie)
            End If
        End If
    End Function

    'Funcion que genera la cadena que se manda a imprimir de una factura convencional (serie no electrónica), con el
    '  formato de factura de su serie (TTFormatoFactura, TPosFactura, TElementosFact).
    'Códigos de error:
    '0 - No se pudo conectar con la Base de Datos
    '1 - Error al obtener el formato o los datos de la factura
    'Error:<Elemento> - El elemento se empalma con el anterior de su renglón
    'Otros: La cadena que se envio a imprimir como factura
    Private Function ImprimirFacturaConvencional(ByVal SQLserver As String, ByVal NumFactura As Integer, ByVal NumSerie As Integer) As String
        ' Loads the series' format row, the invoice header from DatosFacturaImpresion, the
        ' invoice's article rows and the ordered element positions. It then renders TamanoFact
        ' text lines, each ending in vbNewLine, and returns them as one string.
        Dim cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim Datos As New DataTable
        Dim Articulos As New DataTable
        Dim Posiciones As New DataTable
        Dim TamanoFact, NumArtFact, Inicio, IVADesglosado As Integer
        Dim Cadena As String = ""
        Dim Renglon, Valor, I As Integer
        Dim TextChar As String
        Dim LongCadena, AnchoCampo As Integer

        Try
            cn = New SqlConnection(SQLserver)
            cn.Open()
            cm.Connection = cn
            cm.CommandTimeout = TimeOutCommand
        Catch
            ImprimirFacturaConvencional = "0"
            Exit Function
        End Try

        Try
            cm.CommandText = "Select * From TTFormatoFactura Where NumFormatoFactura = (Select NumFormatoFactura From TSeriesFact Where NumSerie = @NumSerie)"
            ' Parameters accumulate on the single command and every later query in this block
            ' reuses them. That is why @NumFactura is added now even though this first query does
            ' not use it. @NumFormatoFactura is taken from the format row before the reader
            ' closes.
            cm.Parameters.AddWithValue("@NumSerie", NumSerie)
            cm.Parameters.AddWithValue("@NumFactura", NumFactura)
            dr = cm.ExecuteReader()
            ' Without a format row, Read returns False and the field reads below throw, which the
            ' catch reports as "1".
            dr.Read()
            TamanoFact = dr("TamanoFact")
            NumArtFact = dr("NumArtFact")
            Inicio = dr("Inicio")
            IVADesglosado = dr("IVADesglosado")
            cm.Parameters.AddWithValue("@NumFormatoFactura", dr("NumFormatoFactura"))
            dr.Close()
            cm.CommandText = "Exec DatosFacturaImpresion @NumFactura, @NumSerie"
            ' Each adapter runs the shared command with its current text and the accumulated
            ' parameters.
            Call New SqlDataAdapter(cm).Fill(Datos)
            cm.CommandText = "Select * From TArticulosFactura Where NumFactura = @NumFactura and NumSerie = @NumSerie"
            ' The article query has no ordering, so the server's row order decides which articles
            ' fill the NumArtFact lines.
            Call New SqlDataAdapter(cm).Fill(Articulos)
            cm.CommandText = "Select Descripcion, Renglon, Columna, Tamano, Alineacion, Tipo, Igual From TPosFactura Inner Join TElementosFact on TPosFactura.NumElementoFact = TElementosFact.NumElementoFact" & _
                " Where NumFormatoFactura = @NumFormatoFactura Order By Columna"
            ' Ordering by Columna lets each line be built left to right, with Valor tracking the
            ' next free column.
            Call New SqlDataAdapter(cm).Fill(Posiciones)
            ' An invoice with no header row is treated like a query failure and returns "1".
            If Datos.Rows.Count = 0 Then Throw New Exception("Factura no encontrada")
        Catch
            cn.Close()
            ImprimirFacturaConvencional = "1"
            Exit Function
        End Try
        cn.Close()
        cn = Nothing

        'Mandamos cod de inicializacion
        If Inicio > 0 Then Cadena = Chr(Inicio)

        ' Every position is tested on every line, and each position type decides by itself whether
        ' it yields text on the current line.
        For Renglon = 1 To TamanoFact
            Valor = 0
            For Each Pos As DataRow In Posiciones.Rows
                TextChar = Nothing
                ' Tipo 1 prints a header field on its own line. Tipo 2 prints one article per
                ' line, starting at the position's line. Tipo 3 prints the element's fixed
                ' description.
                Select Case CInt(Pos("Tipo"))
                    Case 1
                        ' Header fields always come from the first row returned by
                        ' DatosFacturaImpresion.
                        If Renglon = Pos("Renglon") Then TextChar = CampoFactura(Datos.Rows(0), Trim(Pos("Igual")))
                        ' Without the IVA broken out, the amounts print only as their total.
                        If IVADesglosado = 0 And (Trim(Pos("Igual")) = "Subtotal" Or Trim(Pos("Igual")) = "IVA") Then TextChar = Nothing
                    Case 2
                        I = Renglon - Pos("Renglon")
                        If I >= 0 And I < Articulos.Rows.Count And I < NumArtFact Then TextChar = CampoFactura(Articulos.Rows(I), Trim(Pos("Igual")))
                    Case 3
                        If Renglon = Pos("Renglon") Then TextChar = Trim(Pos("Descripcion"))
                End Select
                If TextChar IsNot Nothing Then
                    ' Fields on a line must not overlap. If this field starts before the previous
                    ' field's end, rendering stops and the caller receives "Error:" plus the
                    ' element name instead of print text.
                    If Pos("Columna") < Valor Then
                        ImprimirFacturaConvencional = "Error:" & Trim(Pos("Descripcion"))
                        Exit Function
                    End If
                    ' Example: after a field at column 5 with Tamano 8, Valor is 13, so a next
                    ' field at column 20 is preceded by 7 spaces.
                    Cadena = Cadena & Space(Pos("Columna") - Valor)
                    Valor = Pos("Columna") + Pos("Tamano")
                    LongCadena = Len(TextChar)
                    AnchoCampo = Pos("Tamano")

                    ' Right alignment pads on the left or keeps the rightmost AnchoCampo
                    ' characters. Left alignment pads on the right or keeps the leftmost ones. For
                    ' example, "12.50" right-aligned in width 8 becomes three spaces and then the
                    ' value. Other Alineacion values append no text, although Valor has already
                    ' advanced.
                    Select Case CInt(Pos("Alineacion"))
                        Case 1      'Align Rigth
                            If LongCadena < AnchoCampo Then
                                Cadena = Cadena & Space(AnchoCampo - LongCadena) & TextChar
                            Else
                                Cadena = Cadena & Right(TextChar, AnchoCampo)
                            End If
                        Case 2      'Align Left
                            If LongCadena < AnchoCampo Then
                                Cadena = Cadena & TextChar & Space(AnchoCampo - LongCadena)
                            Else
                                Cadena = Cadena & Left(TextChar, AnchoCampo)
                            End If
                        Case Else
                            'Not applied
                    End Select
                End If
            Next
            ' Lines with no text still get a newline, so a finished render has exactly TamanoFact
            ' lines.
            Cadena = Cadena + vbNewLine
        Next

        ImprimirFacturaConvencional = Cadena
    End Function

    ' Valor de un campo de la factura o de un renglón: importes con 2 decimales, fechas dd/MM/yyyy y el importe con letra.
    Private Function CampoFactura(ByVal Fila As DataRow, ByVal Igual As String) As String
        ' The checks run in order. Null is tested before any type, so a null amount gives an empty
        ' string. ImporteLetra is tested before the numeric types, so that column is spelled out
        ' instead of formatted as a number.
        If IsDBNull(Fila(Igual)) Then Return ""
        ' The amount is first formatted as "0.00" so that ImporteConLetra receives two digits
        ' after the separator to read as cents.
        If Igual = "ImporteLetra" Then Return Trim(ImporteConLetra(Format(Fila(Igual), "0.00")))
        If TypeOf Fila(Igual) Is Date Then Return Format(Fila(Igual), "dd/MM/yyyy")
        If TypeOf Fila(Igual) Is Decimal Or TypeOf Fila(Igual) Is Double Then Return FormatNumber(Fila(Igual), 2)
        Return Trim(Fila(Igual).ToString)
    End Function

    'Funcion que manda a imprimir las facturas electronicas nuevas
    'Se graba una transacción en la tabla TTransaccionesFacturaElectronica para que el servicio de FE proceda a timbrar la factura y genere su archivo pdf. Se espera alguna respuesta del servicio de FE. 
    'Códigos de errror 
    '0 - No se pudo conectar con la Base de Datos
    '1 - Error al guardar la transacción en la BD
    '2 - Error al consultar el numero de transaccion grabada
    Private Function ImprimirFacturaElectronica(ByVal SQLserver As String, ByVal NumFactura As Integer, ByVal NumSerie As Integer, ByVal IVA As Double, ByVal FechaEmision As Date, ByVal BD_FEC As String, Optional ByVal EnviarCorreo As Boolean = False, Optional ByVal CrearRemision As Boolean = False) As String
        ' Returns "0", "1" or "2" for the failures listed above, and also "1" when a poll fails.
        ' When the service reports state 8 it returns "00 " plus the PDF name. For states 3, 5, 7
        ' or 9 it returns "01 Error WS" plus text. After about 40 seconds without either, it
        ' returns a no-response message.
        Dim cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim Q As String = ""
        Dim NumTransaccion As Integer
        Dim Enviarcorreo_numerico, crearRemision_numerico As Integer

        Try
            cn = New SqlConnection(SQLserver)
            cn.Open()
            cm.Connection = cn
        Catch
            ImprimirFacturaElectronica = "0"
            Exit Function
        End Try


        ' The flags are turned into 1 or 0 so they can be concatenated into the insert text.
        If EnviarCorreo Then
            Enviarcorreo_numerico = 1
        Else
            Enviarcorreo_numerico = 0
        End If

        If CrearRemision Then
            crearRemision_numerico = 1
        Else
            crearRemision_numerico = 0
        End If

        Try
            ' One batch looks up the series' MetodoFacturacionE into a variable and inserts the
            ' GeneraCFD transaction with it. Set dmy makes the quoted short emission date parse
            ' day first.
            Q = "Set DateFormat dmy Declare @MetodoFacturacionE char(20) Select @MetodoFacturacionE = MetodoFacturacionE From TSeriesFact Where NumSerie = " & NumSerie.ToString & _
                " Insert Into TTransaccionesFacturaElectronica (NumFactura, NumSerie, Operacion, Sistema, MetodoFacturacionE, EnviarCorreo, CrearRemision, FechaFactura) Values (" & NumFactura.ToString & _
                ", " & NumSerie.ToString & ", 'GeneraCFD', @Sistema, @MetodoFacturacionE, " & Enviarcorreo_numerico.ToString & ", " & _
                crearRemision_numerico.ToString & ", '" & FormatDateTime(FechaEmision, DateFormat.ShortDate) & "')"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = Q
            ' A Nothing BD_FEC is stored as an empty Sistema value.
            cm.Parameters.AddWithValue("@Sistema", If(BD_FEC, ""))
            cm.ExecuteNonQuery()
            ' The parameters are cleared so the identity and polling queries that follow run
            ' without leftovers.
            cm.Parameters.Clear()
        Catch
            cn.Close()
            cn = Nothing
            ImprimirFacturaElectronica = "1"
            Exit Function
        End Try

        Try
            ' @@IDENTITY belongs to the connection's session, so it must run on this same open
            ' connection right after the insert to return the new NumTransaccion.
            Q = "Select @@IDENTITY as ident"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = Q
            dr = cm.ExecuteReader()
            dr.Read()
            NumTransaccion = dr("ident")
            dr.Close()
        Catch
            cn.Close()
            cn = Nothing
            ImprimirFacturaElectronica = "2"
            Exit Function
        End Try


        ' The 40-second limit is measured from this moment, after the insert has succeeded.
        Dim Inicio As Date = Now
        Dim Respuesta As String
        'Revisamos la transaccion en la tabla hasta que se obtenga un 8, un estado de error o pasen 40 segundos
        Do While DateAdd(DateInterval.Second, 40.0, Inicio) > Now
            Try
                Q = "Select Estado, Respuesta, NumFacturaE, SerieE, EnviarCorreo From TTransaccionesFacturaElectronica Where NumTransaccion = " + NumTransaccion.ToString
                cm.CommandTimeout = TimeOutCommand
                cm.CommandText = Q
                dr = cm.ExecuteReader()
                dr.Read()
                ' State 8 ends the wait: the file name is built by a second query and the function
                ' returns without polling again.
                If dr("Estado") = 8 Then
                    Dim NombreArchivo, Agregado As String
                    dr.Close()
                    Try
                        ' The batch appends "R" to the file name only when three things hold: the
                        ' invoice is unpaid (Fecha_Pago null), its TipoFactura is 2 or 4, and the
                        ' MANTENIMIENTOFACTURASCREDITO setting is not 1. Otherwise @R is a blank
                        ' that LTrim and RTrim remove. Only an electronic invoice with a non-empty
                        ' noCertificado matches.
                        Q = "Declare @R char(1), @NumFactura int, @NumSerie int, @TipoFactura int" & _
                            " Select" & vbTab & "@NumFactura = NumFactura, @NumSerie = NumSerie" & _
                            " From TTransaccionesFacturaElectronica Where NumTransaccion = " + NumTransaccion.ToString & _
                            " Select" & vbTab & "@TipoFactura = TipoFactura" & _
                            " From TFacturas Where" & vbTab & "NumFactura = @NumFactura and NumSerie = @NumSerie and Fecha_Pago is null" & _
                            " If @TipoFactura in (2, 4)" & _
                            " Select @R = Case When Valor = 1 then ' ' Else 'R'End From TConfiguracionFE Where Variable = 'MANTENIMIENTOFACTURASCREDITO'" & _
                            " Else" & _
                            " Set @R = ' '" & _
                            " SELECT NombreArchivo = LTrim(RTrim(NombreArchivo))+LTrim(RTrim(@R)) " & _
                            "FROM TFacturasElectronicas, TTransaccionesFacturaElectronica " & _
                            "Where TFacturasElectronicas.NumFacturaE = TTransaccionesFacturaElectronica.NumFacturaE AND TFacturasElectronicas.SerieE = TTransaccionesFacturaElectronica.SerieE AND NumTransaccion = " + NumTransaccion.ToString + " and LTrim(RTrim(noCertificado)) <> ''"
                        cm.CommandTimeout = TimeOutCommand
                        cm.CommandText = Q
                        dr = cm.ExecuteReader()
                        dr.Read()
                        ' If no row matches, this read throws and the catch still returns a "00"
                        ' result, carrying the error text and the query instead of a file name.
                        NombreArchivo = dr("NombreArchivo").ToString.Trim

                        If EnviarCorreo Then
                            Agregado = "SU FACTURA FUE PASADA A LA BANDEJA DE SALIDA DEL CORREO"
                        Else
                            Agregado = ""
                        End If

                        cn.Close()
                        cn = Nothing
                        If Agregado.Trim <> "" Then
                            ' Example: NombreArchivo "ABC" with EnviarCorreo gives "00
                            ' ABC.pdf&EC=" followed by the message. Without EnviarCorreo the
                            ' result is "00 ABC.pdf".
                            ImprimirFacturaElectronica = "00 " & NombreArchivo & ".pdf&EC=" & Agregado
                        Else
                            ImprimirFacturaElectronica = "00 " & NombreArchivo & ".pdf"
                        End If
                    Catch
                        ImprimirFacturaElectronica = "00 " + Err.Description + " " + Q
                        cn.Close()
                    End Try
                    Exit Function
                ElseIf dr("Estado") = 3 Or dr("Estado") = 5 Or dr("Estado") = 7 Or dr("Estado") = 9 Then
                    dr.Close()
                    Try
                        Q = "SELECT Respuesta FROM TTransaccionesFacturaElectronica Where NumTransaccion = " + NumTransaccion.ToString
                        cm.CommandTimeout = TimeOutCommand
                        cm.CommandText = Q
                        dr = cm.ExecuteReader()
                        dr.Read()
                        Respuesta = dr("Respuesta")
                        cn.Close()
                        cn = Nothing
                        ImprimirFacturaElectronica = "01 Error WS t: " + Respuesta.Trim
                        Exit Function
                    Catch
                        ImprimirFacturaElectronica = "01 Error WS e: " + Err.Description
                        cn.Close()
                        Exit Function
                    End Try
                End If
                ' Any other state closes the reader and waits one second before the next poll, so
                ' roughly 40 polls fit in the limit.
                dr.Close()
                System.Threading.Thread.Sleep(1000)
            Catch
                cn.Close()
                cn = Nothing
                ' Any polling failure, including a missing transaction row, returns "1", the same
                ' code as a failed insert.
                ImprimirFacturaElectronica = "1"
                Exit Function
            End Try
        Loop
        cn.Close()
        cn = Nothing
        ' Reached only when the time limit expires without a handled state.
        ImprimirFacturaElectronica = "MENSAJE No HUBO RESPUESTA DEL PROGRAMA DE FACTURACION ELECTRONICA, REVISE QUE SE ESTE EJECUTANDO EN EL SERVIDOR"
    End Function

    'ReImprime Facturas Ya hechas
    Public Function ReImprimirFacturaElectronica(ByVal SQLServer As String, ByVal NumFactura As Integer, ByVal NumSerie As Integer) As String
        ' Returns "0" when the connection fails and otherwise always a "00 " result. That result
        ' holds either the PDF name or, when the query fails or finds no row, the error text
        ' followed by the query.
        Dim cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim Q As String = ""

        Try
            cn = New SqlConnection(SQLServer)
            cn.Open()
            cm.Connection = cn
        Catch
            ReImprimirFacturaElectronica = "0"
            Exit Function
        End Try

        Try
            ' Uses the same "R" suffix rule as new electronic invoices, but finds the electronic
            ' invoice through the TFacturas numbers instead of a transaction, and does not filter
            ' on noCertificado.
            Q = "Declare @R char(1), @TipoFactura int" & _
                " Select" & vbTab & "@TipoFactura = TipoFactura" & _
                " From TFacturas Where" & vbTab & "NumFactura = " & NumFactura.ToString & " and NumSerie = " & NumSerie.ToString & " and Fecha_Pago is null" & _
                " If @TipoFactura in (2, 4)" & _
                " Select @R = Case When Valor = 1 then ' ' Else 'R'End From TConfiguracionFE Where Variable = 'MANTENIMIENTOFACTURASCREDITO'" & _
                " Else" & _
                " Set @R = ' '" & _
                " SELECT NombreArchivo = LTrim(RTrim(NombreArchivo))+LTrim(RTrim(@R)) " & _
                "FROM TFacturasElectronicas, TFacturas Where TFacturasElectronicas.NumFacturaE = TFacturas.NumFacturaE AND TFacturasElectronicas.SerieE = TFacturas.SerieE AND NumFactura = " + NumFactura.ToString + " and NumSerie = " + NumSerie.ToString
            ' The full query text is written to the daily log before it runs.
            EscribirENBitacora(Q)
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = Q
            dr = cm.ExecuteReader()
            dr.Read()
            Dim NombreArchivo As String = dr("NombreArchivo").ToString.Trim

            cn.Close()
            cn = Nothing
            ReImprimirFacturaElectronica = "00 " & NombreArchivo & ".pdf"
        Catch
            ReImprimirFacturaElectronica = "00 " + Err.Description + " " + Q
            cn.Close()
        End Try
    End Function

    'CancelarFacturaElectronica creqa una transacción en la tabla TTransaccionesFacturaElectronica  para que el servicio de FE proceda a cancelarla. 
    'Cuando la transacción es aceptada, el ciclo se detiene y se arroja un mensaje 'OK'. Si después de 15 segundos no ha sido aceptada, el ciclo se detiene arrojándose el mensaje 'unknown'. 
    '1 - Error al guardar la transacción en la BD
    '2 - Error al consultar el numero de transaccion grabada
    Public Function CancelarFacturaElectronica(ByVal SQLserver As String, ByVal NumFactura As Integer, ByVal NumSerie As Integer) As String
        ' Returns "0" when the connection fails, "1" for a failed insert or poll, and "2" when the
        ' identity cannot be read. It returns "OK" once the transaction's Estado is nonzero, and
        ' "unknokw" after 15 seconds.
        Dim cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim Q As String = ""
        Dim NumTransaccion As Integer
        Try
            cn = New SqlConnection(SQLserver)
            cn.Open()
            cm.Connection = cn
        Catch
            CancelarFacturaElectronica = "0"
            Exit Function
        End Try

        Try
            ' If a GeneraCFD transaction for this invoice already ended in state 3, 5, 7 or 9, @C
            ' receives a value and the cancel row is inserted with Estado 3. Otherwise the Select
            ' matches no row, @C stays null, and the row starts at 0. A row inserted at 3 makes
            ' the first poll return "OK".
            Q = "Declare @MetodoFacturacionE char(20), @C int, @Estado int" & _
                " Select @MetodoFacturacionE = MetodoFacturacionE From TSeriesFact Where NumSerie = " + NumSerie.ToString & _
                " Select @C = isnull(NumTransaccion, 0) From TTransaccionesFacturaElectronica Where Operacion = 'GeneraCFD' and Estado in (3,5,7,9) and NumFactura = " + NumFactura.ToString + " and NumSerie = " + NumSerie.ToString & _
                " if @C is null Set @Estado = 0 Else Set @Estado = 3" & _
                " Insert Into TTransaccionesFacturaElectronica (NumFactura, NumSerie, Operacion, Sistema, MetodoFacturacionE, Estado)" & _
                " Values (" & NumFactura.ToString & ", " & NumSerie.ToString + ", 'CancelaCFD', 'SELVOTO', @MetodoFacturacionE, @Estado)"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = Q
            cm.ExecuteNonQuery()
        Catch ex As Exception
            ' Failures in this function are also written to the daily log together with the SQL
            ' text.
            EscribirENBitacora(ex.Message + " SQL:" + Q)
            cn.Close()
            CancelarFacturaElectronica = "1"
            Exit Function
        End Try

        Try
            ' As with generation, the identity must be read on this connection right after the
            ' insert.
            Q = "Select @@IDENTITY as ident"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = Q
            dr = cm.ExecuteReader()
            dr.Read()
            NumTransaccion = dr("ident")
            dr.Close()
        Catch ex As Exception
            EscribirENBitacora(ex.Message + " SQL:" + Q)
            cn.Close()
            CancelarFacturaElectronica = "2"
            Exit Function
        End Try

        'Revisamos la transaccion en la tabla hasta que cambie su estado o pasen 15 segundos
        Dim Inicio As Date = Now
        Do While DateAdd(DateInterval.Second, 15.0, Inicio) > Now
            Try
                Q = "Select Estado From TTransaccionesFacturaElectronica Where NumTransaccion = " + NumTransaccion.ToString
                cm.CommandTimeout = TimeOutCommand
                cm.CommandText = Q
                dr = cm.ExecuteReader()
                dr.Read()
                ' Any nonzero state counts, so "OK" does not say which state the transaction
                ' reached.
                If dr("Estado") <> 0 Then
                    Inicio = DateAdd(DateInterval.Minute, -1, Now)
                    cn.Close()
                    CancelarFacturaElectronica = "OK"
                    Exit Function
                End If
                dr.Close()
                ' Polls every half second, about 30 times within the 15-second limit.
                System.Threading.Thread.Sleep(500)
            Catch ex As Exception
                EscribirENBitacora(ex.Message + " SQL:" + Q)
                cn.Close()
                CancelarFacturaElectronica = "1"
                Exit Function
            End Try
        Loop
        cn.Close()
        CancelarFacturaElectronica = "unknokw"
    End Function

    'Script que genera el codigo que se usa para generar los vales
    'Códigos de error:
    '0.- Error con la conección a la Base de Datos,
    '1.- error al obtener los datos del vale 
    'Otros: La cadena que se envio a imprimir como vale
    Public Function ImprimirVale(ByVal SQLserver As String, ByVal NumVale As Integer, ByVal TipoVale As Integer) As String

        ' Renders TamanoVale lines from the TPosVale positions of the format tied to product
        ' TipoVale. It returns "0" or "1" for the listed failures and otherwise the finished text.
        Dim cn As SqlConnection = Nothing
        Dim cm As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim hcn As SqlConnection
        Dim qm As New SqlCommand
        Dim Q As String = ""
        Dim CodigosInicio As Array = Nothing
        Dim NFV, n1, n2, k, m, s, v1, v2, c, I As Integer
        Dim qd As SqlDataReader
        Dim TamVale As Integer
        Dim Cadena As String = ""
        Dim Renglon, Valor As Integer
        Dim TextChar As String
        Dim Descripcion As String
        Dim TextArray As Array
        Dim LongCadena As Integer
        Dim AnchoCampo As Integer

        Try
            cn = New SqlConnection(SQLserver)
            cn.Open()
            cm.Connection = cn
            ' A second connection is needed because field queries run on qm while the position
            ' reader on cn is still open, and one connection here serves one open reader at a
            ' time.
            hcn = New SqlConnection(SQLserver)
            hcn.Open()
            qm.Connection = hcn
        Catch
            ImprimirVale = "0"
            Exit Function
        End Try

        Try
            Q = "Select * From TTFormatoVale Where NumFormatoVale = (Select NumFormatoVale From TProductos Where Producto = " + TipoVale.ToString + ") "
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = Q
            dr = cm.ExecuteReader()
            dr.Read()
            ' NFV selects the positions read for each line. The codes from n1 to c are placed as
            ' single characters into the barcode sequence below.
            NFV = dr("NumFormatoVale")
            TamVale = dr("TamanoVale")
            n1 = dr("n1")
            n2 = dr("n2")
            k = dr("k")
            m = dr("m")
            s = dr("s")
            v1 = dr("v1")
            v2 = dr("v2")
            c = dr("c")
            Try
                ' Inicio holds comma-separated character codes; for example, "65,66" becomes "AB".
                ' If the column is null, CodigosInicio stays Nothing, UBound throws below, and the
                ' catch skips the initialization text.
                CodigosInicio = Split(dr("Inicio"), ",")
            Catch
            End Try
            dr.Close()

        Catch
            cn.Close()
            hcn.Close()
            ImprimirVale = "1"
            Exit Function
        End Try

        'Mandamos cod de inicializacion
        Try
            ' Each split element is converted by Chr. A non-numeric element ends the prefix at
            ' that point and keeps the characters already added.
            For I = 0 To UBound(CodigosInicio)
                Cadena = Cadena & Chr(CodigosInicio(I))
            Next
        Catch
        End Try

        For Renglon = 1 To TamVale
            ' Positions are fetched one line at a time, ordered by Columna, so Valor restarts at 0
            ' on each line.
            Q = "Select Cuantos = (Select Count(*) From TPosVale Where NumFormatoVale = " + NFV.ToString + " and Renglon = " + Renglon.ToString + ")" & _
                ", Descripcion, Renglon, Columna, Tamano, Alineacion, Tipo, Seleccionar, Tabla, Igual" & _
                " From TPosVale Inner Join TElementosVale on TPosVale.NumElementoVale = TElementosVale.NumElementoVale" & _
                " Where NumFormatoVale = " + NFV.ToString + " and Renglon = " + Renglon.ToString & _
                " Order By Columna"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = Q
            dr = cm.ExecuteReader()
            Valor = 0

            While dr.Read()
                Descripcion = dr("Descripcion")
                Select Case CInt(dr("Tipo"))

                    Case 1
                        ' Tabla decides how the value row is keyed. TVales uses the voucher number
                        ' and type, and TProductos uses the product. TEstaciones takes any NumEs
                        ' above zero, and only the first returned row is read.
                        Select Case Trim(dr("Tabla"))
                            Case "TVales"
                                ' Seleccionar becomes the column expression and Igual its alias,
                                ' and that alias is then used to read the value from qd.
                                Q = "Select " + dr("Seleccionar") + " as " + dr("Igual") + " From " + dr("Tabla") + " Where NumVale = " + NumVale.ToString + " and TipoVale = " + TipoVale.ToString
                            Case "TProductos"
                                Q = "Select " + dr("Seleccionar") + " as " + dr("Igual") + " From " + dr("Tabla") + " Where Producto = " + TipoVale.ToString
                            Case "TEstaciones"
                                Q = "Select " + dr("Seleccionar") + " as " + dr("Igual") + " From " + dr("Tabla") + " Where NumEs > 0 "
                        End Select
                        qm.CommandText = Q
                        qd = qm.ExecuteReader
                        qd.Read()
                        Cadena = Cadena & Space(dr("Columna") - Valor)
                        Valor = dr("Columna") + dr("Tamano")

                        If Trim(dr("Igual")) = "Monto" Then
                            ' Monto is shown with two decimals, RazonSocial keeps only the text
                            ' before its first double space, and any other field is trimmed text.
                            TextChar = FormatNumber(qd(Trim(dr("Igual"))), 2)
                        ElseIf Trim(dr("Igual")) = "RazonSocial" Then
                            TextArray = Split(Trim(qd(Trim(dr("Igual")))), "  ")
                            TextChar = TextArray(0)
                        Else
                            TextChar = Trim(qd(Trim(dr("Igual"))))
                        End If

                        LongCadena = Len(TextChar)
                        AnchoCampo = dr("Tamano")

                        ' Alignment pads or truncates exactly as in the invoice layout.
                        Select Case CInt(dr("Alineacion"))
                            Case 1      'Align Rigth
                                If LongCadena < AnchoCampo Then
                                    Cadena = Cadena & Space(AnchoCampo - LongCadena) & TextChar
                                Else
                                    Cadena = Cadena & Right(TextChar, AnchoCampo)
                                End If
                            Case 2      'Align Left
                                If LongCadena < AnchoCampo Then
                                    Cadena = Cadena & TextChar & Space(AnchoCampo - LongCadena)
                                Else
                                    Cadena = Cadena & Left(TextChar, AnchoCampo)
                                End If
                            Case Else
                                'Not applied
                        End Select

                        ' The value reader is closed so qm can run the next field query.
                        qd.Close()
                    Case 2
                        Select Case Trim(dr("Descripcion"))
                            Case "Codigo Barras"
                                Cadena = Cadena & Space(dr("Columna") - Valor)
                                Valor = dr("Columna") + dr("Tamano")

                                ' The sequence is character 27, then "(B", then the eight format
                                ' codes, then TipoVale padded to 2 digits and NumVale padded to 7.
                                ' For example, TipoVale 3 and NumVale 1234 end the sequence in
                                ' "030001234".
                                Q = Chr(27) & "(B" & Chr(n1) & Chr(n2) & Chr(k) & Chr(m) & Chr(s) _
                                    & Chr(v1) & Chr(v2) & Chr(c) & TipoVale.ToString.PadLeft(2, "0") & NumVale.ToString.PadLeft(7, "0")

                                ' The length includes the control characters, so a Tamano smaller
                                ' than the sequence cuts it like any other text.
                                LongCadena = Len(Q)
                                AnchoCampo = dr("Tamano")

                                Select Case CInt(dr("Alineacion"))
                                    Case 1      'Align Rigth
                                        If LongCadena < AnchoCampo Then
                                            Cadena = Cadena & Space(AnchoCampo - LongCadena) & Q
                                        Else
                                            Cadena = Cadena & Right(Q, AnchoCampo)
                                        End If
                                    Case 2      'Align Left
                                        If LongCadena < AnchoCampo Then
                                            Cadena = Cadena & Q & Space(AnchoCampo - LongCadena)
                                        Else
                                            Cadena = Cadena & Left(Q, AnchoCampo)
                                        End If
                                    Case Else
                                        'Not applied
                                End Select
                            Case Else
                        End Select
                    Case 3
                        ' Tipo 3 prints the element's own description at its position.
                        Cadena = Cadena & Space(dr("Columna") - Valor)
                        Valor = dr("Columna") + dr("Tamano")
                        Q = Trim(dr("Descripcion"))
                        LongCadena = Len(Q)
                        AnchoCampo = dr("Tamano")

                        Select Case CInt(dr("Alineacion"))
                            Case 1      'Align Rigth
                                If LongCadena < AnchoCampo Then
                                    Cadena = Cadena & Space(AnchoCampo - LongCadena) & Q
                                Else
                                    Cadena = Cadena & Right(Q, AnchoCampo)
                                End If
                            Case 2      'Align Left
                                If LongCadena < AnchoCampo Then
                                    Cadena = Cadena & Q & Space(AnchoCampo - LongCadena)
                                Else
                                    Cadena = Cadena & Left(Q, AnchoCampo)
                                End If
                            Case Else
                                'Not applied
                        End Select

                    Case Else
                End Select
            End While

            dr.Close()

            If Renglon <= TamVale Then
                Cadena = Cadena + vbNewLine
            Else
                Cadena = Cadena + vbNewLine
            End If

        Next

        ' Both connections are closed only after every line has been rendered.
        cn.Close()
        cn = Nothing
        hcn.Close()

        ImprimirVale = Cadena
    End Function


    ''' <summary>
    ''' Writes the print text to NombreArchivo, replacing any existing file, then asks the computer
    ''' at IPComputadoraConImpresora to print it for the given series. It returns "OK" once both
    ''' calls return, since EscribirENArchivo does not report write failures.
    ''' </summary>
    Public Function GenerarArchivoFactura(ByVal NombreArchivo As String, ByVal DescripcionSerie As String, ByVal CadenaFactura As String, ByVal IPComputadoraConImpresora As String) As String
        EscribirENBitacora("Generando Archivo FACTURA...")
        EscribirENArchivo(NombreArchivo, CadenaFactura, True)
        PedirImpresionFactura(IPComputadoraConImpresora, DescripcionSerie)
        EscribirENBitacora("Generando Archivo FACTURA REALIZADA...")
        GenerarArchivoFactura = "OK"
    End Function

    ''' <summary>
    ''' Spells an integer from 1 to 999 in Spanish capitals, with a leading space. It uses the
    ''' hundreds word, then either a single word for 1 to 15 or 20, or a tens prefix plus units.
    ''' Example: 235 gives cen 2, ultimos 35, dec 3 and uni 5, which yields DOSCIENTOS, TREINTA, Y,
    ''' CINCO.
    ''' </summary>
    Private Function CentenasALetras(ByVal valor As Double) As String

        Dim numero(15) As String
        Dim decena(9) As String
        Dim centena(9) As String
        Dim cen, dec, ultimos As Double
        Dim cadena As String
        Dim uni As Double

        numero(1) = "UN"
        numero(2) = "DOS"
        numero(3) = "TRES"
        numero(4) = "CUATRO"
        numero(5) = "CINCO"
        numero(6) = "SEIS"
        numero(7) = "SIETE"
        numero(8) = "OCHO"
        numero(9) = "NUEVE"
        numero(10) = "DIEZ"
        numero(11) = "ONCE"
        numero(12) = "DOCE"
        numero(13) = "TRECE"
        numero(14) = "CATORCE"
        numero(15) = "QUINCE"

        decena(1) = "DIECI"
        decena(2) = "VEINTI"
        decena(3) = "TREINTA"
        decena(4) = "CUARENTA"
        decena(5) = "CINCUENTA"
        decena(6) = "SESENTA"
        decena(7) = "SETENTA"
        decena(8) = "OCHENTA"
        decena(9) = "NOVENTA"

        centena(1) = "CIENTO"
        centena(2) = "DOSCIENTOS"
        centena(3) = "TRESCIENTOS"
        centena(4) = "CUATROCIENTOS"
        centena(5) = "QUINIENTOS"
        centena(6) = "SEISCIENTOS"
        centena(7) = "SETECIENTOS"
        centena(8) = "OCHOCIENTOS"
        centena(9) = "NOVECIENTOS"

        ' Exactly 100 is CIEN, while centena(1) CIENTO serves 101 to 199.
        If valor = 100 Then
            cadena = " CIEN"
        Else
            cadena = " "
            cen = CLng(valor) \ 100
            ultimos = valor - cen * 100
            dec = CLng(valor) \ 10 - cen * 10
            uni = valor - (dec * 10) - (cen * 100)

            If cen > 0 Then
                cadena = cadena & centena(cen) & " "
            End If

            If ultimos > 0 Then
                If ultimos = 20 Then
                    cadena = cadena & " VEINTE "
                ElseIf ultimos < 16 Then
                    cadena = cadena & numero(ultimos)
                Else
                    ' For 16 to 29, DIECI or VEINTI joins the units word directly, as in DIECISEIS
                    ' or VEINTIUN. From 30 up, Y separates the tens from a nonzero unit.
                    cadena = cadena & " " & decena(dec)
                    If dec > 2 And uni <> 0 Then
                        cadena = cadena & " Y "
                    End If

                    If uni > 0 Then
                        cadena = cadena & numero(uni)
                    End If
                End If
            End If
        End If

        CentenasALetras = cadena

    End Function


    ''' <summary>
    ''' Splits the value into millions, thousands and the remaining hundreds and spells each group
    ''' with CentenasALetras. One million and one thousand use UN MILLON and MIL alone. Example:
    ''' 1234 gives miles 1 and centenas 234, so MIL, then DOSCIENTOS TREINTA Y CUATRO, then PESOS. A
    ''' value that is not 0, 1 or above 1 yields only PESOS.
    ''' </summary>
    Private Function NumeroALetras(ByVal numero As Double) As String
        Dim millones, miles, centenas As Double
        Dim cadena As String = ""
        If numero = 0 Then
            cadena = "CERO"
        ElseIf numero = 1 Then
            cadena = "UN"
        ElseIf numero > 1 Then
            cadena = " "
            numero = Math.Abs(numero)
            millones = CLng(numero) \ 1000000
            miles = CLng((numero - (millones * 1000000))) \ 1000
            centenas = numero - ((millones * 1000000) + (miles * 1000))

            If millones = 1 Then
                cadena = cadena & " UN MILLON "
            ElseIf millones > 1 Then
                cadena = cadena & CentenasALetras(millones) & " MILLONES "
            End If
            If miles = 1 Then
                cadena = cadena & " MIL "
            ElseIf miles > 1 Then
                cadena = cadena & CentenasALetras(miles) & " MIL "
            End If
            If centenas > 0 Then
                cadena = cadena & CentenasALetras(centenas)
            End If
        End If
        NumeroALetras = cadena & " PESOS "
    End Function

    ''' <summary>
    ''' Splits the formatted amount at its first point. The integer part, point included, goes to
    ''' NumeroALetras. The fraction is read as a number and multiplied by 100 to give the cents.
    ''' Example: "1234.56" gives cade "1234." and ".56" times 100 equals 56, so the words are
    ''' followed by "56/100 M.N.". For "10.05", the cents are 5, padded to "05". With no point, the
    ''' cents are "00".
    ''' </summary>
    Private Function ImporteConLetra(ByVal valor As String) As String
        Dim resto As Integer
        Dim cade As String
        Dim Largo As Integer = Len(valor)
        Dim posicion As Integer
        Dim deci As String
        posicion = InStr(1, valor, ".")
        If posicion > 0 Then
            cade = Left(valor, posicion)
            resto = Right(valor, (Largo - posicion) + 1) * 100
            If resto < 10 Then
                deci = "0" & resto.ToString
            Else
                deci = resto.ToString
            End If
        Else
            cade = valor
            deci = "00"
        End If



        ImporteConLetra = NumeroALetras(cade) & " " & deci & "/100 M.N."

    End Function

    'Como calcular el numero de tickets que caben en los renglones libres de la impresión del vale
    Public Function CabenTicketsEnRenglonesDESCONTINUAR(ByVal NumeroTickets As Integer, ByVal NumeroRenglones As Integer, ByVal Tamano As Integer) As Boolean
        ' A Tamano of -1 means any number of tickets fits.
        If Tamano = -1 Then
            CabenTicketsEnRenglonesDESCONTINUAR = True
            Exit Function
        End If

        ' Integer conversion rounds half to even: Tamano 60 gives 7.5 and becomes 8, while 20
        ' gives 2.5 and becomes 2. With Tamano 40 and 3 lines, 15 tickets fit, so 15 returns True
        ' and 16 returns False.
        Dim TicketsPorRenglon As Integer = Tamano / 8
        Dim TicketsPorRenglones As Integer = TicketsPorRenglon * NumeroRenglones

        If TicketsPorRenglones < NumeroTickets Then
            Return False
        Else
            Return True
        End If
    End Function

    'Escribe una cadena en la bitácora del día
    Public Sub EscribirENBitacora(ByVal Cadena As String)
        ' There is one log file per day, named with the date as yyyyMMdd. Each entry is appended
        ' with a timestamp down to ten-thousandths of a second.
        Dim Ahora As DateTime = DateTime.Now
        Dim Bitacora As String = "D:\SistemasMarco\VS2008\selvoto\www\privivan\bitacora\bitFACTURARAPIDA" + Ahora.Year.ToString + Ahora.Month.ToString.PadLeft(2, "0") + Ahora.Day.ToString.PadLeft(2, "0") + ".txt"
        Bitacora = Bitacora.Replace("/", "")
        EscribirENArchivo(Bitacora, Ahora.ToString("dd-MM-yyyy HH:mm:ss:ffff") + " " + Cadena, False)
    End Sub

    Public Sub EscribirENArchivo(ByVal NombreArchivo As String, ByVal Cadena As String, ByVal CrearNuevo As Boolean)
        Dim MyFileOut As StreamWriter
        Try
            ' When CrearNuevo is set, the file's contents are replaced. Otherwise the text is
            ' appended: the open is retried up to five times in a row, and the last fallback
            ' recreates the file, which discards its previous contents.
            If CrearNuevo Then
                MyFileOut = File.CreateText(NombreArchivo)
            Else
                Try
                    MyFileOut = File.AppendText(NombreArchivo)
                Catch
                    Try
                        MyFileOut = File.AppendText(NombreArchivo)
                    Catch
                        Try
                            MyFileOut = File.AppendText(NombreArchivo)
                        Catch
                            Try
                                MyFileOut = File.AppendText(NombreArchivo)
                            Catch
                                Try
                                    MyFileOut = File.AppendText(NombreArchivo)
                                Catch
                                    MyFileOut = File.CreateText(NombreArchivo)
                                End Try
                            End Try
                        End Try
                    End Try
                End Try
            End If

            MyFileOut.WriteLine(Cadena)
            ' Each call opens, writes one line and closes the file, so no writer stays open
            ' between calls.
            MyFileOut.Close()

        Catch ex As Exception
            ' Errors end the call without rethrowing, so callers such as GenerarArchivoFactura
            ' cannot tell whether the text was written.
            Exit Sub
        End Try
    End Sub

End Module
