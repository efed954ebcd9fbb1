' Serves autocomplete suggestions to script callers as "value,text" strings. Each web method
' creates a ClassBusquedas and runs a LIKE query with the trimmed prefix bound as @Busqueda. It
' then copies every row of Tables(0) into an array that grows by one slot per row.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web
Imports System.Data

<System.Web.Services.WebService(Namespace:="http://tempuri.org/")> _
<System.Web.Services.WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Web.Script.Services.ScriptService()> _
Public Class WSBusquedas
    Inherits System.Web.Services.WebService

    <WebMethod()> _
   Public Function BuscarDespachador(ByVal prefixText As String, ByVal count As Integer) As String()

        Dim objInfo As DataSet
        Dim objBusquedas As ClassBusquedas = New ClassBusquedas
        Dim result As String() = Nothing

        ' Matches the text anywhere in SobreNombre or Nombre and skips rows with NumDesp of zero
        ' or less or a SobreNombre of 'BORRADO.'. A prefixText of Nothing throws on Trim.
        objInfo = objBusquedas.Buscar("Select NumDesp as Valor, SobreNombre as Texto From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' and (SobreNombre Like '%' + @Busqueda + '%' or Nombre Like '%' + @Busqueda + '%') Order by SobreNombre ", prefixText.Trim)

        ' With no rows the loop never runs, so result stays Nothing and the caller gets null
        ' instead of an empty array.
        For Contador As Integer = 0 To objInfo.Tables(0).Rows.Count - 1
            If result Is Nothing Then
                ReDim Preserve result(0)
            Else
                ' Growing to result.Length adds one slot, so a length of 2 becomes indices 0 to 2,
                ' which matches Contador.
                ReDim Preserve result(result.Length)
            End If
            ' For example, Valor 15 and Texto "Juan " give "15,Juan", because only the text part
            ' is trimmed.
            result(Contador) = objInfo.Tables(0).Rows(Contador).Item("Valor").ToString & "," & objInfo.Tables(0).Rows(Contador).Item("Texto").ToString.Trim
        Next

        Return result

    End Function

    <WebMethod()> _
    Public Function BuscarProducto(ByVal prefixText As String, ByVal count As Integer) As String()

        Dim result As String() = Nothing

        ' Prefixes of one character or fewer skip the query and return Nothing.
        If prefixText.Length > 1 Then

            Dim objInfo As DataSet
            Dim objBusquedas As ClassBusquedas = New ClassBusquedas


            ' Excludes Producto values of zero or less and Tipo 1, and orders the results by Orden
            ' and then Descripcion.
            objInfo = objBusquedas.Buscar("Select Producto as Valor, Descripcion as Texto From TProductos Where Producto > 0 and Tipo <> 1 and descripcion Like '%' + @Busqueda + '%' Order By Orden, Descripcion  ", prefixText.Trim)


            For Contador As Integer = 0 To objInfo.Tables(0).Rows.Count - 1
                If result Is Nothing Then
                    ReDim Preserve result(0)
                Else
                    ReDim Preserve result(result.Length)
                End If
                result(Contador) = objInfo.Tables(0).Rows(Contador).Item("Valor").ToString & "," & objInfo.Tables(0).Rows(Contador).Item("Texto").ToString.Trim
            Next

        End If

        Return result

    End Function
End Class
