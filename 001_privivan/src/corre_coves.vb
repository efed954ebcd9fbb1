' Writes a station's text export file into a folder tree named after the station number and the
' generation date. Two SELECT fragments supply the lines, each prefixed with a header built from
' the station's RFC and ClavePemex. An optional SQL statement runs before them. Failures return
' short codes or messages, and success returns "ok".
Imports System.Data.SqlClient
Imports System.IO

Public Module corre_coves
    ''' <summary>
    ''' Steps run in a fixed order: create the folders, open the connection, read the station's
    ''' keys, run SqlProcedimiento, then write the Sql1 and Sql2 rows. When Verificar is False the
    ''' file is created before any query, so an empty file appears even with no rows; when True it
    ''' is created only at the first row.
    ''' </summary>
    Private Function GenerarArchivoGenerals(ByVal Sql1 As String, ByVal Sql2 As String, ByVal SqlProcedimiento As String, ByVal Inicia1 As String, ByVal Inicia2 As String, ByVal Concepto As String, ByVal Folder As String, ByVal StrConexionSql As String, ByVal NumEs As Integer, ByVal Serve As System.Web.HttpServerUtility, ByVal Verificar As Boolean) As String
        Dim cmdComando As New SqlCommand
        Dim cnxConecta As SqlConnection
        Dim Consulta As String = ""
        Dim FechaGene, FolderFecha, ClavePemex, Arch, rfcEstacion As String
        Dim rsLecturas As SqlDataReader
        Dim Error1 As String
        Dim stwEscritor As System.IO.StreamWriter = Nothing
        Dim fs As FileStream = Nothing
        Dim Abrir As Boolean = False

        FechaGene = Fechas.FechaGeneracion()

        ' Characters 1–4, 5–6 and 7–8 of FechaGene become the year, month and day subfolders under
        ' Folder plus the station number, so FechaGene must start with those eight digits. Folder
        ' needs its own trailing separator.
        FolderFecha = Folder & NumEs.ToString & "\" & Left(FechaGene, 4) & "\" & Mid(FechaGene, 5, 2) & "\" & Mid(FechaGene, 7, 2)

        Try
            ' Each level is checked and created in turn, so a failure names the exact folder that
            ' couldn't be made.
            If Not Directory.Exists(Folder & NumEs.ToString) Then
                Try
                    Directory.CreateDirectory(Folder & NumEs.ToString)
                Catch
                    Error1 = "Error al Generar la Carpeta: " & Folder & NumEs.ToString
                    Return Error1
                End Try
            End If

            If Not Directory.Exists(Folder & NumEs.ToString & "\" & Left(FechaGene, 4)) Then
                Try
                    Directory.CreateDirectory(Folder & NumEs.ToString & "\" & Left(FechaGene, 4))
                Catch
                    Error1 = "Error al Generar la Carpeta: " & Folder & NumEs.ToString & "\" & Left(FechaGene, 4)
                    Return Error1
                End Try
            End If

            If Not Directory.Exists(Folder & NumEs.ToString & "\" & Left(FechaGene, 4) & "\" & Mid(FechaGene, 5, 2)) Then
                Try
                    Directory.CreateDirectory(Folder & NumEs.ToString & "\" & Left(FechaGene, 4) & "\" & Mid(FechaGene, 5, 2))
                Catch
                    Error1 = "Error al Generar la Carpeta: " & Folder & NumEs.ToString & "\" & Left(FechaGene, 4) & "\" & Mid(FechaGene, 5, 2)
                    Return Error1
                End Try
            End If
            If Not Directory.Exists(Folder & NumEs.ToString & "\" & Left(FechaGene, 4) & "\" & Mid(FechaGene, 5, 2) & "\" & Mid(FechaGene, 7, 2)) Then
                Try
                    Directory.CreateDirectory(Folder & NumEs.ToString & "\" & Left(FechaGene, 4) & "\" & Mid(FechaGene, 5, 2) & "\" & Mid(FechaGene, 7, 2))
                Catch
                    Error1 = "Error al Generar la Carpeta: " & Folder & NumEs.ToString & "\" & Left(FechaGene, 4) & "\" & Mid(FechaGene, 5, 2) & "\" & Mid(FechaGene, 7, 2)
                    Return Error1
                End Try
            End If
        Catch
            Error1 = "No se pudieron Generar las Carpetas"
            Return Error1
        End Try

        '-------------------------------------------------------Abrir Conexion
        Try
            cnxConecta = New SqlConnection(StrConexionSql)
            cnxConecta.Open()
            cmdComando.Connection = cnxConecta
        Catch
            Error1 = "Fallo Conexion en el Modulo de corre_coves"
            Return Error1
        End Try

        'Obtenemos el RFC y Clave Pemex
        Try
            ' ClavePemex and RFC are trimmed in SQL, so the file name and headers contain no
            ' padding.
            Consulta = "Select NumEs, ClavePemex=LTrim(RTrim(ClavePemex)), RFC=(LTrim(RTrim(RFC))) From TEstaciones Where NumEs = " & NumEs.ToString
            cmdComando.CommandText = Consulta
            rsLecturas = cmdComando.ExecuteReader

            ' Read isn't checked. If the station doesn't exist, Item throws and the method returns
            ' "1ERROR".
            rsLecturas.Read()

            ClavePemex = rsLecturas.Item("ClavePemex")
            rfcEstacion = rsLecturas.Item("RFC")
            ' For ClavePemex "ABC", NumEs 12 and Concepto "EG", the file name is "ABC12EG"
            ' followed by the full FechaGene string.
            Arch = ClavePemex & NumEs.ToString & Concepto & FechaGene

            rsLecturas.Close()
        Catch
            cnxConecta.Close()
            Error1 = "1ERROR"
            Return Error1
        End Try
        'Ejecuta Procedimiento de Egreso
        Try
            ' An empty SqlProcedimiento skips this step. Otherwise it runs as-is on the same
            ' connection before any rows are read.
            If SqlProcedimiento <> "" Then
                Try
                    Consulta = SqlProcedimiento
                    cmdComando.CommandText = Consulta
                    cmdComando.ExecuteNonQuery()
                Catch
                    cnxConecta.Close()
                    Error1 = "2ERROR "
                    Return Error1
                End Try
            End If
        Catch
            cnxConecta.Close()
            Error1 = "3ERROR"
            Return Error1
        End Try

        ' Se Crea o Abre el archivo "TxtGeneral.inx
        If Verificar = False Then
            Try
                ' Create truncates an existing file, so it holds only the new lines.
                fs = New FileStream(FolderFecha & "\" & Arch, FileMode.Create, FileAccess.Write)
                stwEscritor = New StreamWriter(fs)
            Catch
                cnxConecta.Close()     'Cerramos la conexion
                Error1 = "Error al crear/abrir el archivo"
                Return Error1
            End Try
            Abrir = True
        End If

        Try
            ' Sql1 is appended directly after "Select @Encabezado + ", so it must continue a
            ' select list whose result is named Movimiento. Set DateFormat dmy makes date literals
            ' in it parse as day-month-year.
            Consulta = "Set DateFormat dmy Select @Encabezado + " & Sql1
            cmdComando.CommandText = Consulta
            cmdComando.Parameters.Clear()
            ' For Inicia1 "H", RFC "R1" and ClavePemex "ABC", each line starts with "HR1|ABC|".
            cmdComando.Parameters.Add("@Encabezado", SqlDbType.VarChar).Value = Inicia1 & rfcEstacion & "|" & ClavePemex & "|"
            rsLecturas = cmdComando.ExecuteReader
            While rsLecturas.Read
                ' The file is created on the first row, so with Verificar True and no rows no file
                ' is written.
                If Abrir = False Then
                    Try
                        fs = New FileStream(FolderFecha & "\" & Arch, FileMode.Create, FileAccess.Write)
                        stwEscritor = New StreamWriter(fs)
                    Catch

                        cnxConecta.Close()     'Cerramos la conexion
                        Error1 = "Error al crear/abrir el archivo"
                        Return Error1
                    End Try
                    Abrir = True
                End If

                stwEscritor.WriteLine(rsLecturas.Item("Movimiento"))
            End While
        Catch
            cnxConecta.Close()
            If Abrir = True Then
                stwEscritor.Close()
                fs.Close()
            End If
            Error1 = "4ERROR"
            Return Error1
        Finally
            ' The reader is closed in every case so the command can run Sql2 on the same
            ' connection.
            rsLecturas.Close()
        End Try

        Try
            ' Sql2 lines are appended to the same open file after the Sql1 lines, using their own
            ' Inicia2 prefix.
            If Sql2 <> "" Then
                Try
                    Consulta = "Set DateFormat dmy Select @Encabezado + " & Sql2
                    cmdComando.CommandText = Consulta
                    cmdComando.Parameters.Clear()
                    cmdComando.Parameters.Add("@Encabezado", SqlDbType.VarChar).Value = Inicia2 & rfcEstacion & "|" & ClavePemex & "|"
                    rsLecturas = cmdComando.ExecuteReader
                    While rsLecturas.Read
                        If Abrir = False Then
                            fs = New FileStream(FolderFecha & "\" & Arch, FileMode.Create, FileAccess.Write)
                            stwEscritor = New StreamWriter(fs)
                            Abrir = True
                        End If
                        stwEscritor.WriteLine(rsLecturas.Item("Movimiento"))
                    End While
                    rsLecturas.Close()
                Catch
                    cnxConecta.Close()
                    If Abrir = True Then
                        stwEscritor.Close()
                        fs.Close()
                    End If
                    Error1 = "5ERROR"
                    Return Error1
                End Try
            End If
        Catch
            cnxConecta.Close()
            Error1 = "6ERROR"
            Return Error1
        End Try
        '---------------------------------------------------------------------------Fin Statements

        '-------------------------------------------------------Cerrar Conexion
        cnxConecta.Close()
        ' The file is closed only if it was created. With Verificar True and no rows from either
        ' query, the method returns "ok" without writing a file.
        If Abrir = True Then
            'Se cierra el archivo general de generacion temporal
            stwEscritor.Close()
            fs.Close()
        End If

        Return "ok"


    End Function 'Se cambio el 04/08/2013 SE AGREGO EL RFC

End Module
