' Lists kiosks in a data grid and lets the user open, add or delete one. Page_Load first stores an
' identifier in Session and checks permission 91 through ClassSelvoto. It redirects away unless
' that check returns 1, and on the first request it binds the kiosk query through DoDataBind. The
' grid commands read the bound cells: cells 0 and 1 build the edit link and feed EliminarKiosco.
' EliminarKiosco deletes the kiosk, clears references to it and writes a log entry in one
' transaction, then reloads this list.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Web.UI.WebControls

Partial Public Class listar_kioscos
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        '
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        'si no se ha actualizado el dominio correctamente sale
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            'validar que esta abriendo la pagina desde un lugar "seguro" ("al menos lo manda el servidor web")
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' The identifier returned by Identificador.ObtenerIdentificador is both kept in
            ' Session and written into the idenvalidar hidden field, and the permission check
            ' below reads the Session copy.
            idenvalidar.Value = Session("idenvalidar")
        Catch
            'manda llamar la pagina de error para mandar el mensaje 
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        'Valida el Permiso-------------------------------------------------------
        Dim ClsSelvoto As New ClassSelvoto                               'Objeto para validar el nivel appkiosco         
        ' Permiso returns a status code, and each branch maps it to an outcome; only 1 lets the
        ' page go on to bind the grid.
        Select Case ClsSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                ' A 0 result goes to the error page with the database and server names from
                ' Application, not to the privilege message page.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Kioscos Selvoto"
                Session("mensaje3") = "Opcion: Configuracion de estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                ' CNumUsuario keeps the user number on the page, because EliminarKiosco later
                ' reads it for the TBitacora log insert.
                LUsuario.Text = ClsSelvoto.SobreNombre
                CNumUsuario.Text = ClsSelvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        'fin de valida el Permiso-------------------------------------------------------
        If Not Page.IsPostBack Then
            Dim Sql As String = ""
            Try
                ' The Impresora column comes from a subquery that matches both NumImpresora and
                ' NumEs, so a printer is looked up only within the kiosk's own NumEs.
                Sql = "Select NumKioscoSelvoto, NumEs, Descripcion, FechaMov, Impresora=(Select Descripcion From TImpresoras Where NumImpresora = TKioscosSelvoto.NumImpresora and NumEs = TKioscosSelvoto.NumEs) From TKioscosSelvoto Order by NumKioscoSelvoto"
                DoDataBind(Sql)
            Catch ex As System.Threading.ThreadAbortException
                ' Response.Redirect inside DoDataBind ends the request by raising
                ' ThreadAbortException, and rethrowing it keeps that redirect from being caught
                ' below and replaced by a second error redirect.
                Throw
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
        End If
    End Sub

    Protected Sub DoDataBind(ByVal Sql As String)
        '
        Dim Conn As SqlConnection = Nothing
        Dim Adapter As SqlDataAdapter = Nothing
        Dim ConnectionString As String = Application("Conexion")
        'manda llamar la conexion para abrir la BD
        Try
            Conn = New SqlConnection(ConnectionString)
            Conn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Adapter = New SqlDataAdapter(Sql, Conn)
            Dim Data As New DataSet()
            ' The DataSet table is named TKioscosSelvoto so that the next line can fetch it back
            ' by that name for binding.
            Adapter.Fill(Data, "TKioscosSelvoto")
            'enlace de datos con el control datagrid
            DatosKioscosSelvoto.DataSource = Data.Tables("TKioscosSelvoto").DefaultView
            DatosKioscosSelvoto.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            'Close connection.
            Conn.Close()
            Conn = Nothing
        End Try

        ' This loop runs after binding and reads the rendered grid cells, so it depends on the
        ' grid's column layout, with a date in cell 6.
        For I As Integer = 0 To Me.DatosKioscosSelvoto.Items.Count - 1
            ' The cutoff is one month before now. A row whose cell 6 date is 10 days old is newer
            ' than the cutoff, so its cell 4 is blanked; a row that is 45 days old keeps its cell
            ' 4 text.
            If CDate(DatosKioscosSelvoto.Items(I).Cells(6).Text) > DateAdd(DateInterval.Month, -1, Now) Then
                DatosKioscosSelvoto.Items(I).Cells(4).Text = ""
            End If
        Next
    End Sub

    Private Sub DatosKioscosSelvoto_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosKioscosSelvoto.EditCommand
        ' This is a string comparison. "12" passes because "1" sorts after "0", while "0" itself
        ' fails and no redirect happens.
        If e.Item.Cells(1).Text > "0" Then
            Response.Redirect("/privivan/gasolinera/configuracion/kioscos/kiosco.aspx?NumEs=" + e.Item.Cells(0).Text + "&NumKioscoSelvoto=" + e.Item.Cells(1).Text)
        End If
    End Sub

    Private Sub DatosKioscosSelvoto_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosKioscosSelvoto.DeleteCommand
        If e.Item.Cells(0).Text > "0" Then
            ' CNumEs carries the row's NumEs to EliminarKiosco, which reads it as the @NumEs
            ' parameter. CInt turns cell 1 into the integer key.
            CNumEs.Text = e.Item.Cells(0).Text
            EliminarKiosco(CInt(e.Item.Cells(1).Text))
        End If
    End Sub

    Protected Sub EliminarKiosco(ByVal key As Integer)

        ' Create the command object.
        '
        Dim Conn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand()
        Dim ConnectionString As String = Application("Conexion")
        Dim Trans As SqlTransaction = Nothing
        Dim AdaptadorConsulta As SqlDataReader = Nothing
        Dim Sql As String = ""

        'manda llamar la conexion para abrir la BD
        Try
            Conn = New SqlConnection(ConnectionString)
            Conn.Open()
            ' One named transaction covers the delete, the TPosCarga update and the log insert, so
            ' a failure in any of them rolls all of them back.
            Trans = Conn.BeginTransaction("BajaKiosco")
            Cmd.Connection = Conn
            Cmd.Transaction = Trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '

        Try
            Sql = "Delete From TKioscosSelvoto Where NumKioscoSelvoto = @NumKioscoSelvoto and NumEs = @NumEs"
            Cmd.Parameters.Clear()
            ' Kiosks are identified by the pair NumKioscoSelvoto and NumEs, so both parameters
            ' restrict the delete to a single kiosk.
            Cmd.Parameters.AddWithValue("@NumKioscoSelvoto", key)
            Cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            Cmd.ExecuteNonQuery()
            ' This update reuses the two parameters already on Cmd and sets NumKioscoSelvoto to 0
            ' on the TPosCarga rows that pointed at the deleted kiosk.
            Cmd.CommandText = "Update TPosCarga Set NumKioscoSelvoto = 0 Where NumKioscoSelvoto = @NumKioscoSelvoto and NumEs = @NumEs"
            Cmd.ExecuteNonQuery()
        Catch
            ' On failure the transaction is undone and the connection closed before the redirect,
            ' which passes the kiosk key as ref.
            Trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=200&ref=" + key.ToString())
        End Try
        Try
            Sql = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            ' The kiosk parameters are cleared because the log insert uses different parameter
            ' names.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Cmd.Parameters.AddWithValue("@Descripcion", "Baja Kiosco Selvoto " + key.ToString())
            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = Sql
            Cmd.ExecuteNonQuery()
        Catch
            Trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=118&ref=Baja de Posicion e Carga&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try
        Try
            ' Commit happens only after both earlier blocks succeed, since each failing block
            ' redirects and so ends the request.
            Trans.Commit()
        Catch
            Trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=220&ref=" + key.ToString() + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            '' Always close and cleanup the connection.
            Conn.Close()
            Conn = Nothing
        End Try

        ' The user is sent back to this list page as a fresh request, so Page_Load rebinds the
        ' grid without the deleted kiosk.
        Response.Redirect("/privivan/gasolinera/configuracion/kioscos/listar_kioscos.aspx")

    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        ' New kiosks are created on a separate page and not in this grid.
        Response.Redirect("/privivan/gasolinera/configuracion/kioscos/alta_kiosco.aspx")
    End Sub
End Class
