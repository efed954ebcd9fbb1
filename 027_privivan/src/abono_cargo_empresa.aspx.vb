Option Explicit On 
Imports System.Data.SqlTypes
Partial Class abono_cargo_empresa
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
    ''' <summary>
    ''' Runs on every request. It rebuilds the session identifier from the client address, the
    ''' previous session value and the posted idenvalidar2, then writes the result into the hidden
    ''' idenvalidar field so the next postback sends it back. Company data is loaded only on the
    ''' first GET, and BtnAceptar_Click reloads it after each movement.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The last argument of ObtenerIdentificador is 1. The returned value replaces the one
            ' passed in from Session, so each page view moves the identifier forward.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            Me.idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch
            ' Any failure while building the identifier sends the user to the error page with code
            ' 1100. Codificar.QuitarCambioDeLinea is applied to the error description before it is
            ' appended to the URL.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        If Not Page.IsPostBack Then
            Llenar_datos()
        End If
    End Sub

    ''' <summary>
    ''' Opens its own connection, checks the user's permission, then fills the labels from the
    ''' single TEmpresas row whose key is the NumEmpresa request value.
    ''' </summary>
    Private Sub Llenar_datos()
        Dim command As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim Consulta As String = ""
        Dim CadenaConn As String = Application("Conexion")
        Dim Dr As SqlClient.SqlDataReader = Nothing
        ' The value is converted before any Try. A missing or non-numeric NumEmpresa therefore
        ' raises an exception from this method instead of redirecting to the error page.
        Dim NumEmpresa As Integer = CInt(Request("NumEmpresa"))
        command = New SqlClient.SqlCommand

        Try
            Conexion = New SqlClient.SqlConnection(CadenaConn)
            Conexion.Open()
            command.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The permission check runs after the connection opens but before the query. If permission
        ' is denied, the method redirects and the query never runs.
        VerificarPermiso()
        Try
            ' NumEmpresa is already an Integer, so only its digits reach the SQL text.
            Consulta = "Select	NumEmpresa, RazonSocial, Siglas, RFC, Saldo, CreditoMaximo From TEmpresas Where NumEmpresa = " & NumEmpresa.ToString
            command.CommandTimeout = Variables.TimeOutCommand
            command.CommandText = Consulta
            Dr = command.ExecuteReader
            ' The return value of Read is not checked. When no row matches, Dr.Item throws and the
            ' Catch redirects with code 160 and the company number.
            Dr.Read()
            Me.CNumEmpresa.Text = CStr(Dr.Item("NumEmpresa"))
            Me.CRazonSocial.Text = CStr(Dr.Item("RazonSocial"))
            Me.CSiglas.Text = CStr(Dr.Item("Siglas"))
            Me.CRFC.Text = CStr(Dr.Item("RFC"))
            ' -1 tells FormatCurrency to use the regional default number of decimals. For example,
            ' 1500 becomes "$1,500.00" under a culture that uses "$" with two decimals.
            Me.CCreditoMaximo.Text = FormatCurrency(Dr.Item("CreditoMaximo"), -1)
            Me.CSaldo.Text = FormatCurrency(Dr.Item("Saldo"), -1)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + NumEmpresa.ToString + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            Conexion.Close()
            Conexion = Nothing
            If Dr IsNot Nothing Then Dr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Asks ClassSelvoto.Permiso for privilege 13. A result of 0 redirects to the database error
    ''' page. A result of -1 (no privilege) or 2 (suspended) stores four message lines in Session
    ''' for selvoto.asp and redirects there. A result of 1 shows the user's nickname and number. The
    ''' object is returned so callers can read NumUsuario.
    ''' </summary>
    Private Function VerificarPermiso() As ClassSelvoto
        Dim selvoto As ClassSelvoto = New ClassSelvoto
        Select Case selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 13)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Cargo o Abono a Empresas"
                Session("mensaje3") = "Opcion: Cargo y Abono a Empresa"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                Me.LUsuario.Text = selvoto.SobreNombre
                Me.CNumUsuario.Text = CStr(selvoto.NumUsuario)
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select
        Return selvoto
    End Function

    ''' <summary>
    ''' Validates the page, rechecks permission and finds the workstation tied to this session. It
    ''' then runs AbonoEmpresa or CargoEmpresa inside one transaction, optionally opens a printable
    ''' receipt, and reloads the company figures.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        If Not Page.IsValid Then
            Exit Sub
        End If
        Try
            ' The session ID is copied into adaptador. That value is the key used below to find
            ' the row in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            Me.adaptador.Value = CStr(Session("adaptador"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Permission is checked again on every submission. The returned NumUsuario is recorded
        ' with the movement.
        Dim selvoto As ClassSelvoto = VerificarPermiso()

        Dim command As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim Consulta As String = ""
        Dim CadenaConn As String = Application("Conexion")
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Dim trans As SqlClient.SqlTransaction = Nothing
        Dim NumEs As Integer
        Dim DescripcionEs As String = ""
        command = New SqlClient.SqlCommand

        Try
            Conexion = New SqlClient.SqlConnection(CadenaConn)
            Conexion.Open()
            trans = Conexion.BeginTransaction
            command.Connection = Conexion
            ' The command is bound to the transaction, so the lookup, the stored procedure call
            ' and the identity read all run inside it.
            command.Transaction = trans
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Consulta = "Select NumEs, Descripcion From TEstacionesTrabajo Where Identificador = @Identificador"
            command.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
            command.CommandTimeout = Variables.TimeOutCommand
            command.CommandText = Consulta
            Dr = command.ExecuteReader
            ' If no workstation matches this session, Dr.Item throws and the user is redirected
            ' with code 19.
            Dr.Read()
            NumEs = CInt(Dr.Item("NumEs"))
            DescripcionEs = Trim(CStr(Dr.Item("Descripcion")))
            Dr.Close()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=19&ref=" + Session("adaptador") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        Dim CodigoError As Integer
        Dim AccionMensaje As String = ""

        ' List value 0 selects a credit (abono) with error code 107. List value 1 selects a charge
        ' (cargo) with error code 108.
        Select Case Me.TipoMovimiento.SelectedItem.Value
            Case 0
                Consulta = "Exec AbonoEmpresa @NumEs, @NumEmpresa, @NumUsuario, @Monto, @Descripcion"
                CodigoError = 107
                AccionMensaje = "Se Completo la Transaccion de Abono a la Empresa: " & Trim(Me.CRazonSocial.Text)
            Case 1
                ' CargoEmpresa binds its arguments by name, while AbonoEmpresa binds them by
                ' position. Both use the same five parameters added below.
                Consulta = "Exec CargoEmpresa @NumEs = @NumEs, @NumEmpresa = @NumEmpresa, @NumUsuario = @NumUsuario, @Monto = @Monto, @Descripcion = @Descripcion"
                CodigoError = 108
                AccionMensaje = "Se Completo la Transaccion de Cargo a la Empresa: " & Trim(Me.CRazonSocial.Text)
        End Select

        Dim NumMovimiento As Integer

        Try
            command.Parameters.AddWithValue("@NumEs", NumEs)
            command.Parameters.AddWithValue("@NumEmpresa", Me.CNumEmpresa.Text)
            command.Parameters.AddWithValue("@NumUsuario", CStr(selvoto.NumUsuario))
            ' The amount is sent as the raw textbox text, so the database does the numeric
            ' conversion.
            command.Parameters.AddWithValue("@Monto", Me.CMonto.Text)
            command.Parameters.AddWithValue("@Descripcion", Me.CDescripcion.Text)
            command.CommandTimeout = Variables.TimeOutCommand
            command.CommandText = Consulta
            command.ExecuteNonQuery()
            Me.Mensaje.alert(AccionMensaje)

            command.CommandTimeout = Variables.TimeOutCommand
            ' The read runs on the same connection and transaction. It returns the identity value
            ' last generated there, and that value identifies the receipt to print.
            command.CommandText = "Select @@IDENTITY as ident"
            Dr = command.ExecuteReader
            Dr.Read()
            NumMovimiento = CInt(Dr.Item("ident"))

            Dr.Close()

            If Me.ChkImprimir.Checked Then
                ' The receipt page opens in a separate window. The new movement number is passed
                ' as NumMov.
                Response.Write("<script>window.open('/privivan/comunes/comprobante_cargo_abono_ticket.aspx?NumMov=" & NumMovimiento.ToString & "','ComprobanteCA','resizable=no,width=1023,height=690,left=0,top=0');</script>")
            End If
        Catch
            ' Any failure undoes the whole movement. The user is redirected with 107 or 108 and
            ' the company number.
            trans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=" + CodigoError.ToString + "&ref=" + Me.CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            ' After Rollback the transaction no longer has a Connection, so Commit runs only when
            ' nothing was rolled back.
            If trans.Connection IsNot Nothing Then trans.Commit()
            Conexion.Close()
            Conexion = Nothing
        End Try
        ' The inputs are cleared and the labels reloaded, so the displayed balance reflects the
        ' movement just applied.
        Me.CMonto.Text = ""
        Me.CDescripcion.Text = ""

        Llenar_datos()
    End Sub

    ''' <summary>
    ''' Colours the amount box by movement type, using the CSS class "Abono" for list value 0 and
    ''' "Cargo" for list value 1.
    ''' </summary>
    Private Sub TipoMovimiento_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TipoMovimiento.SelectedIndexChanged
        Select Case Me.TipoMovimiento.SelectedItem.Value
            Case 0
                Me.CMonto.CssClass = "Abono"
            Case 1
                Me.CMonto.CssClass = "Cargo"
        End Select
    End Sub
End Class
