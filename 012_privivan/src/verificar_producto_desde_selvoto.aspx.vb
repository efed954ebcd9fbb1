Imports System.Data.SqlClient
Public Class verificar_producto_desde_selvoto
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        Dim OK As Boolean = False
        Dim Codigo As String = Request("Codigo")

        Dim Cn As SqlConnection = Nothing
        Dim Cm As New SqlCommand
        Dim Rs As SqlDataReader = Nothing
        Dim Msg, Sql As String

        Dim ConexionString As String = Application("Conexion")

        ' CONEXION
        Sql = ""

        Try
            'llamar el objeto del web.config
            Cn = New SqlConnection(ConexionString)
            'Abrir la conexion
            Cn.Open()
            'Introducir los objetos al SqlCommand
            Cm.Connection = Cn
        Catch ex As Exception
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos&error=" + Err.Description + "&sql=")
        End Try


        Try

            Sql = "Select Codigo, Producto,Descripcion, Precio = Case When (Select PrecioEnVentasManuales From TEstaciones Where NumEs > 0) = 0 Then Precio Else PrecioFact End From TProductos Where Codigo = @Codigo"
            Cm.Parameters.AddWithValue("@Codigo", Codigo.Trim())

            Cm.CommandTimeout = TimeOutCommand
            Cm.CommandText = Sql
            Rs = Cm.ExecuteReader
            Rs.Read()

            If Codigo.Trim() = Rs("Codigo").ToString.Trim() Then
                OK = True
                Msg = "00 Producto=" & Rs("Producto").ToString.Trim() & ":::Descripcion=" & Rs("Descripcion").ToString.Trim() & ":::Precio=" & Rs("Precio").ToString.Trim()
            Else
                OK = False
                Msg = "01 NO SE ENCONTRO EL PRODUCTO"
            End If
        Catch ex As Exception
            OK = False
            Msg = "01 NO SE ENCONTRO EL PRODUCTO."
        End Try


        Cn.Close()
        Cn = Nothing
        Response.Write(Msg)


    End Sub

End Class
