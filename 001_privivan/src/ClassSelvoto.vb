' Handles a session request from a workstation and keeps its row in TEstacionesTrabajo in step.
' IniciarSession checks the adapter ID and asks Permiso whether either identifier belongs to a
' user with option 91 and EstadoOper 1. It then hands off to one of three helpers: ActualizarID
' when the stored name matches, ActualizarIDyNombrePC when the name changed and the user is
' authorized, or AltaEstacionTrabajo when no row exists and the user is authorized. Each helper
' opens its own connection and returns a status string whose first two characters are a code ("00"
' on success). VerificarVersionSelvoto records a new version row when the latest one differs.
Imports System.Data.SqlClient

Public Class ClassSelvoto
    ''' <summary>
    ''' NU and SN hold the user read by the last Permiso call on this instance; Permiso writes them
    ''' even if it later returns 2, so read NumUsuario only after a call that returned 1 or 2.
    ''' </summary>
    Private NU As Integer
    Private SN As String

    Public Property NumUsuario As Integer
        Get
            Return NU
        End Get
        Set(value As Integer)
            NU = value
        End Set
    End Property
    Public Property SobreNombre As String
        Get
            Return SN
        End Get
        Set(value As String)
            SN = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a coded message: "-1" or "-2" for a bad adapter ID, "01" for connection failure,
    ''' "02"/"03" for refusals, "04" plus the SQL text and error for lookup failures, otherwise
    ''' whatever the chosen helper returns. The connection opened here is used only for the
    ''' workstation lookup; the permission checks and the writes each open their own.
    ''' </summary>
    Public Function IniciarSession(SQLserver As String, IDAdaptador As String, Identificador1 As String, Identificador2 As String, NombrePC As String, FechaTC As String, Firma As String) As String
        Dim Msg As String = ""
        Dim cnnSQL As SqlConnection = Nothing
        Dim cmdSQL As SqlCommand = New SqlCommand
        Dim NumUsuario As Integer
        Dim BanUsuario As Boolean = False

        ' Trim makes an ID of only spaces count as missing, so it gets "-1" and not "-2".
        If IDAdaptador.Trim = "" Then
            Msg = "-1 NO LLEGO ADAPTADOR"
            Return Msg
        End If

        ' Only the last two characters are checked: "AB1281" and "XY09" pass, while "AB1280"
        ' returns "-2".
        If Not Right(IDAdaptador, 2) = "81" And Not Right(IDAdaptador, 2) = "09" Then
            Msg = "-2 NO ES UN ADAPTADOR"
            Return Msg
        End If

        Dim ReadSQL As SqlDataReader
        Dim vSql As String = ""

        '---------------------------------------------------ABRIR CONEXION
        Try
            cnnSQL = New SqlConnection(SQLserver)
            cnnSQL.Open()
            cmdSQL.Connection = cnnSQL
        Catch
            Msg = "01 NO SE PUDO CONECTAR A LA BASE DE DATOS"
            Return Msg
        End Try
        '----------------------------------------------------------------

        Dim objAutoriza As ClassSelvoto
        ' A separate instance is used so that Permiso fills its NU/SN, not this object's, and
        ' NumUsuario is copied out of it afterward.
        objAutoriza = New ClassSelvoto

        ' Permiso returns 0 only when it can't connect, which aborts the whole request; 1 means
        ' authorized; -1 (no matching user or query error) and 2 (EstadoOper not 1) both leave the
        ' user unauthorized.
        Select Case objAutoriza.Permiso(SQLserver, Identificador1, 91)
            Case 0
                Msg = "01 NO SE PUDO CONECTAR A LA BASE DE DATOS."
                cnnSQL.Close()
                cnnSQL = Nothing
                Return Msg
            Case 1
                NumUsuario = objAutoriza.NumUsuario
                BanUsuario = True
            Case Else
                BanUsuario = False
        End Select

        ' Identificador2 is tried only when Identificador1 didn't authorize. If both fail,
        ' BanUsuario stays False and NumUsuario stays 0, but the workstation can still be updated
        ' when its name matches.
        If Not BanUsuario Then
            Select Case objAutoriza.Permiso(SQLserver, Identificador2, 91)
                Case 0
                    Msg = "01 NO SE PUDO CONECTAR A LA BASE DE DATOS."
                    cnnSQL.Close()
                    cnnSQL = Nothing
                    Return Msg
                Case 1
                    NumUsuario = objAutoriza.NumUsuario
                    BanUsuario = True
                Case Else
                    BanUsuario = False
            End Select
        End If

        '-----------------------------------------------BUSCAR ESTACION DE TRABAJO 1
        Try
            ' The adapter ID must match the Identificador column exactly. Only the first returned
            ' row is read.
            vSql = "Select * From TEstacionesTrabajo Where Identificador = @IDAdaptador"
            cmdSQL.CommandTimeout = Variables.TimeOutCommand
            cmdSQL.CommandText = vSql
            cmdSQL.Parameters.AddWithValue("@IDAdaptador", IDAdaptador)
            ReadSQL = cmdSQL.ExecuteReader

            If ReadSQL.Read Then
                ' Both names are trimmed before comparing, so trailing spaces stored in
                ' Descripcion don't count as a name change.
                If ReadSQL.Item("Descripcion").ToString.Trim = NombrePC.Trim Then
                    Msg = ActualizarID(SQLserver, IDAdaptador, Identificador1, Identificador2, FechaTC, Firma)
                Else
                    If BanUsuario Then
                        ' The reader on cnnSQL is still open at this point, so the update has to
                        ' run on the helper's own connection. The old and new names are passed so
                        ' the log entry records both.
                        Msg = ActualizarIDyNombrePC(SQLserver, IDAdaptador, Identificador1, Identificador2, ReadSQL.Item("NumEstacionTrabajo"), NombrePC.Trim, ReadSQL.Item("Descripcion").ToString.Trim, NumUsuario, FechaTC, Firma)
                    Else
                        Msg = "02 ESTAN ENTRANDO DE UNA COMPUTADORA DIFERENTE, Y NO TIENE PERMISOS DE CONFIGURACION"
                    End If
                End If
            Else
                If BanUsuario Then
                    ' Registration is allowed only for an authorized user, and NumUsuario is the
                    ' user's number from Permiso.
                    Msg = AltaEstacionTrabajo(SQLserver, IDAdaptador, Identificador1, Identificador2, NombrePC.Trim, NumUsuario, FechaTC, Firma)
                Else
                    Msg = "03 ESTA ESTACION DE TRABAJO NO ESTA DADA DE ALTA, Y NO TIENE PERMISOS DE CONFIGURACION"
                End If
            End If
        Catch
            ' Any exception in the lookup or in a helper call lands here, and the message carries
            ' the SQL text that was running.
            Msg = "04 " & vSql & "-" & Err.Description
        End Try
        '--------------------------------------------------------------

        cnnSQL.Close()
        cnnSQL = Nothing
        Return Msg

    End Function
    ''' <summary>
    ''' Updates both identifiers, the server timestamp (GetDate()), FechaTC and Firma on the row
    ''' whose Identificador equals the adapter ID, and returns a coded message. Descripcion is left
    ''' as is.
    ''' </summary>
    Public Function ActualizarID(SQLServer As String, IDAdaptador As String, Identificador1 As String, Identificador2 As String, FechaTC As String, Firma As String) As String
        Dim cnnSQL As SqlConnection = Nothing
        Dim cmdSQL As SqlCommand = New SqlCommand
        Dim vSql As String = ""
        Dim Msg As String = ""

        '---------------------------------------------------ABRIR CONEXION
        Try
            cnnSQL = New SqlConnection(SQLServer)
            cnnSQL.Open()
            cmdSQL.Connection = cnnSQL
        Catch
            Msg = "01 NO SE PUDO CONECTAR A LA BASE DE DATOS"
            Return Msg
        End Try
        '----------------------------------------------------------------

        '----------------------------------------------ACTUALIZAR IDENTIFICADOR 2
        Try
            vSql = "Update TEstacionesTrabajo Set Identificador1 = @Identificador1 , Identificador2 = @Identificador2 , Fecha = GetDate() , FechaTC = @FechaTC , Firma = @Firma Where Identificador = @IDAdaptador"
            cmdSQL.CommandTimeout = Variables.TimeOutCommand
            cmdSQL.CommandText = vSql
            ' A Nothing argument is stored as an empty string, because AddWithValue with Nothing
            ' would leave the parameter without a value.
            cmdSQL.Parameters.AddWithValue("@Identificador1", If(Identificador1, ""))
            cmdSQL.Parameters.AddWithValue("@Identificador2", If(Identificador2, ""))
            cmdSQL.Parameters.AddWithValue("@FechaTC", If(FechaTC, ""))
            cmdSQL.Parameters.AddWithValue("@Firma", If(Firma, ""))
            cmdSQL.Parameters.AddWithValue("@IDAdaptador", If(IDAdaptador, ""))
            cmdSQL.ExecuteNonQuery()
            ' "00" is returned whenever the statement runs without error, even if no row matched
            ' the adapter ID.
            Msg = "00 ACTUALIZACION CORRECTA"
        Catch ex As Exception
            Msg = "02 ERROR A EL MOMENTO DE ACTUALIZAR LA ESTACION DE TRABAJO"
        End Try
        '----------------------------------------------------------------

        cnnSQL.Close()
        cnnSQL = Nothing
        Return Msg

    End Function
    ''' <summary>
    ''' Like ActualizarID, but it also overwrites Descripcion with the new PC name and then writes a
    ''' TBitacora entry for the user and workstation. Success returns "00 ACTUALIZACION CORRECTA
    ''' BITACORA OK".
    ''' </summary>
    Public Function ActualizarIDyNombrePC(SQLServer As String, IDAdaptador As String, Identificador1 As String, Identificador2 As String, NumEstacionTrabajo As Integer, NombrePC As String, NombrePCANT As String, NumUsuario As Integer, FechaTC As String, Firma As String) As String
        Dim cnnSQL As SqlConnection = Nothing
        Dim cmdSQL As SqlCommand = New SqlCommand
        Dim vSql As String = ""
        Dim Msg As String = ""

        '---------------------------------------------------ABRIR CONEXION
        Try
            cnnSQL = New SqlConnection(SQLServer)
            cnnSQL.Open()
            cmdSQL.Connection = cnnSQL
        Catch
            Msg = "01 NO SE PUDO CONECTAR A LA BASE DE DATOS"
            Return Msg
        End Try
        '----------------------------------------------------------------

        '----------------------------------------------ACTUALIZAR IDENTIFICADOR 2
        Try
            vSql = "Update TEstacionesTrabajo Set Identificador1 = @Identificador1 , Identificador2 = @Identificador2 , Descripcion = @NombrePC , Fecha = GetDate() , FechaTC = @FechaTC , Firma = @Firma Where Identificador = @IDAdaptador"
            cmdSQL.CommandTimeout = Variables.TimeOutCommand
            cmdSQL.CommandText = vSql
            cmdSQL.Parameters.AddWithValue("@Identificador1", If(Identificador1, ""))
            cmdSQL.Parameters.AddWithValue("@Identificador2", If(Identificador2, ""))
            cmdSQL.Parameters.AddWithValue("@NombrePC", If(NombrePC, ""))
            cmdSQL.Parameters.AddWithValue("@FechaTC", If(FechaTC, ""))
            cmdSQL.Parameters.AddWithValue("@Firma", If(Firma, ""))
            cmdSQL.Parameters.AddWithValue("@IDAdaptador", If(IDAdaptador, ""))
            cmdSQL.ExecuteNonQuery()
            Msg = "00 ACTUALIZACION CORRECTA"
        Catch ex As Exception
            ' The connection is closed here because this early return skips the close at the end
            ' of the method.
            cnnSQL.Close()
            cnnSQL = Nothing
            Msg = "02 ERROR A EL MOMENTO DE ACTUALIZAR LA ESTACION DE TRABAJO."
            Return Msg
        End Try
        '----------------------------------------------------------------

        '----------------------------------------------INSERTAR BITACORA
        Try
            ' The description is built on the server. For an old name "PC1" and a new name "PC2"
            ' it stores "ACCESO TC: PC1->PC2".
            vSql = "Insert Into TBitacora (NumUsuario, NumEstacionTrabajo, Descripcion) Values (" & NumUsuario.ToString & ", " & NumEstacionTrabajo.ToString & ", 'ACCESO TC: ' + @NombrePCANT + '->' + @NombrePC)"
            cmdSQL.CommandTimeout = Variables.TimeOutCommand
            cmdSQL.CommandText = vSql
            ' The command still holds the six parameters from the update, so they are cleared
            ' before the two for this insert are added.
            cmdSQL.Parameters.Clear()
            cmdSQL.Parameters.AddWithValue("@NombrePCANT", If(NombrePCANT, ""))
            cmdSQL.Parameters.AddWithValue("@NombrePC", If(NombrePC, ""))
            cmdSQL.ExecuteNonQuery()
            Msg &= " BITACORA OK"
        Catch ex As Exception
            cnnSQL.Close()
            cnnSQL = Nothing
            ' The update above is already applied and isn't undone, so "03" here means the row
            ' changed but no log entry was written.
            Msg = "03 ERROR A EL MOMENTO DE INSERTAR EN BITACORA"
            Return Msg
        End Try
        '----------------------------------------------------------------

        cnnSQL.Close()
        cnnSQL = Nothing
        Return Msg

    End Function
    ''' <summary>
    ''' Inserts a new TEstacionesTrabajo row for the adapter, then logs the registration in
    ''' TBitacora. It returns "00 INSERCION CORRECTA BITACORA OK" on success, "02" if the insert
    ''' fails, and "03" if only the log fails, in which case the new row remains.
    ''' </summary>
    Public Function AltaEstacionTrabajo(SQLServer As String, IDAdaptador As String, Identificador1 As String, Identificador2 As String, NombrePC As String, NumUsuario As Integer, FechaTC As String, Firma As String) As String
        Dim cnnSQL As SqlConnection = Nothing
        Dim cmdSQL As SqlCommand = New SqlCommand
        Dim vSql As String = ""
        Dim Msg As String = ""

        '---------------------------------------------------ABRIR CONEXION
        Try
            cnnSQL = New SqlConnection(SQLServer)
            cnnSQL.Open()
            cmdSQL.Connection = cnnSQL
        Catch
            Msg = "01 NO SE PUDO CONECTAR A LA BASE DE DATOS"
            Return Msg
        End Try
        '----------------------------------------------------------------

        '----------------------------------------------ALTA ESTACION DE TRABAJO
        Try
            ' @NumEs is set from the TEstaciones rows with NumEs > 0. If none exist it stays NULL,
            ' and the new row gets NULL for NumEs.
            vSql = "Declare @NumEs int Select @NumEs = NumEs From TEstaciones Where NumEs > 0" &
            "Insert Into TEstacionesTrabajo (Identificador, NumEs, Descripcion, Identificador1, Identificador2, FechaTC, Firma) Values (" &
            "@IDAdaptador, @NumEs, @NombrePC, @Identificador1, @Identificador2, @FechaTC, @Firma) "
            cmdSQL.CommandTimeout = Variables.TimeOutCommand
            cmdSQL.CommandText = vSql
            cmdSQL.Parameters.AddWithValue("@IDAdaptador", If(IDAdaptador, ""))
            cmdSQL.Parameters.AddWithValue("@NombrePC", If(NombrePC, ""))
            cmdSQL.Parameters.AddWithValue("@Identificador1", If(Identificador1, ""))
            cmdSQL.Parameters.AddWithValue("@Identificador2", If(Identificador2, ""))
            cmdSQL.Parameters.AddWithValue("@FechaTC", If(FechaTC, ""))
            cmdSQL.Parameters.AddWithValue("@Firma", If(Firma, ""))
            cmdSQL.ExecuteNonQuery()
            Msg = "00 INSERCION CORRECTA"
        Catch ex As Exception
            cnnSQL.Close()
            cnnSQL = Nothing
            Msg = "02 ERROR A EL MOMENTO DE INSERTAR LA ESTACION DE TRABAJO."
            Return Msg
        End Try
        '----------------------------------------------------------------

        '----------------------------------------------INSERTAR BITACORA SI FALLA NO LE IMPORTA
        Try
            vSql = ""
        Catch ex As Exception

        End Try
        Try
            ' @@IDENTITY is read on the same connection right after the insert, so it gives the
            ' identity value generated for the new workstation row and links the log entry to it.
            vSql = "Declare @NumEstacionTrabajo int Select @NumEstacionTrabajo = @@IDENTITY Insert Into TBitacora (NumUsuario, NumEstacionTrabajo, Descripcion) Values (" & NumUsuario.ToString & ", @NumEstacionTrabajo, 'ACCESO TC: ALTA ' + @NombrePC)"
            cmdSQL.CommandTimeout = Variables.TimeOutCommand
            cmdSQL.CommandText = vSql
            cmdSQL.Parameters.Clear()
            cmdSQL.Parameters.AddWithValue("@NombrePC", If(NombrePC, ""))
            cmdSQL.ExecuteNonQuery()
            Msg &= " BITACORA OK"
        Catch ex As Exception
            cnnSQL.Close()
            cnnSQL = Nothing
            Msg = "03 ERROR A EL MOMENTO DE INSERTAR EN BITACORA"
            Return Msg
        End Try
        '----------------------------------------------------------------

        cnnSQL.Close()
        cnnSQL = Nothing
        Return Msg

    End Function
    ''' <summary>
    ''' Returns 0 if it can't connect, -1 if the user query fails or finds no row, 1 if the user's
    ''' EstadoOper is 1, and 2 otherwise. Along the way it stores the user's number and nickname in
    ''' NU and SN.
    ''' </summary>
    Public Function Permiso(SQLserver As String, Identificador As String, Opcion As Integer) As Integer
        Dim Consulta As String = ""
        Dim AutorizaSQL As SqlCommand = New SqlCommand
        Dim cnnSQL As SqlConnection = Nothing
        Dim EstadoOper As Integer
        Dim Leer As SqlDataReader

        '---------------------------------------------------ABRIR CONEXION
        Try
            cnnSQL = New SqlConnection(SQLserver)
            cnnSQL.Open()
        Catch
            ' 0 is the value IniciarSession treats as a database failure and stops on.
            Return 0 ' "00 NO SE PUDO CONECTAR A LA BASE DE DATOS"
        End Try

        AutorizaSQL.Connection = cnnSQL
        '----------------------------------------------------------------

        '---------------------------------------------------POR IDENTIFICADOR
        Consulta = "Select TUsuarios.NumUsuario, TUsuarios.SobreNombre From TUsuarios Join TOpcionesAut on TUsuarios.NumUsuario=TOpcionesAut.NumUsuario " & _
                    "Where Opcion=" & Opcion.ToString & " and Identificador=@Identificador"
        ' Opcion is concatenated as an integer, while the identifier goes through the
        ' @Identificador parameter.
        AutorizaSQL.CommandTimeout = Variables.TimeOutCommand
        AutorizaSQL.CommandText = Consulta
        AutorizaSQL.Parameters.AddWithValue("@Identificador", If(Identificador, ""))

        Try
            Leer = AutorizaSQL.ExecuteReader
            ' The result of Read isn't checked. With no matching row, Item throws and the method
            ' returns -1.
            Leer.Read()
            NU = Leer.Item("NumUsuario")
            SN = Leer.Item("SobreNombre")
            Leer.Close()
        Catch
            cnnSQL.Close()
            cnnSQL = Nothing
            Return -1

        End Try
        '--------------------------------------------------OBTENER ESTADO DE OPER
        Try
            ' @Identificador is still in the parameter collection from the first query, so this
            ' query reuses it unchanged.
            Consulta = "Select EstadoOper From TUsuarios Where Identificador = @Identificador"
            AutorizaSQL.CommandTimeout = Variables.TimeOutCommand
            AutorizaSQL.CommandText = Consulta
            Leer = AutorizaSQL.ExecuteReader
            Leer.Read()
            ' If this query fails or finds no row, EstadoOper keeps its default 0, and the method
            ' returns 2.
            EstadoOper = Leer.Item("EstadoOper")
            Leer.Close()
        Catch

        Finally
            cnnSQL.Close()
            cnnSQL = Nothing
        End Try

        If EstadoOper = 1 Then
            Return 1 'SI TIENE PERMISOS
        Else
            Return 2
        End If

    End Function
    'Verificando version para tener control sobre los cambios
    Public Sub VerificarVersionSelvoto(ByVal SQLserver As String, ByVal Version As String)
        ' All errors are swallowed. If Open fails, the command has no working connection, and the
        ' exception from ExecuteNonQuery is caught below.
        Dim Consulta As String = ""
        Dim AutorizaSQL As SqlCommand = New SqlCommand
        Dim cnnSQL As SqlConnection = Nothing

        cnnSQL = New SqlConnection(SQLserver)
        Try
            cnnSQL.Open()
            AutorizaSQL.Connection = cnnSQL
        Catch

        End Try

        Try
            ' The batch reads the SistemaSelvoto value of the newest TVersiones row by
            ' fechaAplicacion. It inserts @Version when that value is NULL or differs. For
            ' example, stored "1.2" with Version "1.3" adds a row, while "1.3" again adds nothing.
            ' Trailing blanks from char(20) don't affect the comparison in SQL Server.
            Consulta = "declare @versionR char(20) " & _
            "select top 1 @versionR=SistemaSelvoto from tversiones order by fechaAplicacion desc " & _
            vbTab & "if  (@versionR is null) or (@versionR<>@Version) insert into TVersiones (SistemaSelvoto) values (@Version)"
            AutorizaSQL.CommandTimeout = Variables.TimeOutCommand
            AutorizaSQL.CommandText = Consulta
            AutorizaSQL.Parameters.AddWithValue("@Version", If(Version, ""))
            AutorizaSQL.ExecuteNonQuery()
        Catch

        Finally
            cnnSQL.Close()
            cnnSQL = Nothing
        End Try

    End Sub


End Class
