' Lists the rows of table TTerminales in the DatosTerminalesVF grid and lets the user open, delete
' or add a terminal. Every request first rebuilds the session identifier and runs the Selvoto
' permission check, which either redirects away or fills the user labels. Only the first,
' non-postback load queries and binds the grid through DoDataBind. The grid's Edit and Delete
' commands read the terminal number from the row's first cell. Deletion goes through EliminarVF,
' which removes the row and logs it in TBitacora in one transaction, using the CNumUsuario value
' set by the permission check, and then reloads this page.
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Data.SqlClient
Imports privivan
Imports privivan.ClassSelvoto
Imports System.Drawing
Imports System.Data

Partial Class gasolinera_configuracion_vf_listar_vf
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, postbacks included, so the identity and permission checks also run
    ''' before the grid command handlers; each failure ends in Response.Redirect, which stops the
    ''' rest of the request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Introducir aquí el código de usuario para inicializar la página
        '---- doble validacion : INICIO ---
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is rebuilt from the connection, the session and the posted
            ' idenvalidar2 value, then kept both in the session and in the idenvalidar control;
            ' any exception sends the user to the error page with code 1100.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '---- doble validacion : FIN -----

        Dim Selvoto As New privivan.ClassSelvoto()
        'Bloque de Seguridad
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            ' Permiso's result picks the branch: 0 goes to the error page with the database and
            ' server names, -1 and 2 put four message lines in the session and go to the
            ' configuration page, and 1 lets the page continue; any other value falls through with
            ' no redirect.
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Terminales VF"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                ' CNumUsuario keeps the user number that EliminarVF later writes to TBitacora, and
                ' it is filled only in this branch.
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        'Fin Bloque de Seguridad

        Dim Sql As String = ""
        ' The table is queried only on the first load; after a delete, EliminarVF redirects back
        ' here as a new request, so this branch runs again and shows the current rows.
        If Not Page.IsPostBack Then
            Try
                Sql = "Select * From TTerminales Order by NumTerminal"
                DoDataBind(Sql)
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills a DataSet table named TTerminales from the given query, binds its default view to the
    ''' grid, then restyles the fifth cell (index 4) of each bound row as a status mark.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Sql As String)
        Dim Conexion As SqlConnection = Nothing
        Dim DataAdapter As SqlDataAdapter = Nothing
        Dim cadenaConexion As String = Application("Conexion")

        Try
            Conexion = New SqlConnection(cadenaConexion)
            Conexion.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            DataAdapter = New SqlDataAdapter(Sql, Conexion)

            Dim Ds = New DataSet()
            DataAdapter.Fill(Ds, "TTerminales")
            DatosTerminalesVF.DataSource = Ds.Tables("TTerminales").DefaultView
            DatosTerminalesVF.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try
        ' This runs after binding because Items holds only the rows created by DataBind; every
        ' fifth cell gets a large font and a white background, whatever its value.
        For i As Integer = 0 To DatosTerminalesVF.Items.Count - 1
            DatosTerminalesVF.Items(i).Cells(4).Font.Size = FontUnit.Large
            DatosTerminalesVF.Items(i).Cells(4).BackColor = Color.White
            ' The stored value maps to a colored mark: 0 becomes gray D, 1 green OK, 2 red X, and
            ' any other text is left unchanged.
            Select Case DatosTerminalesVF.Items(i).Cells(4).Text
                Case "0"
                    DatosTerminalesVF.Items(i).Cells(4).ForeColor = Color.Gray
                    DatosTerminalesVF.Items(i).Cells(4).Text = "D"
                Case "1"
                    DatosTerminalesVF.Items(i).Cells(4).ForeColor = Color.Green
                    DatosTerminalesVF.Items(i).Cells(4).Text = "OK"
                Case "2"
                    DatosTerminalesVF.Items(i).Cells(4).ForeColor = Color.Red
                    DatosTerminalesVF.Items(i).Cells(4).Text = "X"
            End Select
        Next
    End Sub

    Private Sub DatosTerminalesVF_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosTerminalesVF.EditCommand
        ' Cells(0) holds the terminal number, and the test is a string comparison: "7" or "12"
        ' pass, while "0" or empty text do nothing.
        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/privivan/gasolinera/configuracion/vf/terminal_vf.aspx?NumTerminal=" & e.Item.Cells(0).Text)
        End If
    End Sub

    Private Sub DatosTerminalesVF_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosTerminalesVF.DeleteCommand
        ' Uses the same cell test as the edit handler before CInt turns the text into the key.
        If e.Item.Cells(0).Text > "0" Then
            EliminarVF(CInt(e.Item.Cells(0).Text))
        End If
    End Sub

    ''' <summary>
    ''' Deletes terminal key and adds a TBitacora entry under the one transaction BajaKiosco, so the
    ''' row is removed only if the log insert also succeeds; each failure rolls back, closes the
    ''' connection and redirects with its own error code.
    ''' </summary>
    Protected Sub EliminarVF(ByVal key As Integer)
        Dim Conexion As SqlConnection = Nothing
        Dim Sql As String = ""
        Dim Comando As New SqlCommand
        Dim Trans As SqlTransaction = Nothing
        Dim cadenaConexion As String = Application("Conexion")
        Dim Rs As SqlDataReader = Nothing
        Try
            Conexion = New SqlConnection(cadenaConexion)
            Conexion.Open()
            Trans = Conexion.BeginTransaction("BajaKiosco")
            ' The command is tied to the connection and transaction once, so both statements below
            ' run inside the same transaction.
            Comando.Connection = Conexion
            Comando.Transaction = Trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Sql = "Delete From TTerminales Where NumTerminal = " & key.ToString
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&ref=" + key.ToString)
        End Try
        Try
            ' The user number is passed as a parameter, and the key goes into the description
            ' text, so key 5 gives 'Baja Terminal 5'.
            Sql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario,'Baja Terminal " & key.ToString & "')"
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=118&ref=Baja de Posicion e Carga&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' Commit is reached only when both statements succeeded, because each earlier catch
            ' block redirects and ends the request.
            Trans.Commit()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=220&ref=" + key.ToString + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try
        ' Reloading the list as a fresh request makes Page_Load rebind the grid without the
        ' deleted row.
        Response.Redirect("/privivan/gasolinera/configuracion/vf/listar_vf.aspx")
    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Response.Redirect("/privivan/gasolinera/configuracion/vf/alta_vf.aspx")
    End Sub
End Class
