Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports Microsoft.Win32



''' <summary>
''' Web page that registers a manual fuel sale to a centre from a pasted authorisation code.
''' Page_Load validates the user's identifier and permission, and on the first request loads the
''' workstation's station data into labels. Both buttons call FinalizarVenta. It checks the code's
''' trailing verifier, splits the code into fixed-width fields and checks the station against the
''' label loaded earlier. It then, inside one transaction, rejects a repeated folio, looks up the
''' centre's company, runs FinalizaVentaManualCentro and commits.
''' </summary>
Public Class ventas_manuales_centro
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region


    ''' <summary>
    ''' Runs on every request, postbacks included, so the identifier and permission checks are
    ''' repeated before any button handler runs.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Any exception from the identifier lookup is caught and sends the user to the error
            ' page with code 1100 and the exception text stripped of line breaks.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The workstation key is taken from the session ID and mirrored into a hidden field;
            ' the station query below looks it up as the TEstacionesTrabajo identifier.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim vPermiso As New ClassSelvoto
        ' Outcomes of the permission check: 0 sends to the error page with the database and server
        ' names, -1 shows a no-privilege message, 2 shows a suspended-user message, and 1 shows
        ' the user's nickname. Any other value falls through with no action.
        Select Case vPermiso.Permiso(Application("Conexion"), Session("idenvalidar"), 13)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ' The three session messages are what selvoto_operacion.aspx is sent to display
                ' through mensaje=1.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Ventas a Centros"
                Session("mensaje3") = "Opcion: Cargo y Abono a Empresa"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = vPermiso.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' The station data is loaded only on the first request. On postbacks CNumEs keeps its
        ' value, which FinalizarVenta compares against the station inside the code.
        If Not Page.IsPostBack Then
            Dim Cmd As SqlCommand
            Dim Cn As SqlConnection = Nothing
            Dim dr As SqlDataReader = Nothing
            Dim Cadena As String = ""
            Dim ConexionSeguridad As String = CType(Application("Conexion"), String)

            Cmd = New SqlCommand

            Try 'Abrimos la conexión
                Cn = New SqlConnection(ConexionSeguridad)
                Cn.Open()
                Cmd.Connection = Cn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' Finds the station that owns this workstation through the subquery. The Read
                ' result is not checked, so a missing row raises when a column is read and leads
                ' to error 19.
                Cadena = "Select NumEs, RazonSocial, Siglas, RFC From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Cadena
                Cmd.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString())
                dr = Cmd.ExecuteReader()
                dr.Read()

                CNumEs.Text = dr("NumEs")
                LRazonSocialEs.Text = dr("RazonSocial")
                LSiglasEs.Text = dr("Siglas")
                LRFCEs.Text = dr("RFC")

            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=19&ref=" + Session("adaptador") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
            Finally
                dr.Close()
                Cn.Close()
                Cn = Nothing
            End Try

            ' Before the postback, the client-side handler copies the clipboard text into
            ' CCodAut2, so the paste-and-finish button sends the code without typing it.
            BtnPegarYFinalizar.Attributes.Add("onclick", "document.forma.CCodAut2.value = window.clipboardData.getData('text');")

        End If
    End Sub

    Private Sub BtnFinalizarVenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFinalizarVenta.Click

        FinalizarVenta()

    End Sub

    ''' <summary>
    ''' Expects CCodAut2 to hold a numeric prefix, then a 45-character data block, then a 5-digit
    ''' verifier. Every failure redirects to the error page with its own code, and a successful
    ''' commit ends with an alert.
    ''' </summary>
    Protected Sub FinalizarVenta()
        Dim Linea2 As String
        Dim Verificador As String

        ' The last five characters are the verifier. Replace then removes them from the code text
        ' before the checksum is computed.
        Verificador = Right(CCodAut2.Text, 5)
        CCodAut2.Text = Replace(CCodAut2.Text, Verificador, "")
        ' The code is accepted only when the encoded remainder plus 20419 equals the verifier.
        ' Otherwise the request goes to error 1301.
        If CDbl(Codificar.CodificarCadena(Trim(CCodAut2.Text))) + 20419 = CInt(Trim(Verificador)) Then
            Dim Cmd As SqlCommand
            Dim Cn As SqlConnection = Nothing
            Dim dr As SqlDataReader = Nothing
            Dim Cadena As String
            Dim ConexionSeguridad As String
            Dim tr As SqlTransaction = Nothing
            Dim Numero1 As Double
            Dim Numero2 As String = ""
            Dim NumCentro As Integer
            Dim SaldoPesos As Double
            Dim SaldoLitros As Double
            Dim Vendedor As Integer
            Dim NumEmpresa As Integer
            Dim Fecha As Date
            Dim Fecha1 As String = ""
            Dim Linea1 As String = ""
            Dim Placas As String = ""
            Dim LitrosDescontados As Double
            Dim PesosDescontados As Double
            Dim Odometro As Integer
            Dim ClaveConsumo As Integer
            Dim FolioCR As Integer
            Dim NumEs As Integer
            Dim Bomba As Integer

            Try
                CCodAut2.Text = Trim(CCodAut2.Text)
                ' NumCentro briefly holds the prefix length, which is the code length minus the
                ' 45-character block. It is overwritten with the real centre number below.
                NumCentro = CCodAut2.Text.Length - 45
                Numero2 = Left(CCodAut2.Text, NumCentro)
                ' The prefix is five times a 12-digit number. Example: 617007510155 divided by 5
                ' gives 123401502031, which is formatted with leading zeros to "123401502031".
                Numero1 = CDbl(Numero2) / 5
                Numero2 = Numero1.ToString("000000000000")
                Linea2 = Right(CCodAut2.Text, 45)
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try


            Try
                ' Splitting the example "123401502031" gives NumEs 1234, NumCentro 015,
                ' ClaveConsumo 02, Vendedor 03 and Bomba 1.
                NumEs = CInt(Numero2.Substring(0, 4))
                NumCentro = CInt(Numero2.Substring(4, 3))
                ClaveConsumo = CInt(Numero2.Substring(7, 2))
                Vendedor = CInt(Numero2.Substring(9, 2))
                Bomba = CInt(Numero2.Substring(11, 1))
                ' The first 12 characters of Linea2 are year(4), month(2), day(2), hour(2) and
                ' minute(2). They are rebuilt as "dd-MM-yyyy HH:mm" to match the dmy date format
                ' set before the procedure call.
                Fecha1 = Linea2.Substring(6, 2) + "-" + Linea2.Substring(4, 2) + "-" + Linea2.Substring(0, 4) + " " + Linea2.Substring(8, 2) + ":" + Linea2.Substring(10, 2)
                ' The remaining positions are balance 12–16, litres 17–24, amount 25–32, odometer
                ' 33–37 and folio 38–44, which covers all 45 characters. A non-numeric field leads
                ' to error 1300.
                SaldoPesos = CDbl(Linea2.Substring(12, 5))
                LitrosDescontados = CDbl(Linea2.Substring(17, 8))
                PesosDescontados = CDbl(Linea2.Substring(25, 8))
                Odometro = CInt(Linea2.Substring(33, 5))
                FolioCR = CInt(Linea2.Substring(38, 7))
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=1300&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            ' The station encoded in the code must equal the station of this workstation loaded on
            ' the first request. Otherwise the request goes to error 1302.
            If NumEs <> CInt(CNumEs.Text) Then
                Response.Redirect(Application("PaginaError") + "?back=-1&err=1302&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End If

            Cmd = New SqlCommand
            Cn = Nothing
            tr = Nothing
            dr = Nothing
            Cadena = ""
            ConexionSeguridad = CType(Application("Conexion"), String)

            Try 'Abrimos la conexión
                Cn = New SqlConnection(ConexionSeguridad)
                Cn.Open()
                ' The folio check, company lookup and sale procedure all run on this one
                ' transaction, so any failure rolls back all of them.
                tr = Cn.BeginTransaction
                Cmd.Connection = Cn
                Cmd.Transaction = tr
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try


            Try
                ' Any existing movement with the same folio counts above zero, so each folio can
                ' be registered only once.
                Cadena = "Select Count(NumMov) As Suma From TMovs Where FolioCR = " + FolioCR.ToString()
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Cadena
                dr = Cmd.ExecuteReader()
                dr.Read()
                If dr("Suma") > 0 Then
                    dr.Close()
                    tr.Rollback()
                    ' Passing False keeps the response from ending here. The Exit Sub is therefore
                    ' what stops the sale from continuing after the rollback.
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=1306&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), False) 'ya existe el folio
                    Exit Sub
                End If
            Catch
                tr.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
            Finally
                dr.Close()
            End Try


            Try
                ' Resolves the company from the centre number decoded from the code. An unknown
                ' centre leaves no row, the read fails and the request goes to error 1303.
                Cadena = "Select NumEmpresa From TCentrosSelvoto Where NumCentro = " + NumCentro.ToString()
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Cadena
                dr = Cmd.ExecuteReader()
                dr.Read()
                NumEmpresa = dr("NumEmpresa")
            Catch
                dr.Close()
                tr.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=1303&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
            Finally
                dr.Close()
            End Try

            Try
                ' Set DateFormat dmy makes the server read the @Fecha string as day-month-year in
                ' the same batch as the procedure call.
                Cadena = "Set DateFormat dmy Exec FinalizaVentaManualCentro @NumEs, @NumEmpresa, @ClaveConsumo, @SaldoPesos, @PesosDescontados, @LitrosDescontados, @Bomba, @Vendedor, @FolioCR, @NumCentro, @Fecha, @Odometro"
                Cmd.CommandTimeout = Variables.TimeOutCommand
                Cmd.CommandText = Cadena
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEs", CNumEs.Text)
                Cmd.Parameters.AddWithValue("@NumEmpresa", NumEmpresa)
                Cmd.Parameters.AddWithValue("@ClaveConsumo", ClaveConsumo)
                Cmd.Parameters.AddWithValue("@SaldoPesos", SaldoPesos)
                Cmd.Parameters.AddWithValue("@PesosDescontados", PesosDescontados)
                Cmd.Parameters.AddWithValue("@LitrosDescontados", LitrosDescontados)
                Cmd.Parameters.AddWithValue("@Bomba", Bomba)
                Cmd.Parameters.AddWithValue("@Vendedor", Vendedor)
                Cmd.Parameters.AddWithValue("@FolioCR", FolioCR)
                Cmd.Parameters.AddWithValue("@NumCentro", NumCentro)
                Cmd.Parameters.AddWithValue("@Fecha", Fecha1)
                Cmd.Parameters.AddWithValue("@Odometro", Odometro)
                Cmd.ExecuteNonQuery()
            Catch
                tr.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=1304&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
            End Try

            Try
                ' Only this commit makes the duplicate check and the recorded sale permanent. A
                ' commit failure rolls back and leads to error 1305.
                tr.Commit()
            Catch
                tr.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=1305&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
            Finally
                Cn.Close()
                Cn = Nothing
                ' The alert call sits in the Finally block, so it runs after the connection is
                ' closed regardless of the commit outcome.
                Mensaje.alert("Venta Registrada Satisfactoriamente")
            End Try

        Else
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1301&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End If



    End Sub

    ''' <summary>
    ''' Leaves the page without touching the database.
    ''' </summary>
    Private Sub BtnCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancela.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub


    ''' <summary>
    ''' Same sale path as BtnFinalizarVenta. The difference is that the client-side onclick set in
    ''' Page_Load has already filled CCodAut2 from the clipboard.
    ''' </summary>
    Private Sub BtnPegarYFinalizar_Click(sender As Object, e As EventArgs) Handles BtnPegarYFinalizar.Click

        FinalizarVenta()

    End Sub


End Class
