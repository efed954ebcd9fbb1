Imports System.Data.SqlClient
Imports System.Configuration

' Estado de una posición de carga, tal como la guarda TPosCarga; WS_PagoElectronico.Estado_PC lo entrega a las terminales.
Public Class WS_PosCarga

    ''' <summary>
    ''' One position's status as returned to callers. NumError stays 0 when the row was read and
    ''' becomes 1 when the position is missing or the query fails, so callers must check it before
    ''' using the other fields.
    ''' </summary>
    Public Class WS_PC
        Public NumPosCarga As Integer
        Public EstadoActual, ModoActual As Integer
        Public EstadoPC, ModoOperacion As String
        Public Producto As Integer
        Public DescripcionProducto As String
        Public Monto, Volumen As Decimal
        Public NumDespachador As Integer

        Public NumError As Integer
        Public DescripcionError As String
    End Class

    ''' <summary>
    ''' Reads the single TPosCarga row for NumPosCarga. Correlated subqueries turn the state, mode
    ''' and product codes into their descriptions. Failures never escape as exceptions: they come
    ''' back in NumError and DescripcionError.
    ''' </summary>
    Public Function Estado_PC(ByVal NumPosCarga As Integer) As WS_PC
        Dim r As New WS_PC
        ' The configured connection string carries placeholders, which are replaced with the user,
        ' password, server and database held in Variables.
        Dim Cn As New SqlConnection(ConfigurationManager.ConnectionStrings("SelvotoSqlServer").ConnectionString.Replace("@USUARIO", Variables.UserBD).Replace("@PASSWORD", Variables.PassBD).Replace("@SERVIDORSQL", Variables.ServidorSQL).Replace("@BASEDATOS", Variables.NombreBD))
        Dim Cmd As New SqlCommand("Select NumPosCarga, EstadoActual, ModoActual, TPosCarga.Producto, Monto, Volumen, NumDespachador, " & _
                                  "EstadoPC=(Select Descripcion From TTEstadoPC Where EstadoPC = TPosCarga.EstadoActual), " & _
                                  "ModoOperacion=(Select Descripcion From TTModoOperPC Where ModoOperPC = TPosCarga.ModoActual), " & _
                                  "DescripcionProducto=(Select Descripcion From TProductos Where Producto = TPosCarga.Producto) " & _
                                  "From TPosCarga Where NumPosCarga = @NumPosCarga", Cn)
        Cmd.Parameters.Add("@NumPosCarga", System.Data.SqlDbType.Int).Value = NumPosCarga
        Try
            Cn.Open()
            Dim Dr As SqlDataReader = Cmd.ExecuteReader
            If Dr.Read Then
                r.NumPosCarga = Dr("NumPosCarga")
                ' Columns other than the matched key go through Funciones.CheckDBNull with the
                ' wanted type instead of being assigned directly.
                r.EstadoActual = Funciones.CheckDBNull(Dr("EstadoActual"), Funciones.enumObjectType.IntType)
                r.ModoActual = Funciones.CheckDBNull(Dr("ModoActual"), Funciones.enumObjectType.IntType)
                r.EstadoPC = Funciones.CheckDBNull(Dr("EstadoPC"), Funciones.enumObjectType.StrType)
                r.ModoOperacion = Funciones.CheckDBNull(Dr("ModoOperacion"), Funciones.enumObjectType.StrType)
                r.Producto = Funciones.CheckDBNull(Dr("Producto"), Funciones.enumObjectType.IntType)
                r.DescripcionProducto = Funciones.CheckDBNull(Dr("DescripcionProducto"), Funciones.enumObjectType.StrType)
                ' Monto and Volumen are read with the double type and then stored in Decimal
                ' fields.
                r.Monto = Funciones.CheckDBNull(Dr("Monto"), Funciones.enumObjectType.DblType)
                r.Volumen = Funciones.CheckDBNull(Dr("Volumen"), Funciones.enumObjectType.DblType)
                r.NumDespachador = Funciones.CheckDBNull(Dr("NumDespachador"), Funciones.enumObjectType.IntType)
            Else
                ' A position number with no row is reported as error 1, with the requested number
                ' in the message.
                r.NumError = 1
                r.DescripcionError = "No existe la posición de carga " & NumPosCarga.ToString
            End If
            Dr.Close()
        Catch ex As Exception
            ' Any failure to open, query or read is also error 1 and carries the exception text.
            r.NumError = 1
            r.DescripcionError = ex.Message
        Finally
            ' The connection is closed whether the read worked or not.
            Cn.Close()
        End Try
        Return r
    End Function

End Class
