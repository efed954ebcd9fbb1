' Shows one user's details, selected by the NumUsuario request value, to a viewer who holds
' permission 44. Page_Load first refreshes the validation identifier kept in session, then opens
' one SQL connection and checks the permission. It then runs two queries on a single SqlCommand
' bound to @NumUsuario: the first fills the labels and the authorized product types, the second
' fills the authorized options. Every failure redirects to the configured error page with its own
' error code. The cancel button returns to the user list, carrying the identifier and the user
' number.
Imports System.Web
Imports System.Web.Security

Imports System.Configuration.ConfigurationSettings
Imports System.Data
Imports System.Data.SqlClient

Public Class consulta_usuario
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    ''' <summary>
    ''' Receives the session identifier at the end of each load, so the cancel redirect can pass it
    ''' to the next page.
    ''' </summary>
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents CIdentificador As System.Web.UI.WebControls.Label
    Protected WithEvents CEstadoOper As System.Web.UI.WebControls.Label
    Protected WithEvents CNombre As System.Web.UI.WebControls.Label
    Protected WithEvents CSobreNombre As System.Web.UI.WebControls.Label
    Protected WithEvents LDias As System.Web.UI.WebControls.Label
    Protected WithEvents LHoras As System.Web.UI.WebControls.Label
    Protected WithEvents BtnOpcionesAutorizadas As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnTipoProdAutorizados As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnCancelar As System.Web.UI.WebControls.Button
    Protected WithEvents OpcionesAut As System.Web.UI.WebControls.ListBox
    Protected WithEvents ProductosAut As System.Web.UI.WebControls.ListBox
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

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

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier is recomputed from the previous session value and the idenvalidar2
            ' field posted by the caller; the result replaces the session value and is copied into
            ' the hidden field.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request.Item("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure while getting the identifier sends the user to the error page with code
            ' 1100 and the error description, passed through Codificar.QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Co As New SqlCommand
        Dim Conx As SqlConnection = Nothing
        Dim Reader As SqlDataReader = Nothing
        Dim instruccion As String = ""
        Dim cnx As String = Application("Conexion")

        CNumUsuario.Text = Request.Item("NumUsuario")
        ' The parameter is bound once; both queries below reuse Co, so they share this value and
        ' this connection.
        Co.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)

        '********  establece Conexion
        Try
            Conx = New SqlConnection(cnx)
            Conx.Open()
            Co.Connection = Conx
        Catch
            ' Connection failures report the database and server names from application state,
            ' under code 0.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Permiso As New ClassSelvoto

        ' 44 is the option number checked here, and it is the same number the cancel button sends
        ' back to the list. Outcomes: 0 goes to the error page; -1 (no privilege) and 2
        ' (suspended) store three messages in session and go to selvoto.asp. Only 1 shows the
        ' viewer's nickname. Any other value falls through and the page still loads.
        Select Case Permiso.Permiso(Application("Conexion"), Session("idenvalidar"), 44)
            Case 0
                Conx.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Consulta Usuario"
                Session("mensaje3") = "Opcion: Consultar Usuario"
                Conx.Close()
                Response.Redirect("/privivan/selvoto.asp" + "?mensaje=1")
            Case 1
                LUsuario.Text = Permiso.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Conx.Close()
                Response.Redirect("/privivan/selvoto.asp" + "?mensaje=1")
        End Select

        Try
            instruccion = "Select" & vbTab & "Identificador, " & _
                          "Nombre, SobreNombre, " & _
                          "TiposProductos, " & _
                          "FechaCadMovs," & _
                          " EstadoOper=(Select Descripcion From TTEstadoOper Where EstadoOper = TUsuarios.EstadoOper)" & _
                          " From TUsuarios Where NumUsuario = @NumUsuario"
            Co.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Co.CommandText = instruccion
            Reader = Co.ExecuteReader()
            ' The return value of Read is not checked, so a number with no matching row makes the
            ' column reads throw, which leads to the error 164 redirect below.
            Reader.Read()
            CIdentificador.Text = Reader("Identificador")
            CNombre.Text = Reader("Nombre")
            CSobreNombre.Text = Reader("SobreNombre")
            CEstadoOper.Text = Reader("EstadoOper")
            ' FechaCadMovs is measured from a fixed base date and split into whole days, leftover
            ' hours and leftover minutes. Example: 3 days 5 h 7 min after the base gives 3 days;
            ' 77 total hours minus 72 gives 5; 4627 total minutes minus 300 minus 4320 gives 7.
            ' That shows as "05:07".
            LDias.Text = DateDiff(DateInterval.Day, CDate("28-01-1979"), CDate(Reader("FechaCadMovs")))

            Dim Horas, Minutos As String
            Minutos = DateDiff(DateInterval.Minute, CDate("28-01-1979"), CDate(Reader("FechaCadMovs")))
            Horas = DateDiff(DateInterval.Hour, CDate("28-01-1979"), CDate(Reader("FechaCadMovs")))
            ' LDias.Text still holds only the number here; " Dias" is appended after this
            ' arithmetic, and the order matters because the label text is reused as a number.
            Horas = Horas - (LDias.Text * 24)
            Minutos = Minutos - (Horas * 60) - (LDias.Text * 1440)

            ' Pads single-digit values with a leading zero so the result reads as hh:mm.
            If Len(Horas) = 1 Then
                Horas = "0" + Horas
            End If
            If Len(Minutos) = 1 Then
                Minutos = "0" + Minutos
            End If

            LHoras.Text = Horas + ":" + Minutos + " Horas con Minutos"
            LDias.Text = LDias.Text & " Dias"

            ProductosAut.DataTextField = "Descripcion"
            ProductosAut.DataValueField = "Value"
            ' With True, TiposProductos lists only the product types flagged "1" in the user's
            ' TiposProductos string.
            ProductosAut.DataSource = TiposProductos(Reader("TiposProductos"), True)
            ProductosAut.DataBind()
            Reader.Close()

        Catch
            If Not Reader Is Nothing Then
                Reader.Close()
            End If
            Conx.Close()

            ' The error carries the user number as the reference and the failing SQL text.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=164&ref=" + CNumUsuario.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, instruccion))

        End Try


        Try
            instruccion = "Select Descripcion, Nivel From TOpciones Where Opcion in (Select Opcion From TOpcionesAut Where NumUsuario = @NumUsuario )"
            Co.CommandTimeout = Global.privivan.Variables.TimeOutCommand
            Co.CommandText = instruccion
            Reader = Co.ExecuteReader()
            While Reader.Read()
                Dim I As Integer
                Dim Aux As String = ""
                ' Each option is indented by one dot per Nivel level. For example, Nivel 2 with
                ' "Altas" becomes "..Altas". Nivel 0 adds no dots.
                For I = 1 To Reader("Nivel") Step 1
                    Aux = Aux & "."
                Next
                Aux = Aux + Reader("Descripcion")
                OpcionesAut.Items.Add(Aux)
            End While

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=172&ref=Usuario: " + CNumUsuario.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, instruccion))
        Finally
            ' Finally runs after the try block or the catch, so the reader and the connection are
            ' closed on both paths.
            Reader.Close()
            Conx.Close()
            Conx = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Turns a flag string into Value/Descripcion rows. Characters 1 to 4 stand for Productos,
    ''' Combustibles, Vales and Servicios, with values "0" to "3". When Bandera is True, positions
    ''' holding "1" are listed; when False, positions holding "0" are listed. For example, "1010"
    ''' gives Productos and Vales with True, and Combustibles and Servicios with False. Mid returns
    ''' an empty string past the end, so missing positions add no row in either mode. The rows come
    ''' back as a DataView that list controls can bind to.
    ''' </summary>
    Protected Function TiposProductos(ByVal TipoProducto As String, ByVal Bandera As Boolean) As ICollection
        Dim TProductos As New DataTable()
        Dim TP As DataColumn
        Dim row As DataRow
        TP = New DataColumn("Value", GetType(String))
        TProductos.Columns.Add(TP)
        TP = New DataColumn("Descripcion", GetType(String))
        TProductos.Columns.Add(TP)

        'Productos
        If (Mid(TipoProducto, 1, 1) = "1" And Bandera = True) Then
            row = TProductos.NewRow()
            row.Item(0) = "0"
            row.Item(1) = "Productos"
            TProductos.Rows.Add(row)
        End If

        If (Mid(TipoProducto, 1, 1) = "0" And Bandera = False) Then
            row = TProductos.NewRow()
            row.Item(0) = "0"
            row.Item(1) = "Productos"
            TProductos.Rows.Add(row)
        End If

        'Combustibles
        If (Mid(TipoProducto, 2, 1) = "1" And Bandera = True) Then
            row = TProductos.NewRow()
            row.Item(0) = "1"
            row.Item(1) = "Combustibles"
            TProductos.Rows.Add(row)
        End If

        If (Mid(TipoProducto, 2, 1) = "0" And Bandera = False) Then
            row = TProductos.NewRow()
            row.Item(0) = "1"
            row.Item(1) = "Combustibles"
            TProductos.Rows.Add(row)
        End If


        'Vales
        If (Mid(TipoProducto, 3, 1) = "1" And Bandera = True) Then
            row = TProductos.NewRow()
            row.Item(0) = "2"
            row.Item(1) = "Vales"
            TProductos.Rows.Add(row)
        End If

        If (Mid(TipoProducto, 3, 1) = "0" And Bandera = False) Then
            row = TProductos.NewRow()
            row.Item(0) = "2"
            row.Item(1) = "Vales"
            TProductos.Rows.Add(row)
        End If


        'Servicios
        If (Mid(TipoProducto, 4, 1) = "1" And Bandera = True) Then
            row = TProductos.NewRow()
            row.Item(0) = "3"
            row.Item(1) = "Servicios"
            TProductos.Rows.Add(row)
        End If

        If (Mid(TipoProducto, 4, 1) = "0" And Bandera = False) Then
            row = TProductos.NewRow()
            row.Item(0) = "3"
            row.Item(1) = "Servicios"
            TProductos.Rows.Add(row)
        End If

        Return New DataView(TProductos)
    End Function

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Sends back option 44, the current identifier from the hidden field and the displayed
        ' user number, so the list page can validate the request and keep its context.
        Response.Redirect("/privivan/usuarios/listar_usuarios.aspx" + "?opcion=44" + "&idenvalidar=" + idenvalidar.Value + "&NumUsuario=" & CNumUsuario.Text)
    End Sub

End Class
