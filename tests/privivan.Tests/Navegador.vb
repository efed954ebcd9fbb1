Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' Las pruebas comparten la base de datos del programa en marcha: corren una tras otra.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

' Un navegador para las pruebas por HTTP: guarda las cookies, entra como la estación del administrador
' y envía las formas de las páginas con sus campos ocultos (__VIEWSTATE …), como lo hace un navegador.
Public Class Navegador
    Public Shared ReadOnly Base As String = If(Environment.GetEnvironmentVariable("PRIVIVAN_URL"), "http://127.0.0.1:8080")
    Public ReadOnly Cliente As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With {.Timeout = TimeSpan.FromMinutes(3)}
    Public Url As String
    Public Html As String

    ' Lo que manda el programa terminal: la firma que Identificador.ObtenerIdentificador comprueba.
    Public Shared Function Entrada(ByVal Adaptador As String, ByVal Identificador1 As String, ByVal NombrePC As String) As String
        Dim FechaTC As String = Now.ToString("yyyyMMddHHmmss")
        Return "/privivan/selvoto.aspx?IDAdaptador=" & Adaptador & "&Identificador1=" & Identificador1 & "&Identificador2=&NombrePC=" & NombrePC & _
               "&FechaTC=" & FechaTC & "&Firma=" & encripta.encriptarHEX("CADISATC" & Adaptador & Identificador1 & FechaTC)
    End Function

    ' La estación y el administrador de db/03_seed.sql.
    Public Shared Function Administrador() As Navegador
        Dim n As New Navegador
        n.Abrir(Entrada("0000000000000081", "1000000000000001", "PC1"))
        Return n
    End Function

    Public Function Abrir(ByVal Ruta As String) As String
        Return Leer(Cliente.GetAsync(If(Ruta.StartsWith("http"), Ruta, Base & Ruta)).Result)
    End Function

    ' Envía la forma de la última página abierta: sus campos (los de la página, con los dados encima) y el botón;
    ' en una forma multipart, el archivo elegido (NombreArchivo, Contenido) si se da.
    Public Function Enviar(ByVal Campos As Dictionary(Of String, String), Optional ByVal Boton As String = Nothing,
                           Optional ByVal NombreArchivo As String = Nothing, Optional ByVal Contenido As String = "") As String
        Dim Valores As New Dictionary(Of String, String), Archivos As New List(Of String)
        For Each m As Match In Regex.Matches(Html, "<input[^>]*>", RegexOptions.IgnoreCase)
            Dim Nombre = Atributo(m.Value, "name"), Tipo = Atributo(m.Value, "type").ToLower
            If Nombre Is Nothing OrElse Tipo = "submit" OrElse Tipo = "image" OrElse Tipo = "button" Then Continue For
            If Tipo = "file" Then Archivos.Add(Nombre) : Continue For
            If (Tipo = "checkbox" OrElse Tipo = "radio") AndAlso Not Regex.IsMatch(m.Value, "checked", RegexOptions.IgnoreCase) Then Continue For
            Valores(Nombre) = WebUtility.HtmlDecode(If(Atributo(m.Value, "value"), If(Tipo = "checkbox" OrElse Tipo = "radio", "on", "")))
        Next
        For Each m As Match In Regex.Matches(Html, "<select[^>]*name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim Opcion = Regex.Match(m.Groups(2).Value, "<option[^>]*selected[^>]*value=""([^""]*)""|<option[^>]*value=""([^""]*)""[^>]*selected", RegexOptions.IgnoreCase)
            If Not Opcion.Success Then Opcion = Regex.Match(m.Groups(2).Value, "<option[^>]*value=""([^""]*)""", RegexOptions.IgnoreCase)
            If Opcion.Success Then Valores(m.Groups(1).Value) = WebUtility.HtmlDecode(Opcion.Groups(1).Value & Opcion.Groups(2).Value)
        Next
        For Each c In Campos : Valores(c.Key) = c.Value : Next
        If Boton IsNot Nothing Then Valores(Boton) = If(Valores.ContainsKey(Boton), Valores(Boton), "Aceptar")
        Dim Forma = Regex.Match(Html, "<form[^>]*>", RegexOptions.IgnoreCase).Value, Accion = Atributo(Forma, "action")
        Dim Destino = If(String.IsNullOrEmpty(Accion), New Uri(Url), New Uri(New Uri(Url), WebUtility.HtmlDecode(Accion)))
        If Not Regex.IsMatch(Forma, "multipart/form-data", RegexOptions.IgnoreCase) Then Return Leer(Cliente.PostAsync(Destino, New FormUrlEncodedContent(Valores)).Result)
        ' Una forma multipart/form-data va como la manda el navegador: con cada archivo, vacío si no se eligió.
        Dim Partes As New MultipartFormDataContent
        For Each v In Valores : Partes.Add(New StringContent(v.Value), v.Key) : Next
        For Each a In Archivos : Partes.Add(New ByteArrayContent(Text.Encoding.UTF8.GetBytes(Contenido)), a, If(NombreArchivo, """""")) : Next
        Return Leer(Cliente.PostAsync(Destino, Partes).Result)
    End Function

    Private Function Leer(ByVal Respuesta As HttpResponseMessage) As String
        Url = Respuesta.RequestMessage.RequestUri.ToString
        Html = Respuesta.Content.ReadAsStringAsync.Result
        Return Html
    End Function

    Private Shared Function Atributo(ByVal Etiqueta As String, ByVal Nombre As String) As String
        Dim m = Regex.Match(Etiqueta, "\b" & Nombre & "\s*=\s*(""([^""]*)""|'([^']*)')", RegexOptions.IgnoreCase)
        Return If(m.Success, m.Groups(2).Value & m.Groups(3).Value, Nothing)
    End Function
End Class
