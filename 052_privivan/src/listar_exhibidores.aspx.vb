' Lists product display units in a grid for a user who passes a permission check, and lets the
' user edit one, view its details, delete it, or go to the page that creates a new one. Page_Load
' refreshes the session identifier, checks permission 91 through ClassSelvoto, and on the first
' request builds the list query, saves it in Session("Sql") and binds the grid through DoDataBind.
' The grid's command handlers take the display key from cell 0 and NumEs from cell 1. Deletion
' runs through EliminarExhibidor, which removes the row and writes an audit record in one
' transaction, then rebinds the grid with the saved query.
Imports System.Web.Security
Imports System
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient

Public Class listar_exhibidores
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The previous session value and the posted "idenvalidar2" are both passed in, and the
            ' returned identifier replaces the session value.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' Copying the identifier into the hidden field sends it back with the next postback.
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Response.Redirect ends the response here, so a failure while getting the identifier
            ' stops the page before the permission check.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Sesion As ClassSelvoto = New ClassSelvoto()

        ' Permiso returns 0 on a database error, -1 with no privilege, 1 when allowed and 2 when
        ' suspended; any other value matches no case and the page carries on.
        Select Case Sesion.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))

            Case -1 ' Usuario no tiene algun Privilegio
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Exhibidores Productos"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")

            Case 1
                ' CNumUsuario keeps the user number on the page; EliminarExhibidor later reads it
                ' as the author of the audit record.
                LUsuario.Text = Sesion.SobreNombre
                CNumUsuario.Text = Sesion.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        'Codigo nuevo para que no se genere la lista mas de una vez
        'cuando se ingresa con el "regresar" del navegador
        If Not Page.IsPostBack Then

            Dim Sql As String = ""

            ' The subquery takes the first zone row that refers to the display, and isnull turns
            ' "no zone" into 0. Rows with key 0 or below are left out, and the list is ordered by
            ' NumEs, then by key.
            Sql = "SELECT  NumExhibidorProductos, NumEs, Descripcion, " & _
                   "NumZonaGasolinera = isnull((Select Top 1 NumZonaGasolinera From TZonasGasolinera Where NumExhibidorProductos = TExhibidoresProductos.NumExhibidorProductos), 0) " & _
                   " From TExhibidoresProductos Where NumExhibidorProductos > 0 Order By NumEs, NumExhibidorProductos"

            ' The query is stored so that EliminarExhibidor can rebind the grid with the same
            ' statement after a delete.
            Session("Sql") = Sql
            DoDataBind(Sql)

        End If


    End Sub

    ''' <summary>
    ''' Opens a connection, fills a DataSet with the given query, binds it to DatosExhibidor and
    ''' then clears cell 3 in selected rows. Any failure redirects to the error page, which ends the
    ''' response.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)

        ' Create Instance of Connection and Command Object
        Dim SqlAdapter As SqlDataAdapter
        Dim cn As SqlConnection = Nothing

        SqlAdapter = Nothing

        Dim i As Integer
        Dim DsDatos As DataSet

        ' Mover Datos a la Malla
        Dim Conexion As String = Application("Conexion")

        Try
            cn = New SqlConnection(Conexion)
            cn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SqlAdapter = New SqlDataAdapter(Sql, cn)

            ' Create and Fill the DataSet...
            DsDatos = New DataSet()
            ' The table name given here must match the name read on the next lines, or DefaultView
            ' is taken from Nothing.
            SqlAdapter.Fill(DsDatos, "TExhibidoresProductos")

            ' Assign the DataSet to the DataGrid Control
            DatosExhibidor.DataSource = DsDatos.Tables("TExhibidoresProductos").DefaultView
            DatosExhibidor.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
        End Try

        ' This runs after binding, so it works on the rendered rows. CInt needs cells 5 and 0 to
        ' hold numeric text.
        For i = 0 To DatosExhibidor.Items.Count - 1

            ' Cell 3 is emptied when cell 5 is above zero, for example 3. When cell 5 is 0, it is
            ' emptied only if the key in cell 0 is 1.
            If CInt(DatosExhibidor.Items(i).Cells(5).Text) > 0

                DatosExhibidor.Items(i).Cells(3).Text = ""

            ElseIf CInt(DatosExhibidor.Items(i).Cells(0).Text) = 1
                DatosExhibidor.Items(i).Cells(3).Text = ""

            End If
        Next

    End Sub

    Private Sub DatosExhibidor_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosExhibidor.EditCommand
        'Modificar
        If e.Item.Cells(0).Text > "0"
            ' The key and NumEs are sent to the edit page in the query string.
            Response.Redirect("/privivan/gasolinera/configuracion/exhibidoresproductos/exhibidor_productos.aspx?NumExhibidorProductos=" + e.Item.Cells(0).Text + "&NumEs=" + e.Item.Cells(1).Text)
        End If
    End Sub

    Private Sub DatosExhibidor_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosExhibidor.DeleteCommand
        'Eliminar
        If e.Item.Cells(0).Text > "0"
            ' EliminarExhibidor reads NumEs from this control, so it must be set before the call.
            CNumEs.Text = e.Item.Cells(1).Text
            EliminarExhibidor(CType(e.Item.Cells(0).Text, Integer))
        End If

    End Sub

    ''' <summary>
    ''' The grid's Cancel command is used here to open the display's entries/exits page.
    ''' </summary>
    Private Sub DatosExhibidor_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosExhibidor.CancelCommand
        'Ver Detalles
        If e.Item.Cells(0).Text > "0"
            Response.Redirect("/privivan/gasolinera/configuracion/exhibidoresproductos/entrada_salida_exhibidor.aspx?NumExhibidorProductos=" + e.Item.Cells(0).Text + "&NumEs=" + e.Item.Cells(1).Text)
        End If
    End Sub

    ''' <summary>
    ''' Runs the delete and the audit insert on one command enlisted in a single transaction. Any
    ''' failure rolls back and redirects, which ends the response, so a commit happens only when
    ''' both statements succeed.
    ''' </summary>
    Protected Sub EliminarExhibidor(ByVal key As Integer)
        'Dar de Baja un Exhibidor

        Dim cn As SqlConnection = Nothing
        Dim myTrans As SqlTransaction = Nothing
        Dim command As SqlCommand = New SqlCommand()
        Dim reader As SqlDataReader = Nothing
        Dim Sql As String = ""

        Dim Conexion As String = Application("Conexion")
        reader = Nothing
        Sql = ""

        Try
            cn = New SqlConnection(Conexion)
            cn.Open()
            ' Mark the Begining of the Transaction
            myTrans = cn.BeginTransaction("BajaEmpresa")
            ' Enlist the Command in the Transactin.
            command.Connection = cn
            ' Each statement run through this command joins the transaction, so a rollback undoes
            ' the delete as well as the insert.
            command.Transaction = myTrans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Update Details Records
        Try
            ' The row is matched on both the key and the NumEs taken from the clicked row.
            Sql = "Delete From TExhibidoresProductos Where NumExhibidorProductos = @NumExhibidorProductos and NumEs = @NumEs"
            command.Parameters.Clear()
            command.Parameters.AddWithValue("@NumExhibidorProductos", key)
            command.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            ' The timeout comes from Variables.TimeOutCommand and is set again before each
            ' statement.
            command.CommandTimeout = Variables.TimeOutCommand
            command.CommandText = Sql
            command.ExecuteNonQuery()
        Catch
            myTrans.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&ref=" + key.ToString + "&error=" + Err.Description + "&Sql=" + Sql)
        End Try

        ' Update Audit Trail
        Try
            Sql = "Insert Into TBitacora (NumUsuario, Descripcion) " + _
                   "Values (@NumUsuario, @Descripcion)"
            command.Parameters.Clear()
            ' The user number comes from the label that Page_Load filled when the permission was
            ' granted.
            command.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            command.Parameters.AddWithValue("@Descripcion", "Baja de Exhibidor Productos: " + key.ToString)
            command.CommandTimeout = Variables.TimeOutCommand
            command.CommandText = Sql
            command.ExecuteNonQuery()
        Catch
            myTrans.Rollback()
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&ref=Baja de Exhibidor Productos: " + key.ToString + "&error=" + Err.Description + "&sql=" + Sql)
        End Try

        ' Transaction Completed
        Try
            ' Committing here makes the delete and its audit record visible together.
            myTrans.Commit()
        Catch
            myTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&ref=" + key.ToString + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        ' Rebinding with the saved query removes the deleted display from the grid shown after the
        ' postback.
        DoDataBind(Session("Sql"))
    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click

        ' Creating a new display is handled entirely on another page.
        Response.Redirect("/privivan/gasolinera/configuracion/exhibidoresproductos/alta_exhibidor_productos.aspx")

    End Sub

End Class
