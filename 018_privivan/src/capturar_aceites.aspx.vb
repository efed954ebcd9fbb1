Imports System.Web.HttpContext
Imports System.Data.SqlClient
Imports system.math
Imports System.Web.UI.WebControls

Partial Class capturar_aceites
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        Try
            ' Stores the value ObtenerCadenaLID derives from the client's remote IP address in
            ' session before any other work on the request.
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables.Item("REMOTE_ADDR"))
            ' ObtenerIdentificador receives the current session identifier and the request's
            ' idenvalidar2 value, and its result replaces Session("idenvalidar"), which the
            ' permission check below then uses.
            Session("idenvalidar") = ObtenerIdentificador(Application.Item("Conexion"), Session("IDSession"), Session("idenvalidar"), Request.Item("idenvalidar2"), egAdmin.selvoto_operacion)
            ' The hidden control idenvalidar is set to the new identifier so the value is rendered
            ' with the page.
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure while building these identifiers sends the user to the configured error
            ' page with code 1100, passing the error text through QuitarCambioDeLinea first.
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description))
        End Try

        'Permisos 
        Dim Selvoto As New ClassSelvoto

        ' Permiso checks the CorteTurnoE privilege on every request, postbacks included. 0 goes to
        ' the error page, -1 means no privilege, 1 means allowed and 2 means suspended. Any other
        ' value falls through with no redirect and with the user labels left unfilled.
        Select Case Selvoto.Permiso(Application.Item("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description))
            Case -1 'Privilegios
                'Redireccionar a la pagina de Bienvenida y mandar mensaje de que no tiene privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                ' The three messages are left in session and the redirect carries mensaje=1; the
                ' suspended case below uses the same destination and flag.
                Session("mensaje2") = "Privilegio Denegado: Editar Corte de Turno"
                Session("mensaje3") = "Opcion: Corte de Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                ' Only the allowed branch fills CNumUsuario. Because Page_Load runs before click
                ' handlers, CerrarCorte reads this value as @NumUsuario on the same postback.
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2 'Esta Suspendido
                '  Debe cerrar su Sesion
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' The cut header and the dispatcher grid are loaded only on the first request. Postbacks
        ' work with what is already on the page.
        If Not Page.IsPostBack Then

            Dim Comando, rs2 As SqlClient.SqlCommand
            Dim CnSqL As SqlClient.SqlConnection = Nothing
            Comando = New SqlClient.SqlCommand
            Dim dr As SqlDataReader = Nothing
            Dim sqlstr As String = ""
            Dim ConnSqlTexto As String = Application.Item("Conexion")
            Dim i As Integer

            ' When the caller passes Mensaje=1, the user is warned that the data just captured
            ' won't appear in the simplified report and must be entered there by hand.
            If Request.Item("Mensaje") = "1" Then
                Mensaje.alert("La Informacion que acaba de Capturar no se vera Reflejada en el Reporte Simplificado ya que esa Informacion ya fue Generada con Anterioridad\n\n" + _
                              "Si desea que estos cambios se ven reflejados en el Reporte Simplificado, necesitara Capturarlo Manualmente")
            End If

            ' The cut number from the query string goes unchanged into CNumCorteTurno, which feeds
            ' the SQL parameters here and in CerrarCorte. The visible label gets an HTML-encoded
            ' copy.
            CNumCorteTurno.Text = Request.Item("NumCorteTurno")
            LNumCorteTurno.Text = Server.HtmlEncode(Request.Item("NumCorteTurno"))

            Try
                CnSqL = New SqlClient.SqlConnection(ConnSqlTexto)
                CnSqL.Open()
                Comando.Connection = CnSqL
            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description))
            End Try

            Try
                sqlstr = "Select Descripcion, Fecha = Convert(Char(16), Fecha, 21) From TCortesTurnoPC Where NumCorteTurno = @NumCorteTurno"
                ' This parameter stays on Comando and is reused by the grid query below, which
                ' also references @NumCorteTurno without adding it again.
                Comando.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = sqlstr
                dr = Comando.ExecuteReader
                ' Only the first row is used. If no cut matches, reading the columns raises an
                ' error, and the Catch closes the connection and redirects to the error page.
                dr.Read()
                LDescripcion.Text = dr.Item("Descripcion")
                LFecha.Text = dr.Item("Fecha")
                dr.Close()
            Catch
                CnSqL.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, sqlstr))
            End Try

            ' Each row is one dispatcher of this cut with their latest edit time.
            ' ProductosVendidos counts that dispatcher's detail rows whose Producto is above 3, so
            ' a dispatcher with detail products 1, 4 and 7 gets 2. Rows are ordered by
            ' SobreNombre.
            Try
                'Listar Cortes Turno
                sqlstr = "" +
