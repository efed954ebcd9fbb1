' Provides license and station checks, identifier selection, a TCP print request and an identifier
' import for a web front end, all returning status strings rather than throwing. Most failures
' come back as a two-digit code plus a message, "OK" on success, or "0" or "ERROR" from some
' members. ValidarImagenes compares a digest of a design image against fixed values. ValidarAdap
' and ObtenerIdentificador read TEstacionesTrabajo to decide whether the server-side adapter and
' this session's station are recent and signed. The space-separated identifier list that
' ObtenerIdentificador builds is the same format ObtenerAdaptador splits, and both treat entries
' ending in "81" or "09" as adapter identifiers.
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets

Public Module Identificador

    ''' <summary>
    ''' Returns "OK" only when the image file exists and its digest matches one of the accepted
    ''' values; otherwise it returns a coded message.
    ''' </summary>
    Public Function ValidarImagenes(Path As String) As String
        ValidarImagenes = "NO"
        ' The path is built by plain concatenation, so Path is expected without a trailing slash.
        Dim origen = Path + "/design//SelvotoFlotillas.png"
        Dim images As Byte()
        'Verificar la existencia de las imagenes en el servidor
        Try
            If My.Computer.FileSystem.FileExists(origen) Then
                images = My.Computer.FileSystem.ReadAllBytes(origen)
            Else
                ValidarImagenes = "01 NO SE ENCONTRO LA IMAGEN"
                Exit Function
            End If
        Catch ex As Exception
            ValidarImagenes = "02 ERROR NO CONTROLADO."
            Exit Function
        End Try
        ' The file bytes are Base64-encoded before hashing, so the comparison is over the text
        ' form, not the raw bytes.
        Dim Resp = encripta.encriptarARCHIVO(Convert.ToBase64String(images))
        If Resp = "0lhjcSEZiz5JyyVJ3Iu3L34hHEg=" Or _
            Resp = "UjsHBM90ty5HX63XUh92D6DofGo=" Or _
            Resp = "kTC7VT3TcJQdjLjCpnMu0hioI9o=" Then
            ValidarImagenes = "OK"
        Else
            ' The computed digest is appended so a mismatch report shows the value that was
            ' actually obtained.
            ValidarImagenes = "03 IMAGENES CAMBIADAS R:" & Resp
        End If
    End Function

    ''' <summary>
    ''' Treats the adapter as alive only if its station row was refreshed within the last ten
    ''' minutes; any failure, including a missing row, yields "02".
    ''' </summary>
    Public Function ValidarAdap(SQLserver As String) As String
        ValidarAdap = "NO"
        Dim SQLconnection As SqlConnection = Nothing
        Dim Command As New SqlClient.SqlCommand()
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim strSql As String = ""
        Dim Fecha As New Date
        Try
            SQLconnection = New SqlClient.SqlConnection(SQLserver)
            SQLconnection.Open()
            Command.Connection = SQLconnection
        Catch ex As Exception
            ValidarAdap = Err.Description
            Exit Function
        End Try

        Try
            ' The inner select maps the configured 'Adap' value to the station row whose Fecha
            ' acts as the adapter's heartbeat.
            strSql = "Set DateFormat DMY " & _
                     "Select Fecha From TEstacionesTrabajo Where Identificador = " & _
                                            "(Select Valor From TConfiguracion Where Variable = 'Adap') "

            Command.CommandTimeout = TimeOutCommand
            Command.CommandText = strSql
            dr = Command.ExecuteReader()
            ' If no row exists, Read returns False and the next line throws, which the Catch turns
            ' into "02".
            dr.Read()

            Fecha = CDate(dr("Fecha"))
            ' For example, with Fecha 10:00, a call at 10:09 gives "OK" and a call at 10:11 gives
            ' "03".
            If Now > DateAdd(DateInterval.Minute, 10, Fecha) Then
                ValidarAdap = "03 PROGRAMA NO AUTORIZADO VERIFIQUE EL ADAPTADOR EN EL SERVIDOR"
            Else
                ValidarAdap = "OK"
            End If

        Catch ex As Exception
            ValidarAdap = "02 ERROR NO CONTROLADO.."
            If dr IsNot Nothing Then dr.Close()
            SQLconnection.Close()
            Exit Function
        End Try
        SQLconnection.Close()
        SQLconnection = Nothing
    End Function

    ''' <summary>
    ''' Validates the session's station row, then picks one identifier from it according to Tipo;
    ''' the station must be found, updated within three hours and carry a matching signature.
    ''' </summary>
    Public Function ObtenerIdentificador(SQLServer As String, ByVal IDSession As String, _
                                         ByVal Idenvalidar1 As String, ByVal Idenvalidar2 As String, Tipo As Integer) As String
        'Identificador=1 AND Si llega diferente de cero limpia #81
        'Identificador=2 AND Si llega diferente de cero tambien
        'Ordenar Form_Load Identificador1, Determinar ultimo posible Identificador
        Dim SQLconnection As SqlConnection = Nothing
        Dim Command As New SqlClient.SqlCommand()
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim strSql As String = ""
        Dim i As Integer

        Dim Identificador As String
        Dim LID As Array
        Dim Identificador1 As String
        Dim Identificador2 As String
        Dim FechaTC As String
        Dim Firma As String
        Dim Fecha As Date
        Dim CadenaLID As String = ""
        ' Starts as an empty string so every early exit returns a message, and "0" means that no
        ' identifier qualified.
        ObtenerIdentificador = ""
        Try
            SQLconnection = New SqlClient.SqlConnection(SQLServer)
            SQLconnection.Open()
            Command.Connection = SQLconnection
        Catch ex As Exception
            ObtenerIdentificador = "01 NO SE PUDO CONECTAR A LA BASE DE DATOS"
            Exit Function
        End Try

        'Verificar si la basededatos ya tiene la configuracion de Logs
        Try
            '   Verificar la configuracion
            strSql = "Set DateFormat DMY " & _
                     "Select Ids = LTrim(RTrim(Identificador1)) + ' ' + LTrim(RTrim(Identificador2)), " & _
                            "Fecha = Convert(Char(16), Fecha, 21), " & _
                            "Identificador, Identificador1, Identificador2, FechaTC, Firma " & _
                     "From TEstacionesTrabajo " & _
                     "Where Identificador = @IDSession"

            Command.CommandTimeout = TimeOutCommand
            Command.CommandText = strSql
            ' A Nothing session ID is sent as an empty string so the parameter always has a value.
            Command.Parameters.AddWithValue("@IDSession", If(IDSession, ""))
            dr = Command.ExecuteReader()

            If dr.Read() Then
                Fecha = CDate(dr("Fecha"))
                CadenaLID = dr("Ids")
                ' The row is rejected once it is more than three hours old; for example, Fecha
                ' 08:00 fails from 11:01 onward.
                If DateAdd(DateInterval.Hour, 3, Fecha) < Now Then
                    dr.Close()
                    SQLconnection.Close()
                    SQLconnection = Nothing
                    ObtenerIdentificador = "03 LA FECHA DE ULTIMA ACTUALIZACION DE TERMINAL VELLARO ES ANTIGUA" & _
                                " S:" & FechaHora(Fecha) & " N:" & FechaHora(Now)

                    Exit Function
                End If
                Identificador = dr("Identificador").ToString.Trim()
                Identificador1 = dr("Identificador1").ToString.Trim()
                Identificador2 = dr("Identificador2").ToString.Trim()

                FechaTC = dr("FechaTC").ToString.Trim()
                Firma = dr("Firma").ToString.Trim()
                ' The stored signature must equal the hex digest of a fixed prefix plus the four
                ' row fields, compared without regard to case, so editing any of those columns
                ' directly invalidates the row.
                If UCase(Firma) = UCase(encripta.encriptarHEX("CADISATC" & Identificador & Identificador1 & Identificador2 & FechaTC)) Then
                    dr.Close()
                    SQLconnection.Close()
                    SQLconnection = Nothing
                Else
                    dr.Close()
                    SQLconnection.Close()
                    SQLconnection = Nothing
                    ObtenerIdentificador = "04 NECESITA ENTRAR A EL SISTEMA POR MEDIO DE EL PROGRAMA TERMINAL VELLARO"
                    Exit Function
                End If

            Else
                dr.Close()
                SQLconnection.Close()
                SQLconnection = Nothing
                ObtenerIdentificador = "02 NO SE ENCONTRO UNA ESTACION DADA DE ALTA CON EL ID " & IDSession
                Exit Function
            End If
        Catch ex As Exception
            If dr IsNot Nothing Then dr.Close()
            SQLconnection.Close()
            SQLconnection = Nothing
            ' The failing SQL text is appended to the error message, which helps when diagnosing
            ' query problems.
            ObtenerIdentificador = Err.Description & strSql
            Exit Function
        End Try

        ' These are ByVal copies, so trimming and the "0" mapping below do not affect the caller.
        Idenvalidar1 = Trim(Idenvalidar1)
        Idenvalidar2 = Trim(Idenvalidar2)
        LID = Split(CadenaLID.Trim, " ")
        ' A value of "0" is treated as "nothing requested".
        If Idenvalidar1 = "0" Then
            Idenvalidar1 = ""
        End If

        Select Case Tipo

            ' Returns the first non-adapter entry equal to Idenvalidar1, or the first non-adapter
            ' entry at all when both inputs are blank; for example, "A181 B200" with "0" and ""
            ' returns "B200".
            Case 1
                For i = 0 To UBound(LID)
                    If Not Right(Trim(LID(i)), 2) = "81" And Not Right(Trim(LID(i)), 2) = "09" _
                        AndAlso CBool(LID(i) = Idenvalidar1 Or (Idenvalidar1 = "" And Idenvalidar2 = "")) Then
                        ObtenerIdentificador = LID(i)
                        Exit Function
                    End If
                Next i
            ' Returns the first non-adapter entry that differs from Idenvalidar1, and Idenvalidar2
            ' is not consulted here; for "A181 B200" with Idenvalidar1 "B200", only A181 remains
            ' and it is excluded, so "B200" is returned below.
            Case 2
                For i = 0 To UBound(LID)
                    If LID(i) <> Idenvalidar1 And Not Right(Trim(LID(i)), 2) = "81" And Not Right(Trim(LID(i)), 2) = "09" Then
                        ObtenerIdentificador = LID(i)
                        Exit Function
                    End If
                Next i

                ' Falls back to the requested identifier when it was the only usable entry.
                If Not Idenvalidar1 = "" Then
                    ObtenerIdentificador = Idenvalidar1
                    Exit Function

                End If
        End Select
        ObtenerIdentificador = "0"
    End Function

    ''' <summary>
    ''' Returns the last entry ending in "81" or "09", or an empty string if there is none; for
    ''' example, "A181 B200 C309" gives "C309".
    ''' </summary>
    Public Function ObtenerAdaptador(ByVal CadenaLID As String) As String
        Dim LID As Array
        LID = Split(CadenaLID, " ")
        Dim i As Integer
        Dim Adap As String = ""
        For i = 0 To UBound(LID)
            If Right(Trim(LID(i)), 2) = "81" Or Right(Trim(LID(i)), 2) = "09" Then
                Adap = LID(i)
            End If
        Next
        ObtenerAdaptador = Adap
    End Function

    ''' <summary>
    ''' Always returns "0" whatever the IP, because the numeric 0 is converted to the String result.
    ''' </summary>
    Public Function ObtenerCadenaLID(ByVal IP As String) As String

        ObtenerCadenaLID = 0
    End Function

    ''' <summary>
    ''' Sends one request to port 8001 and returns the adapter's text reply, or "ERROR" on any
    ''' failure or short reply; no retry is made.
    ''' </summary>
    Function PedirImpresionFactura(IP As String, DescripcionSerie As String) As String
        'Solicita la Series Disponibles
        Dim Peticion As String = "IMPRIMIR." & Trim(DescripcionSerie) & "?"
        'Prepara la conexion TCPIP
        Dim intentos As Integer
        Dim sndpkg As Byte()
        Dim direccion As IPAddress = Nothing
        ' An unparsable address fails immediately, before any socket is opened.
        If Not System.Net.IPAddress.TryParse(IP, direccion) Then Return "ERROR"
        Dim sockEnvio As New System.Net.Sockets.TcpClient
        Dim datStream As Sockets.NetworkStream
        Dim puerto As Integer = 8001
        sockEnvio.SendTimeout = 2000
        sockEnvio.ReceiveTimeout = 2000

        intentos = 0
        Try
            sockEnvio.Connect(direccion, puerto)
            sockEnvio.ReceiveBufferSize = 100
            datStream = sockEnvio.GetStream()

            'Verifica que la conexion este disponible
            If datStream.CanWrite And datStream.CanRead Then
                ' Se envia la peticion al Adaptador
                sndpkg = System.Text.Encoding.ASCII.GetBytes(Chr(Peticion.Length - 1) & Peticion, 0, Peticion.Length + 1)
                datStream.Write(sndpkg, 0, sndpkg.Length)
                ' Espera a la respues del adaptados
                Dim Parte2(sockEnvio.ReceiveBufferSize) As Byte
                'Byte Largo para saber cual es la longitud de la respuesta
                Dim Bytesread As Integer
                Dim Largo As Integer
                'El primer Byste indica la longitud de la repuesda
                Bytesread = datStream.Read(Parte2, 0, 1)
                If Bytesread = 1 Then
                    Largo = Parte2(0)
                    'Reiniciamos el arreglo despues de utilizar el byte de la longitud
                    Bytesread = datStream.Read(Parte2, 0, Largo)
                    Dim Leidos As Integer = Bytesread
                    ' A stream read can return fewer bytes than asked, so reading continues at
                    ' offset Leidos until Largo bytes arrive or the peer closes (read returns 0).
                    Do While Bytesread > 0 AndAlso Leidos < Largo
                        Bytesread = datStream.Read(Parte2, Leidos, Largo - Leidos)
                        Leidos += Bytesread
                    Loop
                    Dim Respuesta As String
                    ' A reply cut short by the peer is treated as a failure rather than returned
                    ' partially.
                    If Leidos = Largo Then
                        ' Only the Largo bytes announced by the adapter are decoded.
                        Respuesta = System.Text.Encoding.ASCII.GetString(Parte2, 0, Largo)
                        datStream.Close()
                        sockEnvio.Close()
                        Return Respuesta
                    Else
                        intentos = intentos + 1
                    End If
                Else
                    intentos = intentos + 1
                End If

            Else
                datStream.Close()
                sockEnvio.Close()
                intentos = intentos + 1
            End If
        Catch
            intentos = intentos + 1
            sockEnvio.Close()
        End Try
        ' Reached after any failed path, and closing an already closed client is harmless here.
        sockEnvio.Close()
        Return "ERROR"
    End Function

    ''' <summary>
    ''' Imports the list's identifiers in one transaction, and each item's Value must hold the owner
    ''' number and signature separated by "#".
    ''' </summary>
    Public Function ImportarID(ByVal StrConexion As String, ByVal CIdentificadores As ListBox) As String
        Dim SQLconnection As SqlConnection = Nothing
        Dim Command As New SqlClient.SqlCommand()
        Dim trans As SqlTransaction = Nothing
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim strSql As String = ""
        Dim TLocalizacionID As Integer
        Dim ID As Array
        Dim Errores As String = ""
        Dim i As Integer
        Dim RegistrosInsertados As Integer = 0

        Try
            SQLconnection = New SqlClient.SqlConnection(StrConexion)
            SQLconnection.Open()
            trans = SQLconnection.BeginTransaction()
            Command.Connection = SQLconnection
            Command.Transaction = trans
        Catch ex As Exception
            ' "0" signals that no connection or transaction could be started, while an empty
            ' string means success with no item errors.
            ImportarID = "0"
            Exit Function
        End Try

        For i = 0 To CIdentificadores.Items.Count - 1

            ' ID(0) becomes NumProp and ID(1) becomes Firma; only the insert path needs ID(1).
            ID = Split(CIdentificadores.Items(i).Value.ToString, "#")
            Try
                '  *********************************Verificar si un Identificador ya ha sido Registrado*************************
                '   ********************************Si el ID ya ha sido registrado, Modificarlo*****************************************
                Try
                    strSql = "Select TLocalizacionID From TIdentificadores " &
                                             "Where Identificador = @Identificador"
                    Command.CommandTimeout = TimeOutCommand
                    Command.CommandText = strSql
                    ' Parameters are cleared before each statement because the same command object
                    ' is reused for every item and query.
                    Command.Parameters.Clear()
                    Command.Parameters.AddWithValue("@Identificador", CIdentificadores.Items(i).Text)
                    dr = Command.ExecuteReader()
                    ' When the identifier does not exist, Read returns False and reading the
                    ' column throws, which routes control to the insert in the Catch below.
                    dr.Read()
                    TLocalizacionID = CInt(dr("TLocalizacionID"))
                    dr.Close()
                    ' Only identifiers in location 0 or 1 are reassigned to location 8 with the
                    ' new owner; any other location is reported and left unchanged.
                    If TLocalizacionID = 0 Or TLocalizacionID = 1 Then
                        Try
                            strSql = "Update TIdentificadores Set " & _
                                                "  " + "TLocalizacionID = 8 " & _
                                                    ", NumProp = @NumProp " & _
                                     "Where Identificador = @Identificador"
                            Command.CommandTimeout = TimeOutCommand
                            Command.CommandText = strSql
                            Command.Parameters.Clear()
                            Command.Parameters.AddWithValue("@NumProp", ID(0).ToString)
                            Command.Parameters.AddWithValue("@Identificador", CIdentificadores.Items(i).Text)
                            Command.ExecuteNonQuery()
                        Catch
                            If Not Errores = "" Then
                                Errores = Errores & ","
                            End If
                            ' Item errors are collected as comma-separated messages, and the loop
                            ' continues with the next item.
                            Errores = Errores & Err.Description & "ERROR al asignar El Identificador " & CIdentificadores.Items(i).Text
                        End Try
                    Else
                        If Not Errores = "" Then
                            Errores = Errores & ","
                        End If
                        Errores = Errores & "El Identificador " & CIdentificadores.Items(i).Text & " ya tiene un Propietario o esta Extraviado"
                    End If
                Catch
                    ' The reader must be closed before the same connection can run the insert.
                    If dr IsNot Nothing AndAlso Not dr.IsClosed = True Then
                        dr.Close()
                    End If
                    '   *******************Si el ID no ha sido registrado*********************************
                    Try
                        strSql = "Insert Into TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) " & _
                                 "Values (@Identificador, 0, 8, @NumProp, @Firma)"
                        Command.CommandTimeout = TimeOutCommand
                        Command.CommandText = strSql
                        Command.Parameters.Clear()
                        Command.Parameters.AddWithValue("@Identificador", CIdentificadores.Items(i).Text)
                        Command.Parameters.AddWithValue("@NumProp", ID(0).ToString)
                        Command.Parameters.AddWithValue("@Firma", ID(1).ToString)
                        Command.ExecuteNonQuery()
                        ' The insert sets TipoIden 0 and location 8, matching the location given
                        ' to updated rows.
                        RegistrosInsertados += 1
                    Catch
                        If Not Errores = "" Then
                            Errores = Errores & ","
                        End If
                        Errores = Errores & "ERROR al Insertar El Identificador " & CIdentificadores.Items(i).Text
                    End Try
                End Try
            Finally
                ' Guarantees the reader is closed before the next iteration reuses the command.
                If dr IsNot Nothing AndAlso Not dr.IsClosed = True Then
                    dr.Close()
                End If
            End Try


        Next i

        Try
            ' Item-level errors do not prevent the commit, so successful rows are kept even when
            ' Errores is not empty.
            trans.Commit()
        Catch
            trans.Rollback()
            ' "1105" reports that the commit failed and everything was rolled back.
            ImportarID = "1105"
            Exit Function
        Finally
            SQLconnection.Close()
        End Try
        ImportarID = Errores
    End Function

End Module
