' Registers a product exhibitor for a station along with the products it holds. Page_Load runs on
' every request: it resolves the session identifier and checks the user's permission, and it
' redirects away unless that check returns 1. Only on the first request does it fill the station
' and available-product lists. BtnAceptar_Click writes the exhibitor row and one stock row per
' chosen product inside a single transaction, then returns to the exhibitor list, while
' BtnCancelar_Click returns to that list without writing anything.
Imports Microsoft.VisualBasic
Imports msgBox
Imports System
Imports System.Web
Imports System.Data
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient

Partial Class alta_exhibidor_productos
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' In the page life cycle this runs before the button click handlers, so the permission
    ''' redirects below also guard BtnAceptar and BtnCancelar.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is recomputed on every request and copied into the idenvalidar hidden
            ' field, so it is rendered into each page.
            Session("idenvalidar") = ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Usuario As New ClassSelvoto

        ' Checks permission 91 for the current identifier. A result of 0 goes to the error page
        ' with the database and server names, -1 and 2 leave four message lines in session for the
        ' configuration page, and only 1 lets the page continue and show the user's nickname and
        ' number.
        Select Case Usuario.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Exhibidores de Productos"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Usuario.SobreNombre
                CNumUsuario.Text = CStr(Usuario.NumUsuario)
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' The lists are bound only on the first request, so a postback keeps the user's station
        ' choice instead of rebinding over it.
        If Page.IsPostBack = False Then

            Dim Cm As SqlCommand
            Dim Cn As SqlConnection = Nothing
            Cm = New SqlCommand

            Dim Dr As SqlDataReader = Nothing
            Dim Sql As String = ""
            Dim Conn As String = Application("Conexion")

            Try
                Cn = New SqlConnection(Conn)
                Cn.Open()
                Cm.Connection = Cn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                Sql = "Select NumEs, Siglas From TEstaciones Where NumEs > 0 Order By Siglas"
                Cm.CommandTimeout = TimeOutCommand
                Cm.CommandText = Sql
                Dr = Cm.ExecuteReader
                CNumEs.DataSource = Dr
                CNumEs.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                ' The reader has to be closed before the same connection runs the next
                ' ExecuteReader.
                Dr.Close()
            End Try

            Try
                ' Only products with a positive code and Tipo equal to 0 are offered; Producto
                ' becomes each item's value and Descripcion its text.
                Sql = "Select Producto, Descripcion From TProductos Where Producto > 0 and Tipo = 0 "
                Cm.CommandTimeout = TimeOutCommand
                Cm.CommandText = Sql
                Dr = Cm.ExecuteReader
                ProductosDisp.DataValueField = "Producto"
                ProductosDisp.DataTextField = "Descripcion"
                ProductosDisp.DataSource = Dr
                ProductosDisp.DataBind()

            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Dr.Close()
                Cn.Close()
                Cn = Nothing
            End Try

        End If

    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        Dim Cm As SqlCommand
        Dim Cn As SqlConnection = Nothing
        Cm = New SqlCommand

        Dim Dr As SqlDataReader = Nothing
        Dim Sql As String = ""
        Dim Conn As String = Application("Conexion")
        Dim Tr As SqlTransaction = Nothing

        Try
            Cn = New SqlConnection(Conn)
            Cn.Open()
            ' One transaction spans the exhibitor insert and every product insert, so a failure in
            ' any of them rolls back the whole registration.
            Tr = Cn.BeginTransaction
            Cm.Connection = Cn
            ' SqlClient requires a command on a connection with a pending transaction to be
            ' enlisted in it, or execution fails.
            Cm.Transaction = Tr
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sql = "Insert Into TExhibidoresProductos (NumExhibidorProductos, NumEs, Descripcion) " + _
                "Values (@NumExhibidorProductos, @NumEs, @Descripcion) "
            Cm.CommandTimeout = TimeOutCommand
            Cm.CommandText = Sql
            ' The same command is reused for every insert, so its parameters are cleared before
            ' each new set is added.
            Cm.Parameters.Clear()
            ' Values go to the server as strings; a conversion or constraint error lands in the
            ' Catch and rolls back.
            Cm.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
            Cm.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
            Cm.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Cm.ExecuteNonQuery()
        Catch
            Tr.Rollback()
            Cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Dim resultado As Array
        Dim i As Integer

        Try
            ' ProductosAut arrives as a comma-separated list. For example, "3,7," splits into "3",
            ' "7" and an empty entry, so two rows are inserted and the empty one is skipped. An
            ' empty or absent field yields only an empty entry, so just the exhibitor row is
            ' saved.
            resultado = Split(Request.Item("ProductosAut"), ",")
            For i = 0 To resultado.Length - 1
                If resultado.GetValue(i).ToString <> "" Then

                    Cm.CommandTimeout = TimeOutCommand
                    Cm.CommandText = "Insert Into TExistenciasProductos " + _
                        "(NumExhibidorProductos, Producto, NumEs) " + _
                        "Values (@NumExhibidorProductos, @Producto, @NumEs)"
                    Cm.Parameters.Clear()
                    Cm.Parameters.AddWithValue("@NumExhibidorProductos", CNumExhibidorProductos.Text)
                    Cm.Parameters.AddWithValue("@Producto", resultado.GetValue(i).ToString)
                    Cm.Parameters.AddWithValue("@NumEs", CNumEs.SelectedItem.Value.ToString)
                    Cm.ExecuteNonQuery()
                End If
            Next


        Catch
            Tr.Rollback()
            Cn.Close()
            ' The ref value carries the product entry that was being inserted when the failure
            ' happened.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + resultado.GetValue(i).ToString + "&error=" + QuitarCambioDeLinea(Err.Description, Sql))

        End Try

        Try
            ' The rows become permanent only here; a failed commit is rolled back and reported
            ' with code 145.
            Tr.Commit()
        Catch
            Tr.Rollback()
            Response.Redirect(Application("PaginaError") + "?err=145&error=" + QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Cn.Close()
            Cn = Nothing
        End Try

        ' This line is reached only after a successful commit, since every failure path above
        ' redirects first.
        Response.Redirect("/privivan/gasolinera/configuracion/exhibidoresproductos/listar_exhibidores.aspx")

    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Leaves without saving, because no database work happens on this path.
        Response.Redirect("/privivan/gasolinera/configuracion/exhibidoresproductos/listar_exhibidores.aspx")
    End Sub

End Class
