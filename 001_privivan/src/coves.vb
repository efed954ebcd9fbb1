' Exports a station's movements into a text file under the web application, one line per row
' returned by SQL fragments the caller supplies. GenerarArchivoGeneral looks up the station's key
' and RFC and builds the file name from them. It then writes the rows of one or two queries, each
' line starting with a marker, the RFC and the key. It returns "1" on success, "0" if the
' connection fails and "-1" if any query fails.
Imports Microsoft.VisualBasic
Imports System.Web
Imports System
Imports System.Linq
Imports System.Web.HttpContext
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Data.SqlClient
Public Module coves

    Private Function GenerarArchivoGeneral(Sql1 As String, Sql2 As String, Inicia1 As String, Inicia2 As String, Concepto As String, Folder As String, StrConexionSql As String, NumEs As Integer, Serve As HttpServerUtility) As String

        ' ---OBJETOS
        Dim Comm As New SqlCommand
        Dim Conn As SqlConnection
        Dim Fecha As String
        Dim Sql As String = ""

        Dim Res As SqlDataReader

        ' ---VARIABLES
        Dim ClavePemex As String
        Dim RFC As String
        Dim Nombre As String = ""
        Dim Fso As Object

        ' ---INICIALIZAMOS VARIABLES
        Fecha = FechaGeneracion()


        'ABRE CONEXION SQL
        Try
            Conn = New SqlConnection(StrConexionSql)
            Conn.Open()
            Comm.Connection = Conn
        Catch ex As Exception
            Return "0"
        End Try

        'OBTIENE DATOS DE LA ESTACION
        Try
            Sql = "Select NumEs, ClavePemex=LTrim(RTrim(ClavePemex)), RFC=(LTrim(RTrim(RFC))) From TEstaciones Where NumEs = " + NumEs.ToString
            Comm.CommandText = Sql

            Res = Comm.ExecuteReader

            Res.Read()
            ClavePemex = Res("ClavePemex")
            RFC = Res("RFC")

            ' For example, Folder "Out/", key "K7", NumEs 12 and Concepto "V" give "Out/K712V",
            ' followed by the FechaGeneracion value and ".txt".
            Nombre = Folder + ClavePemex + NumEs.ToString + Concepto + Fecha + ".txt"
            Res.Close()
        Catch ex As Exception
            Conn.Close()
            Return "-1"
        End Try

        Fso = CreateObject("Scripting.FileSystemObject")
        Dim Archivo As Object = Fso.CreateTextFile(Serve.MapPath(Nombre))

        ''GENERA VENTAS
        Try
            ' Sql1 is appended after a string literal and a plus sign, so it must begin with a
            ' string expression aliased Movimiento and carry its own From clause. The dmy setting
            ' makes date literals in it read day first.
            Sql = "Set DateFormat dmy Select '" + Inicia1 + RFC + "|" + ClavePemex + "|'+ " + Sql1
            Comm.CommandText = Sql

            Res = Comm.ExecuteReader
            While Res.Read
                Archivo.writeLine(Res("Movimiento"))
            End While

            Res.Close()
        Catch ex As Exception
            Conn.Close()
            Return "-1"
        End Try

        ' An empty Sql2 skips the second section and just closes the file.
        If Sql2 <> "" Then
            'GENERA OTROS INGRESOS
            Try
                Sql = "Set DateFormat dmy Select '" + Inicia2 + RFC + "|" + ClavePemex + "|'+ " + Sql2
                Comm.CommandText = Sql
                Res = Comm.ExecuteReader
                While Res.Read
                    Archivo.writeLine(Res("Movimiento"))
                End While
                Res.Close()
                Archivo.close()
            Catch ex As Exception
                Conn.Close()
                Return "-1"
            End Try
        Else
            Archivo.close()
        End If

        Conn.Close()
        Return "1"

    End Function
End Module
