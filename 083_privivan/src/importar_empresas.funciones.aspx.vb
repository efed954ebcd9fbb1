Imports System.Data.SqlClient

' Búsquedas que ImportarEmpresas hace por cada empresa del archivo.
Partial Class importar_empresas

    Private Function ConsultaValor(ByVal CadenaConexion As String, ByVal Sql As String, ByVal Valor As String) As Object
        Dim Cn As New SqlConnection(CadenaConexion)
        Dim Cmd As New SqlCommand(Sql, Cn)
        Cmd.Parameters.AddWithValue("@Valor", Trim(Valor))
        Cmd.CommandTimeout = Variables.TimeOutCommand
        Try
            Cn.Open()
            Return Cmd.ExecuteScalar
        Finally
            Cn.Close()
        End Try
    End Function

    ' Siglas que ninguna empresa tiene: las del archivo, o con un número al final si ya existen.
    Private Function BuscaSiglas(ByVal CadenaConexion As String, ByVal Siglas As String) As String
        Dim Propuesta As String = Left(Trim(Siglas), 10)
        Dim N As Integer = 0
        While Not ConsultaValor(CadenaConexion, "Select Count(*) From TEmpresas Where Siglas = @Valor", Propuesta) = 0
            N += 1
            Propuesta = Left(Trim(Siglas), 10 - N.ToString.Length) & N.ToString
        End While
        Return Propuesta
    End Function

    ' Número de estado (TEstados) por su descripción o su número; 0 si no existe.
    Private Function BuscaEstado(ByVal CadenaConexion As String, ByVal Estado As String) As Integer
        Dim r As Object = ConsultaValor(CadenaConexion, "Select Estado From TEstados Where Descripcion = @Valor or Convert(varchar(10), Estado) = @Valor", Estado)
        If r Is Nothing OrElse IsDBNull(r) Then Return 0
        Return CInt(r)
    End Function

    ' Tipo de empresa (TTipoEmpresa) por su descripción o su número; 0 si no existe.
    Private Function BuscaTipoEmpresa(ByVal CadenaConexion As String, ByVal TipoEmpresa As String) As Integer
        Dim r As Object = ConsultaValor(CadenaConexion, "Select TipoEmpresa From TTipoEmpresa Where Descripcion = @Valor or Convert(varchar(10), TipoEmpresa) = @Valor", TipoEmpresa)
        If r Is Nothing OrElse IsDBNull(r) Then Return 0
        Return CInt(r)
    End Function

    Private Function VerificaEmpresaRazonSocial(ByVal CadenaConexion As String, ByVal RazonSocial As String) As Boolean
        Return ConsultaValor(CadenaConexion, "Select Count(*) From TEmpresas Where RazonSocial = @Valor", RazonSocial) > 0
    End Function

    Private Function VerificaEmpresaRFC(ByVal CadenaConexion As String, ByVal RFC As String) As Boolean
        Return ConsultaValor(CadenaConexion, "Select Count(*) From TEmpresas Where RFC = @Valor", RFC) > 0
    End Function

End Class
