' Lets an authorized user keep the TFavoritos list of bookmarks (description, URL, display order),
' with each change logged to TBitacora. Page_Load refreshes the session identifiers, checks the
' privilege through ClassSelvoto, and shows the user and station name. On the first request it
' calls DoDataBind to fill the DatosFavoritos grid. The grid's page, edit, cancel, update and
' delete events, and the add button, each open their own connection, run their statement, log it,
' reset EditItemIndex and call DoDataBind again. CNumUsuario is filled during the privilege check
' and later read back as the user number for every log entry.
Imports System.Web.UI.WebControls

Partial Public Class favoritos_configuracion
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs before Load on every request and only invokes the empty designer stub.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Order matters: identifiers first, then the privilege check, then the station lookup, then
    ''' the first grid fill. A Response.Redirect ends the request, so a failed step stops the ones
    ''' after it.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Both session values are recomputed on every request, including post backs, before
            ' anything reads them.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CStr(Application("Conexion")), CStr(Session("IDSession")), CStr(Session("idenvalidar")), Request("idenvalidar2"), 1)
            ' Writes the refreshed identifier back into the page control named idenvalidar.
            idenvalidar.Value = Session("idenvalidar")

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Comando As SqlClient.SqlCommand
        Dim Cn As SqlClient.SqlConnection
        Dim Lector As SqlClient.SqlDataReader

        Dim Sql As String
        Dim Conexion As String
        Dim Datos As New ClassSelvoto

        With Datos

            'Verificación de Privilegios
            Select Case .Permiso(Application("Conexion"), Session("idenvalidar"), 91)

                Case 0 'Elemento No Encontrado

                    Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))

                Case -1 'Privilegio Denegado

                    Session("mensaje1") = "Usuario no tiene Privilegios"
                    Session("mensaje2") = "Privilegio Denegado: Favoritos"
                    Session("mensaje3") = "Opcion: Configuracion de Estacion"
                    Session("mensaje4") = ""
                    Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")

                Case 1 'Ok

                    ' CNumUsuario keeps this number across post backs, and the update, delete and
                    ' insert handlers log with it.
                    LUsuario.Text = .SobreNombre
                    CNumUsuario.Text = .NumUsuario

                Case 2 'Usuario Suspendido

                    Session("mensaje1") = "Usuario Suspendido"
                    Session("mensaje2") = "Pongase en Contacto con"
                    Session("mensaje3") = "el Administrador del Sistema"
                    Session("mensaje4") = ""
                    Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")

            End Select

        End With

        Cn = Nothing
        Comando = New SqlClient.SqlCommand
        Lector = Nothing

        Sql = ""
        Conexion = Application("Conexion")

        Try
            Cn = New SqlClient.SqlConnection(Conexion)
            Cn.Open()
            Comando.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' Only the first returned row is used. If no station has NumEs > 0, Read returns False
            ' and reading RazonSocial throws, so the Catch sends the user to the station creation
            ' page.
            Sql = "Select NumEs, RazonSocial From TEstaciones Where NumEs > 0"
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Lector = Comando.ExecuteReader
            Lector.Read()
            LRazonSocialES.Text = Lector("RazonSocial")
            Lector.Close()

        Catch

            ' The connection is closed before the redirect because this Try has no Finally.
            Cn.Close()
            Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")

        End Try

        ' Post backs skip this bind. Each grid event handler rebinds after changing EditItemIndex
        ' or CurrentPageIndex, so the grid shows that state.
        If Not Page.IsPostBack Then DoDataBind(False, 0)

        Cn.Close()
        Cn = Nothing

    End Sub

    ''' <summary>
    ''' Opens a separate connection, loads every favorite ordered by Orden into a DataSet table
    ''' named TFavoritos and binds its DefaultView. Which row renders in edit mode depends only on
    ''' DatosFavoritos.EditItemIndex as set by the caller, not on the arguments.
    ''' </summary>
    Protected Sub DoDataBind(ByVal Editar As Boolean, ByVal NumItemEditar As Integer)

        Dim Cn As SqlClient.SqlConnection = Nothing
        Dim Comando As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim AdaptadorSql As SqlClient.SqlDataAdapter = Nothing
        Dim DS As DataSet
        Dim Lector As SqlClient.SqlDataReader = Nothing

        Dim Conexion As String
        Dim Sql As String

        Conexion = Application("Conexion")

        Sql = ""

        'Construimos la orden SQL

        Try
            Cn = New SqlClient.SqlConnection(Conexion)
            Cn.Open()
            Comando.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' Trimming in SQL makes the grid and its edit boxes show values without surrounding
            ' padding.
            Sql = "Select NumFavorito, Descripcion = LTrim(RTrim(Descripcion)), URL = LTrim(RTrim(URL)), Orden From TFavoritos Order By Orden"
            AdaptadorSql = New SqlClient.SqlDataAdapter(Sql, Cn)
            DS = New DataSet
            AdaptadorSql.Fill(DS, "TFavoritos")
            DatosFavoritos.DataSource = DS.Tables("TFavoritos").DefaultView
            DatosFavoritos.DataBind()

        Catch

            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))

        Finally

            ' Finally also runs when the Catch redirects, so the connection is closed either way.
            Cn.Close()
            Cn = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' The page index must be set before rebinding, or the grid would render the old page.
    ''' </summary>
    Private Sub DatosFavoritos_PageIndexChanged(ByVal source As Object, ByVal e As DataGridPageChangedEventArgs) Handles DatosFavoritos.PageIndexChanged
        DatosFavoritos.CurrentPageIndex = e.NewPageIndex
        DoDataBind(False, 0)
    End Sub

    ''' <summary>
    ''' The clicked row's index becomes the edit row, so the rebind renders it with its edit
    ''' controls.
    ''' </summary>
    Private Sub DatosFavoritos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFavoritos.EditCommand
        DatosFavoritos.EditItemIndex = e.Item.ItemIndex
        DoDataBind(True, e.Item.ItemIndex)
    End Sub

    Private Sub DatosFavoritos_CancelCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFavoritos.CancelCommand
        ' An EditItemIndex of -1 means no row is in edit mode.
        DatosFavoritos.EditItemIndex = -1
        DoDataBind(False, 0)
    End Sub

    ''' <summary>
    ''' Reads the edited row's COrden2, CDescripcion2 and CURL2 text boxes, updates the favorite
    ''' identified by the first cell, then logs the change. The text boxes are read before any
    ''' rebind, while they still hold the user's input.
    ''' </summary>
    Private Sub DatosFavoritos_UpdateCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFavoritos.UpdateCommand
        '*************************************************
        'Actualiza la Información del Favorito
        '*************************************************
        Dim Cn As SqlClient.SqlConnection = Nothing
        Dim Comando As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Sql As String
        Dim NumOrden As String

        Dim Conexion As String

        Conexion = Application("Conexion")
        Sql = ""

        Try
            Cn = New SqlClient.SqlConnection(Conexion)
            Cn.Open()
            Comando.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' A blank order box is saved as "0". For example, "  " becomes "0", and " 5 " becomes "5".
        If CType(e.Item.FindControl("COrden2"), TextBox).Text.Trim = "" Then

            NumOrden = "0"

        Else

            NumOrden = CType(e.Item.FindControl("COrden2"), TextBox).Text.Trim

        End If

        Try

            Sql = "Update TFavoritos Set " &
                  "Descripcion = @Descripcion," &
                  "URL = @URL," &
                  "Orden = @Orden " &
                  "Where NumFavorito = @NumFavorito"

            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@Descripcion", Trim(CType(e.Item.FindControl("CDescripcion2"), TextBox).Text))
            Comando.Parameters.AddWithValue("@URL", Trim(CType(e.Item.FindControl("CURL2"), TextBox).Text))
            Comando.Parameters.AddWithValue("@Orden", NumOrden)
            ' The first grid cell holds the favorite's NumFavorito as displayed text and is the
            ' key of the updated row.
            Comando.Parameters.AddWithValue("@NumFavorito", e.Item.Cells(0).Text)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()

        Catch

            ' This Try has no Finally, so the connection is closed here before the redirect ends
            ' the request.
            Cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))

        End Try

        'Aquí va el Cursos de la Bitácora
        Try

            Sql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            ' The same command object is reused for the log insert, so the update's four
            ' parameters must be cleared first. Otherwise they would still be attached alongside
            ' the new ones.
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The log text combines the key and the trimmed description. For example, key 12 with
            ' "Inicio" gives "Actualizacion Favoritos: 12 Inicio".
            Comando.Parameters.AddWithValue("@Descripcion", "Actualizacion Favoritos: " & e.Item.Cells(0).Text & " " & CType(e.Item.FindControl("CDescripcion2"), TextBox).Text.Trim)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()

        Catch

            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=Actualizacion Favoritos: " & e.Item.Cells(0).Text & CType(e.Item.FindControl("CDescripcion2"), TextBox).Text.Trim & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))

        Finally

            Cn.Close()
            Cn = Nothing

        End Try

        ' Leaves edit mode and reloads the grid so the saved values appear.
        DatosFavoritos.EditItemIndex = -1
        DoDataBind(False, 0)

    End Sub

    ''' <summary>
    ''' The description label is copied into CFavorito before deletion, because the log entry is
    ''' written after the row no longer exists. CInt throws if the first cell is not a number.
    ''' </summary>
    Private Sub DatosFavoritos_DeleteCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosFavoritos.DeleteCommand
        CFavorito.Text = CType(e.Item.FindControl("LDescripcion"), Label).Text
        EliminarFavoritos(CInt(e.Item.Cells(0).Text))
    End Sub

    ''' <summary>
    ''' Deletes one favorite by its NumFavorito, logs the removal using the description already
    ''' stored in CFavorito, then rebinds with no row in edit mode.
    ''' </summary>
    Protected Sub EliminarFavoritos(ByVal key As Integer)
        '*********************************************************************************
        ' Elimina el Favorito Seleccionado
        '*********************************************************************************

        Dim Cn As SqlClient.SqlConnection = Nothing
        Dim Comando As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim Sql As String

        Dim Conexion As String

        Conexion = Application("Conexion")
        Sql = ""

        Try
            Cn = New SqlClient.SqlConnection(Conexion)
            Cn.Open()
            Comando.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' Key 7 produces "Delete TFavoritos Where NumFavorito = 7". The text comes from an
            ' Integer, so it holds only digits and an optional minus sign.
            Sql = "Delete TFavoritos Where NumFavorito = " & key.ToString
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()

        Catch

            ' Closed here because the redirect ends the request and this Try has no Finally.
            Cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))

        End Try

        'Aquí va el Cursos de la Bitácora
        Try

            Sql = "Insert Into TBitacora (NumUsuario, Descripcion) " &
                  "Values (@NumUsuario, @Descripcion)"
            ' The delete added no parameters, so Clear only guarantees the log insert starts with
            ' an empty collection.
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.Parameters.AddWithValue("@Descripcion", "Eliminacion Favoritos: " & CFavorito.Text)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()

        Catch

            ' Error code 118 is passed to the error page, and the removed favorite's description
            ' goes into ref.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Eliminacion Favoritos: " & CFavorito.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))

        Finally

            Cn.Close()
            Cn = Nothing

        End Try

        DatosFavoritos.EditItemIndex = -1
        DoDataBind(False, 0)

    End Sub

    ''' <summary>
    ''' Inserts a new favorite from the CDescripcion, CURL and COrden boxes, logs it with the
    ''' trimmed description, and rebinds. NumFavorito is not supplied, so the database must generate
    ''' it.
    ''' </summary>
    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        '************************************************************************************
        ' Graba un Nuevo Favorito
        '************************************************************************************
        Dim Cn As SqlClient.SqlConnection = Nothing
        Dim Comando As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim NumOrden As String
        Dim Lector As SqlClient.SqlDataReader = Nothing
        Dim Sql As String

        Dim Conexion As String

        Conexion = Application("Conexion")
        Sql = ""

        Try
            Cn = New SqlClient.SqlConnection(Conexion)
            Cn.Open()
            Comando.Connection = Cn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Same rule as the update: a blank order is stored as "0".
        If COrden.Text.Trim = "" Then
            NumOrden = "0"
        Else
            NumOrden = COrden.Text.Trim
        End If

        Try

            Sql = "Insert Into TFavoritos (Descripcion, URL, Orden) " &
                  "Values (@Descripcion, @URL, @Orden)"
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Comando.Parameters.AddWithValue("@URL", CURL.Text)
            ' The order is sent as the text read from the box. Any conversion to the column's type
            ' happens in the database, and a failure there lands in the Catch.
            Comando.Parameters.AddWithValue("@Orden", NumOrden)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()

        Catch

            ' The connection is closed before redirecting because no Finally covers this insert.
            Cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))

        End Try


        'Aquí va el Cursos de la Bitácora
        Try

            Sql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.Parameters.AddWithValue("@Descripcion", "Alta Favoritos: " & CDescripcion.Text.Trim)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Comando.ExecuteNonQuery()

        Catch

            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=Alta Favoritos: " & CDescripcion.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))

        Finally

            Cn.Close()
            Cn = Nothing

        End Try

        ' Clears any row left in edit mode before the grid is reloaded with the new favorite.
        DatosFavoritos.EditItemIndex = -1
        DoDataBind(False, 0)

    End Sub

    ''' <summary>
    ''' Returns to the configuration page without the mensaje query string that the denial and
    ''' suspension redirects add.
    ''' </summary>
    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub

End Class
