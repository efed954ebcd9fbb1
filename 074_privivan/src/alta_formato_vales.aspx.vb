' Lets a user with the right permission create a new voucher format and choose where each voucher
' element is placed. Page_Load refreshes the session identifier and checks access through
' ClassSelvoto, and on the first request DoDataBind fills the DatosElementosVale grid from
' TElementosVale. BtnAceptar_Click then works inside one transaction. It inserts the format
' header, reads back the generated format number, adds a TPosVale row for each checked grid item,
' writes a TBitacora entry and commits. Any failing step rolls back and redirects to the error
' page with its own error code.
Imports System.Net.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Data.SqlClient

Public Class alta_formato_vales
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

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
        'Introducir aquí el código de usuario para inicializar la página

        Dim Permiso As ClassSelvoto
        Dim ValidacionPagina As Integer

        Try
            ' Rebuilds the session identifier from the stored session id, the previous value and
            ' the posted idenvalidar2 field. It then copies the result into the idenvalidar
            ' control so the next request can send it back. Any failure redirects to the error
            ' page with code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Permiso = New ClassSelvoto
        ' Asks for permission number 137 for the current identifier. The returned code picks one
        ' of the branches below, and on success the user's nickname and number are read from the
        ' same object.
        ValidacionPagina = Permiso.Permiso(Application("Conexion"), Session("idenvalidar"), 137)

        ' A value other than these four matches no case, so loading continues without a redirect.
        Select Case ValidacionPagina
            Case 0 'Existe un problema en el acceso a la base de datos
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'El usuario no tiene ingerencia en la pagina.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Administrar Vales"
                Session("mensaje3") = "Opcion: Alta Formato Vales"
                Session("mensaje4") = ""
                ' The four session messages are shown by the configuration page that mensaje=1
                ' opens.
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1 'Todo Ok
                LUsuario.Text = Permiso.SobreNombre
                ' The user number kept here is read again in BtnAceptar_Click for the log entry.
                CNumUsuario.Text = CStr(Permiso.NumUsuario)
            Case 2 'Usuario suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' The grid is bound only on the first request. This keeps the checkboxes, text boxes and
        ' lists typed by the user in the grid items that BtnAceptar_Click reads on postback.
        ' Rebinding would reset them.
        If Not Page.IsPostBack Then
            Call DoDataBind()
        End If
    End Sub

    ''' <summary>
    ''' Loads every element from TElementosVale and binds it to DatosElementosVale. A failed
    ''' connection or query redirects to the error page, with the query text passed along when the
    ''' query fails.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim CadConexion As String
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Adaptador2 As SqlDataAdapter = Nothing
        Dim DatSet As Data.DataSet
        Dim Coleccion As SqlDataReader = Nothing
        Dim ConsultaSQL As String
        Dim Comm As SqlCommand = New SqlCommand
        CadConexion = Application("Conexion")

        ConsultaSQL = ""

        Try
            Conn = New SqlConnection(CadConexion)
            Conn.Open()
            Comm.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try
            ' NumElementoVale is the first selected column, and BtnAceptar_Click takes the element
            ' number from the first cell of each grid item.
            ConsultaSQL = "Select NumElementoVale, Descripcion From TElementosVale"
            Adaptador2 = New SqlDataAdapter(ConsultaSQL, Conn)

            DatSet = New Data.DataSet
            Adaptador2.Fill(DatSet, "TElementosVale")
            DatosElementosVale.DataSource = DatSet.Tables("TElementosVale").DefaultView
            DatosElementosVale.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        Finally
            ' Runs on both success and failure, so the connection opened above is always closed.
            Conn.Close()
            Conn = Nothing
        End Try

    End Sub


    Private Sub DatosElementosFact_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Saves the new format and its element positions as a single unit. Every insert shares the
    ''' same connection and transaction, so a failure at any step rolls back the earlier inserts
    ''' before redirecting to the error page.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim CadConexion As String
        Dim Conn As SqlClient.SqlConnection = Nothing
        Dim Comm As New SqlClient.SqlCommand
        Dim PosRenglon As Integer
        Dim Coleccion As SqlDataReader = Nothing
        Dim ConsultaSQL As String
        Dim Transaccion As SqlTransaction = Nothing
        Dim i As Integer
        Dim Posicion, Columna, Renglon, Tamano, Alineacion As Integer

        CadConexion = Application("Conexion")
        ConsultaSQL = ""

        Try
            Conn = New SqlClient.SqlConnection(CadConexion)
            Conn.Open()
            Transaccion = Conn.BeginTransaction
            Comm.Connection = Conn
            Comm.Transaction = Transaccion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' An empty start field is saved as "27". The text box also shows that value if the page is
        ' displayed again.
        If CInicio.Text = "" Then
            CInicio.Text = "27"
        End If
        ConsultaSQL = "Insert Into TTFormatoVale (Descripcion, TamanoVale, Inicio) " & _
                      "values " & _
                      " (@Descripcion, @TamanoFact, @Inicio)"
        Comm.CommandTimeout = TimeOutCommand
        Comm.CommandText = ConsultaSQL
        Comm.Parameters.Clear()
        ' The text box values go in as parameters. The @TamanoFact parameter fills the TamanoVale
        ' column.
        Comm.Parameters.AddWithValue("@Descripcion", CFormatoVale.Text)
        Comm.Parameters.AddWithValue("@TamanoFact", CTamanoVale.Text)
        Comm.Parameters.AddWithValue("@Inicio", CInicio.Text)

        Try
            Comm.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=130&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        End Try

        'Obtenemos el identificador autogenerado
        'Del formato insertado para poder utilizarlo mas adelante.
        Try
            Comm.CommandTimeout = TimeOutCommand
            ' Reads the identity produced by the insert above on the same connection and
            ' transaction. The value is kept in CNumFormatoVale and then links every position row
            ' and the log entry. For example, if it returns 15, each TPosVale row gets
            ' NumFormatoVale 15.
            Comm.CommandText = "Select @@IDENTITY as ident"
            Comm.Parameters.Clear()
            Coleccion = Comm.ExecuteReader()
            Coleccion.Read()
            CNumFormatoVale.Text = Coleccion("ident")
            Coleccion.Close()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1008&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        End Try


        ' Only checked items produce a row. CInt runs on the row, column and size text, so an
        ' empty or non-numeric entry raises inside the Try, which rolls back the whole format. For
        ' example, a checked item with row 3, column 10, size 20 and alignment value 1 inserts
        ' exactly those numbers.
        For i = 0 To DatosElementosVale.Items.Count - 1
            If CType(DatosElementosVale.Items(i).FindControl("ChkAgregarElemento"), CheckBox).Checked Then
                Try
                    Renglon = CInt(CType(DatosElementosVale.Items(i).FindControl("CRenglon"), TextBox).Text)
                    Columna = CInt(CType(DatosElementosVale.Items(i).FindControl("CColumna"), TextBox).Text)
                    Tamano = CInt(CType(DatosElementosVale.Items(i).FindControl("CTamano"), TextBox).Text)
                    Alineacion = CInt(CType(DatosElementosVale.Items(i).FindControl("CAlineacion"), DropDownList).SelectedItem.Value)

                    ConsultaSQL = "Insert Into TPosVale (NumFormatoVale, NumElementoVale, Renglon, Columna, Tamano, Alineacion) " & _
                                 "values" & _
                                 " (@NumFormatoVale, @NumElementoFact, @Renglon, @Columna, @Tamano, @Alineacion)"


                    Comm.CommandTimeout = TimeOutCommand
                    Comm.CommandText = ConsultaSQL
                    Comm.Parameters.Clear()
                    Comm.Parameters.AddWithValue("@NumFormatoVale", CNumFormatoVale.Text)
                    ' The element number comes from the first cell of the item, which holds
                    ' NumElementoVale from DoDataBind.
                    Comm.Parameters.AddWithValue("@NumElementoFact", DatosElementosVale.Items(i).Cells(0).Text)
                    Comm.Parameters.AddWithValue("@Renglon", Renglon)
                    Comm.Parameters.AddWithValue("@Columna", Columna)
                    Comm.Parameters.AddWithValue("@Tamano", Tamano)
                    Comm.Parameters.AddWithValue("@Alineacion", Alineacion)
                    Comm.ExecuteNonQuery()
                Catch
                    Transaccion.Rollback()
                    Conn.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSQL))
                End Try
            End If
        Next

        Try

            ' Records who created the format. The user number comes from the hidden CNumUsuario
            ' field filled in Page_Load.
            ConsultaSQL = "Insert Into TBitacora (NumUsuario, NumFormatoFactura, Descripcion) " & _
                          "Values (@NumUsuario, @NumFormatoFactura, @Descripcion)"
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = ConsultaSQL
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comm.Parameters.AddWithValue("@NumFormatoFactura", CNumFormatoVale.Text)
            ' Left keeps at most 31 characters of the format name after the fixed prefix. A
            ' 40-character name is logged as the prefix plus its first 31 characters.
            Comm.Parameters.AddWithValue("@Descripcion", "Alta Formato Factura: " & Left(CFormatoVale.Text, 31))
            Comm.ExecuteNonQuery()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Alta de Formato de Factura: " + CFormatoVale.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        End Try


        Try
            ' Commit makes the header, positions and log entry permanent together. The Finally
            ' block then closes the connection and sends the user to the formats list.
            Transaccion.Commit()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=140&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ConsultaSQL))
        Finally
            Conn.Close()
            Conn = Nothing
            Response.Redirect("/privivan/vales/formatos/formatos.aspx")
        End Try
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Leaves without opening a connection, so nothing is saved.
        Response.Redirect("/privivan/vales/formatos/formatos.aspx")
    End Sub

End Class
