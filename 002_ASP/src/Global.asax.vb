' Sets up application-wide state when the web application starts. The database name and SQL server
' are read from the registry and stored in Application state with the user and password values.
' These are then combined into two connection strings that the rest of the application reads. The
' other event handlers are empty.
Imports System.Web.SessionState
Imports System.Web
Imports System.Data
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Configuration



Namespace ASP
Public Class global_asax
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' Leer runs first because the database name it returns feeds the module variable, the
        ' BD_FEC copy and the placeholder replacement below.
        Application.Item("BD") = Leer("BaseDatos")
        NombreBD = Application.Item("BD")
        Application.Item("BD_FEC") = Application.Item("BD")
        Application.Item("Usuario") = UserBD
        Application.Item("Password") = PassBD
        Application.Item("Servidor") = Leer("ServidorSQL")
        ServidorSQL = Application.Item("Servidor")
        Application.Item("PaginaError") = "/privivan/comunes/error.aspx"

        ' Tomando el valor de la conexion directamente desde le web.config
        Application.Item("Conexion") = ConfigurationManager.ConnectionStrings("SelvotoSqlServer").ConnectionString _
                    .Replace("@USUARIO", UserBD) _
                    .Replace("@PASSWORD", PassBD) _
                    .Replace("@SERVIDORSQL", ServidorSQL) _
                    .Replace("@BASEDATOS", Application.Item("BD"))

        ' Builds a second, ODBC-style connection string from the same stored server, user,
        ' password and database items.
        Application.Item("ConexionAsp") = "driver={SQL Server};server=" + Application.Item("Servidor") + ";uid=" + Application.Item("Usuario") + ";pwd=" + Application.Item("Password") + ";database=" + Application.Item("BD") + ""



        ' Site-relative paths kept in Application state so pages can look them up.
        Application.Item("FolderFacturas") = "/privivan/temporales/"

        Application.Item("PaginaErrorKiosco") = "/kiosco/comunes/error.aspx"

    End Sub

    Sub Application_End(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Returns the named value from a fixed subkey under HKEY_LOCAL_MACHINE, or an empty string
    ''' when the subkey cannot be opened. A missing value name gives Nothing from the cast.
    ''' </summary>
    Function Leer(ByVal NombreClave As String) As String

        Dim clave As RegistryKey
        Dim valor As String = ""

        clave = Registry.LocalMachine.OpenSubKey("SOFTWARE\VELLARO\VELLARO\")

        If Not clave Is Nothing Then
            ' Obtiene el valor de la clave antes creada.      
            valor = CType(clave.GetValue(NombreClave), String)
            clave.Close()
        End If
        Leer = valor

    End Function


    Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

End Class
End Namespace