"	Select NumCorteTurno, NumDespachador, Nombre, SobreNombre, FechaEdicion=Convert(Char(16), Max(FechaEdicion), 21), " +
"ProductosVendidos=(Select Count(*) From TCortesTurnoDetallesDesp as TC Where " +
"	TC.Producto > 3 and TC.NumDespachador = TCortesTurnoDetallesDesp.NumDespachador and TC.NumCorteTurno = TCortesTurnoDetallesDesp.NumCorteTurno) " +
"From TCortesTurnoDetallesDesp, TDespachadores Where " +
"	TCortesTurnoDetallesDesp.NumDespachador = TDespachadores.NumDesp and NumCorteTurno = @NumCorteTurno Group By NumCorteTurno, NumDespachador, " +
"Nombre, SobreNombre  Order By SobreNombre"
                Comando.CommandTimeout = TimeOutCommand
                Comando.CommandText = sqlstr
                dr = Comando.ExecuteReader
                DatosCortes.DataSource = dr
                DatosCortes.DataBind()
                dr.Close()
            Catch
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, sqlstr))
            Finally
                ' The Finally releases the connection opened for the header query, whether or not
                ' the grid bound.
                CnSqL.Close()
                CnSqL = Nothing
            End Try

            Dim Editando As Boolean = False
            ' Cell 6 is converted with CInt, so it must hold a whole number, and a zero paints the
            ' row silver. An empty DataGrid cell renders as &nbsp;, so a row counts as being
            ' edited only when cell 4 still has text after removing that and trimming spaces.
            For i = 0 To DatosCortes.Items.Count - 1
                If CInt(DatosCortes.Items(i).Cells(6).Text) = 0 Then
                    DatosCortes.Items(i).BackColor = Drawing.Color.Silver
                End If
                If Trim(Replace(DatosCortes.Items(i).Cells(4).Text, "&nbsp;", "")) <> "" Then
                    Editando = True
                End If
            Next i
            ' When no row has anything in cell 4, the user is warned that editing is about to
            ' begin and that the previous cut can no longer be modified.
            If Not Editando Then
                Mensaje.alert("Empezara la Edicion de este Corte de Turno, y una vez empezada esta accion no podra modificar el Corte Anterior!!!")
            End If
        End If
    End Sub

    Private Sub DatosCortes_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosCortes.ItemCommand
        ' Any command raised from a grid row opens the per-dispatcher capture page. The text of
        ' cells 0 and 1 is passed as NumCorteTurno and NumDespachador.
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/capturar_aceites_despachador.aspx?NumCorteTurno=" + e.Item.Cells(0).Text + "&NumDespachador=" + e.Item.Cells(1).Text)
    End Sub

    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_edicion_pc.aspx")
    End Sub

    Protected Sub BtnCerrarCorte_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCerrarCorte.Click
        CerrarCorte()
    End Sub

    ''' <summary>
    ''' Closes the cut through sp_CT_Cerrar, then writes a TBitacora log entry on the same
    ''' connection and command, and returns to the edit list with Mensaje=1. A failed connection
    ''' open or a failed SQL step redirects to the error page.
    ''' </summary>
    Protected Sub CerrarCorte()
        Dim CnSqL As SqlClient.SqlConnection = Nothing
        Dim Comando As New SqlClient.SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim sqlstr As String = ""
        Dim ConnSqlTexto As String = Application.Item("Conexion")
        Dim i As Integer

        Try
            CnSqL = New SqlClient.SqlConnection(ConnSqlTexto)
            CnSqL.Open()
            Comando.Connection = CnSqL
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description))
        End Try

        Try
            sqlstr = "Exec dbo.sp_CT_Cerrar @NumCorteTurno, @NumUsuario"
            Comando.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
            ' The user number comes from the CNumUsuario label set during the permission check, as
            ' text, and is passed as entered.
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = sqlstr
            Comando.ExecuteNonQuery()
        Catch
            CnSqL.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, sqlstr))
        End Try

        Try

        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, sqlstr))
        End Try

        Try
            ' The insert reuses both parameters still attached to Comando from the close call.
            ' @NumCorteTurno is a string, so for cut 125 the SQL concatenation stores "Cierre de
            ' Corte de Turno: 125".
            sqlstr = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, 'Cierre de Corte de Turno: ' + @NumCorteTurno)"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = sqlstr
            Comando.ExecuteNonQuery()
        Catch
            CnSqL.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + QuitarCambioDeLinea(Err.Description, sqlstr))
        End Try

        CnSqL.Close()
        CnSqL = Nothing
        ' The list page receives Mensaje=1 after a successful close and log entry.
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_edicion_pc.aspx?Mensaje=1")
    End Sub
End Class
