' Edits the cash breakdown and description of one shift close record. Page_Load first refreshes
' the session identifier and checks the user's privilege for editing shift closes, redirecting
' when access is refused. On the first request it then reads the record named by the NumCorteTurno
' query value and fills labels and text boxes from it. The record number is kept in a control
' across postbacks. BtnRecibir_Click writes the edited fields back with a parameterized update,
' and both buttons return to the list page.
Imports System.Data.SqlClient

Partial Public Class ed_corte_turno
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        ' CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        '
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The previous session value and the posted idenvalidar2 value both go into the
            ' lookup, and the result is copied to the hidden field so the next post sends it back.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim ClassSelvoto As New ClassSelvoto

        ' The privilege check returns 0 for a database error, -1 for no privilege, 1 for access
        ' allowed and 2 for a suspended user; only case 1 lets the page go on, and any other value
        ' falls through.
        Select Case ClassSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Editar Corte de Turno"
                Session("mensaje3") = "Opcion: Corte de Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = ClassSelvoto.SobreNombre
                CNumUsuario.Text = ClassSelvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' The record is loaded only on the first request. On a postback the controls keep what the
        ' user typed, so the click handler saves the edited values and not the stored ones.
        If Not Page.IsPostBack Then

            CNumDespachador.Text = Request("NumDespachador")
            CNumCorteTurno.Text = Request("NumCorteTurno")

            Dim Cmd As New SqlCommand
            Dim Cnn As SqlConnection = Nothing
            Dim Dr As SqlDataReader = Nothing
            Dim SQL As String = ""
            Dim Conexion As String = Application("Conexion")

            ' If the connection cannot be opened, the redirect ends the request before the query
            ' below runs.
            Try
                Cnn = New SqlConnection(Conexion)
                Cnn.Open()
                Cmd.Connection = Cnn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try


                SQL = "Select FechaIni, Fecha, VentaCredito, VentaDebito, VentaContado, Dinero, Vales, Tarjeta, Otros, Descripcion, Nombre=(Select Nombre From TDespachadores Where NumDesp = TCortesTurno.NumDespachador), SobreNombre=(Select SobreNombre From TDespachadores Where NumDesp = TCortesTurno.NumDespachador), Saldo=(Select Saldo From TDespachadores Where NumDesp = TCortesTurno.NumDespachador) From TCortesTurno Where NumCorteTurno = @NumCorteTurno"
                Cmd.Parameters.AddWithValue("@NumCorteTurno", Me.CNumCorteTurno.Text)
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = SQL
                Dr = Cmd.ExecuteReader()
                ' The result of Read is not checked. If no row matches, reading the first column
                ' throws, and the Catch sends the user to the error page.
                Dr.Read()
                Me.LNombre.Text = Dr("Nombre")
                Me.LSobreNombre.Text = Dr("SobreNombre")
                Me.LSaldo.Text = FormatCurrency(Dr("Saldo"))
                Me.LFechaIni.Text = Fechas.FechaHoraMinutosSegundos(Dr("FechaIni"))
                Me.LFechaFin.Text = Fechas.FechaHoraMinutosSegundos(Dr("Fecha"))

                Me.LTotalCredito.Text = FormatCurrency(Dr("VentaCredito"))
                ' Each sale total appears twice: formatted as currency in a label, and as the raw
                ' value in a control.
                Me.CTotalCredito.Text = Dr("VentaCredito")
                Me.LTotalDebito.Text = FormatCurrency(Dr("VentaDebito"))
                Me.CTotalDebito.Text = Dr("VentaDebito")
                Me.LTotalEfectivo.Text = FormatCurrency(Dr("VentaContado"))
                Me.CTotalContado.Text = Dr("VentaContado")
                ' The companies total is credit plus debit, parsed back from the formatted labels.
                ' For example, 100 of credit and 50 of debit shows as 150 in currency format.
                Me.LTotalEmpresas.Text = FormatCurrency(CDbl(LTotalCredito.Text) + CDbl(LTotalDebito.Text))
                'Modificar --------------------------
                Me.CDinero.Text = Replace(Dr("Dinero"), ",", "")
                ' Any comma is removed from the text form of each amount, so the editable boxes
                ' hold plain numbers.
                Me.CVales.Text = Replace(Dr("Vales"), ",", "")
                Me.CTarjeta.Text = Replace(Dr("Tarjeta"), ",", "")
                Me.COtros.Text = Replace(Dr("Otros"), ",", "")

                ' The four amounts are added before conversion to text. For example, 100 cash, 20
                ' vouchers, 30 card and 0 other gives "150", which is stored in the hidden field.
                Me.CDineroAUX.Value = Replace(Dr("Dinero") + Dr("Vales") + Dr("Tarjeta") + Dr("Otros"), ",", "")

                Me.CDescripcion.Text = Trim(Dr("Descripcion"))
                Dr.Close()

            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            Finally
                ' Finally closes the connection whether the read succeeded or failed.
                Cnn.Close()
                Cnn = Nothing
            End Try

            ' Each amount box calls the page script RestaDinero on every key release.
            CDinero.Attributes.Add("onkeyup", "RestaDinero()")
            CVales.Attributes.Add("onkeyup", "RestaDinero()")
            CTarjeta.Attributes.Add("onkeyup", "RestaDinero()")
            COtros.Attributes.Add("onkeyup", "RestaDinero()")

        End If

    End Sub

    ''' <summary>
    ''' Saves the description and the four amount boxes to the record whose number was stored on
    ''' first load. The texts are passed as string parameters, so SQL Server converts them to the
    ''' column types.
    ''' </summary>
    Private Sub BtnRecibir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRecibir.Click

        Dim Cmd As New SqlCommand
        Dim Cnn As SqlConnection = Nothing
        Dim Dr As SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim Conexion As String = Application("Conexion")

        Try
            Cnn = New SqlConnection(Conexion)
            Cnn.Open()
            Cmd.Connection = Cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            SQL = "Update TCortesTurno Set Descripcion = @Descripcion, Dinero = @Dinero, Vales = @Vales, Tarjeta = @Tarjeta, Otros = @Otros Where NumCorteTurno = @NumCorteTurno"
            Cmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Cmd.Parameters.AddWithValue("@Dinero", CDinero.Text)
            Cmd.Parameters.AddWithValue("@Vales", CVales.Text)
            Cmd.Parameters.AddWithValue("@Tarjeta", CTarjeta.Text)
            Cmd.Parameters.AddWithValue("@Otros", COtros.Text)
            Cmd.Parameters.AddWithValue("@NumCorteTurno", CNumCorteTurno.Text)
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            Cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Cnn.Close()
            Cnn = Nothing
        End Try

        ' Reached only when the update did not redirect to the error page.
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_edicion.aspx")

    End Sub

    ''' <summary>
    ''' Leaves without saving, discarding any edits.
    ''' </summary>
    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click

        Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_cortes_turno_edicion.aspx")

    End Sub

End Class
