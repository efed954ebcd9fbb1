Imports System.Data.SqlClient

''' <summary>
''' Vehicle budget in the remote portal (~/remoto/vehiculosremoto/presupuesto_vehiculo_remoto.aspx
''' ?NumVehiculo=). A company signed in remotely (Session Empresa_Remoto) and one of its departments
''' (Session Depto_Remoto, from movil_depto.aspx) see a vehicle of that department: identifier,
''' state, budget type, plates, budget per period, department and available budget
''' (TVehiculos.CreditoMax, which the sales draw down). The user types a new available budget with
''' its unit and saves it; with "Imprimir Comprobante" the budget-change receipt follows.
''' </summary>
Partial Public Class presupuesto_vehiculo_remoto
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

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim NumVehiculo As Integer

        ' The vehicle comes in the query string; on a post back it is the one kept in CNumVehiculo.
        If Page.IsPostBack Then
            NumVehiculo = CInt(Val(CNumVehiculo.Text))
        Else
            NumVehiculo = CInt(Val(Request.QueryString("NumVehiculo")))
        End If
        ' The sign-in scripts and movil_depto.aspx come back to Action (the scripts add &Bandera=).
        Session("Action") = Request.Path & "?NumVehiculo=" & NumVehiculo.ToString

        If Request("Bandera") = "1" Then
            Dim modRemoto As New Remoto
            modRemoto.ValidarEmpresa(Application("Conexion"), Request("CRFC"), Request("CCodAccesoRem"))
            Session("Empresa_Remoto") = modRemoto.NumEmpresa
            Session("RazonSocial") = modRemoto.RazonSocial
        ElseIf Request("Bandera") = "2" Then
            Dim modRemoto As New Remoto
            Session("Depto_Remoto") = modRemoto.ValidarDepto(CType(Application("Conexion"), String), Request("CDepto"), Request("CCodAccesoRemDepto"))
        End If

        ' Cancel leaves the page without checking the amount.
        BtnCancelar.CausesValidation = False

        'Verificar Session("Empresa_Remoto") y Session("Depto_Remoto") a través de validar si son numeros
        ' Without them the page renders the scripts that send the user to sign in or to choose the
        ' department.
        If Not IsNumeric(Session("Empresa_Remoto")) OrElse Not IsNumeric(Session("Depto_Remoto")) Then
            Exit Sub
        End If
        If CInt(Session("Empresa_Remoto")) <= 0 OrElse CInt(Session("Depto_Remoto")) <= 0 Then
            Exit Sub
        End If

        If Not Page.IsPostBack Then
            Call Unidades()
        End If
        ' Most labels keep no view state, so the vehicle is read on every request.
        Call DatosVehiculo(NumVehiculo, Not Page.IsPostBack)
    End Sub

    ''' <summary>
    ''' Fills the unit list (TTUnidadDeSaldo).
    ''' </summary>
    Protected Sub Unidades()
        Dim Cnn As SqlConnection = Nothing
        Dim DA As SqlDataAdapter
        Dim DS As DataSet
        Dim SQL As String = ""

        Try
            Cnn = New SqlConnection(CStr(Application("Conexion")))
            Cnn.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Select UnidadDeSaldo, Descripcion From TTUnidadDeSaldo Order by UnidadDeSaldo"
            DA = New SqlDataAdapter(SQL, Cnn)
            DA.SelectCommand.CommandTimeout = TimeOutCommand
            DS = New DataSet
            DA.Fill(DS, "TTUnidadDeSaldo")
            CUnidadDeSaldo.DataTextField = "Descripcion"
            CUnidadDeSaldo.DataValueField = "UnidadDeSaldo"
            CUnidadDeSaldo.DataSource = DS.Tables("TTUnidadDeSaldo").DefaultView
            CUnidadDeSaldo.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=26&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Cnn.Close()
            Cnn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Shows the vehicle, which must belong to the session's company and department. With
    ''' Captura the amount box and the unit list take the vehicle's current budget and unit.
    ''' </summary>
    Protected Sub DatosVehiculo(ByVal NumVehiculo As Integer, ByVal Captura As Boolean)
        Dim Cnn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Dr As SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim Encontrado As Boolean = False
        Dim Unidad As String

        Try
            Cnn = New SqlConnection(CStr(Application("Conexion")))
            Cnn.Open()
            Cmd.Connection = Cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            SQL = "Select NumVehiculo, NumEmpresa, NumDepto, Identificador, Descripcion, Placas, CreditoMax, CargaMaxPeriodo, TipoSaldo, UnidadDeSaldo, " &
                  "EstadoOper=isnull((Select Descripcion From TTEstadoOperEmpresas Where EstadoOperEmpresas = TVehiculos.EstadoOper), ''), " &
                  "DescTipoSaldo=isnull((Select Descripcion From TTipoSaldo Where TipoSaldo = TVehiculos.TipoSaldo), ''), " &
                  "DescTipoPeriodo=isnull((Select Descripcion From TTipoPeriodo Where TipoPeriodo = TVehiculos.TipoPeriodo), ''), " &
                  "DescUnidadDeSaldo=isnull((Select Descripcion From TTUnidadDeSaldo Where UnidadDeSaldo = TVehiculos.UnidadDeSaldo), ''), " &
                  "Depto=isnull((Select Descripcion From TDeptos Where NumDepto = TVehiculos.NumDepto), '') " &
                  "From TVehiculos Where NumVehiculo = @NumVehiculo and NumEmpresa = @NumEmpresa and NumDepto = @NumDepto and Descripcion <> 'BORRADO.'"
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = SQL
            Cmd.Parameters.AddWithValue("@NumVehiculo", NumVehiculo)
            Cmd.Parameters.AddWithValue("@NumEmpresa", CInt(Session("Empresa_Remoto")))
            Cmd.Parameters.AddWithValue("@NumDepto", CInt(Session("Depto_Remoto")))
            Dr = Cmd.ExecuteReader()
            If Dr.Read() Then
                Encontrado = True
                Unidad = Dr("DescUnidadDeSaldo").ToString.Trim

                CNumEmpresa.Text = Dr("NumEmpresa").ToString
                CNumVehiculo.Text = Dr("NumVehiculo").ToString
                CNumDepto.Text = Dr("NumDepto").ToString
                CTipoSaldo.Text = Dr("TipoSaldo").ToString

                LUsuario.Text = CStr(Session("RazonSocial"))
                LIdentificador.Text = Dr("Identificador").ToString
                LEstadoOper.Text = Dr("EstadoOper").ToString
                LDescripcion.Text = Dr("Descripcion").ToString
                LTipoSaldo.Text = Dr("DescTipoSaldo").ToString
                LPlacas.Text = Dr("Placas").ToString
                LDepto.Text = Dr("Depto").ToString

                ' Budget per period; a vehicle without one shows "No Aplica".
                If Numero(Dr("CargaMaxPeriodo")) > 0 Then
                    LPresupuesto.Text = FormatNumber(Numero(Dr("CargaMaxPeriodo")), 2) & " " & Unidad & " " & Dr("DescTipoPeriodo").ToString
                    LPresupuesto.Visible = True
                    NoAplica.Visible = False
                Else
                    LPresupuesto.Text = ""
                    LPresupuesto.Visible = False
                    NoAplica.Visible = True
                End If

                ' Available budget.
                LCreditoMax.Text = FormatNumber(Numero(Dr("CreditoMax")), 2) & " " & Unidad
                LDisponible1.Text = "Cambiar Presupuesto Disponible"
                LDisponible2.Text = "Nuevo Presupuesto Disponible:"
                LUnidadDeSaldo.Text = Left(Unidad, 1)

                If Captura Then
                    CPresupuestoManual.Text = Numero(Dr("CreditoMax")).ToString("0.00", System.Globalization.CultureInfo.CurrentCulture)
                    CUnidadDeSaldo.SelectedIndex = CUnidadDeSaldo.Items.IndexOf(CUnidadDeSaldo.Items.FindByValue(Dr("UnidadDeSaldo").ToString))
                End If
            End If
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=33&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            '## Problema al leer la tabla TVehiculos
        Finally
            If Dr IsNot Nothing Then Dr.Close()
            Cnn.Close()
            Cnn = Nothing
        End Try

        ' An unknown vehicle, or one of another company or department.
        If Not Encontrado Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=162&ref=" + NumVehiculo.ToString)
        End If
    End Sub

    ''' <summary>
    ''' A number from a column that may be NULL (NULL counts as 0).
    ''' </summary>
    Private Function Numero(ByVal Valor As Object) As Decimal
        If Valor Is Nothing OrElse IsDBNull(Valor) OrElse Not IsNumeric(Valor) Then Return 0
        Return CDec(Valor)
    End Function

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim Cnn As SqlConnection = Nothing
        Dim Cmd As New SqlCommand
        Dim Trans As SqlTransaction = Nothing
        Dim SQL As String = ""
        Dim NumVehiculo As Integer
        Dim Presupuesto As Decimal
        Dim PresupuestoAnt As Decimal
        Dim Cambiados As Integer

        ' The required and range validators check the amount (also on the client).
        If Not Page.IsValid Then Exit Sub
        If Not IsNumeric(Session("Empresa_Remoto")) OrElse Not IsNumeric(Session("Depto_Remoto")) Then Exit Sub
        If CInt(Session("Empresa_Remoto")) <= 0 OrElse CInt(Session("Depto_Remoto")) <= 0 Then Exit Sub
        If Not IsNumeric(CPresupuestoManual.Text) Then Exit Sub

        NumVehiculo = CInt(Val(CNumVehiculo.Text))
        Presupuesto = CDec(CPresupuestoManual.Text)

        Try
            Cnn = New SqlConnection(CStr(Application("Conexion")))
            Cnn.Open()
            Cmd.Connection = Cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Trans = Cnn.BeginTransaction()
            Cmd.Transaction = Trans
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.Parameters.AddWithValue("@NumVehiculo", NumVehiculo)
            Cmd.Parameters.AddWithValue("@NumEmpresa", CInt(Session("Empresa_Remoto")))
            Cmd.Parameters.AddWithValue("@NumDepto", CInt(Session("Depto_Remoto")))

            SQL = "Select CreditoMax From TVehiculos Where NumVehiculo = @NumVehiculo and NumEmpresa = @NumEmpresa and NumDepto = @NumDepto"
            Cmd.CommandText = SQL
            PresupuestoAnt = Numero(Cmd.ExecuteScalar())

            SQL = "Update TVehiculos Set CreditoMax = @Presupuesto, UnidadDeSaldo = @UnidadDeSaldo " &
                  "Where NumVehiculo = @NumVehiculo and NumEmpresa = @NumEmpresa and NumDepto = @NumDepto"
            Cmd.CommandText = SQL
            Cmd.Parameters.AddWithValue("@Presupuesto", Presupuesto)
            Cmd.Parameters.AddWithValue("@UnidadDeSaldo", CInt(Val(CUnidadDeSaldo.SelectedValue)))
            Cambiados = Cmd.ExecuteNonQuery()

            If Cambiados > 0 Then
                SQL = "Insert Into TBitacora (NumEmpresa, NumDepto, NumVehiculo, Descripcion) Values (@NumEmpresa, @NumDepto, @NumVehiculo, @Descripcion)"
                Cmd.CommandText = SQL
                Cmd.Parameters.AddWithValue("@Descripcion", Left("Presupuesto Vehiculo Remoto: " & FormatNumber(PresupuestoAnt, 2) & " a " & FormatNumber(Presupuesto, 2), 100))
                Cmd.ExecuteNonQuery()
            End If

            Trans.Commit()
        Catch
            Try
                If Trans IsNot Nothing Then Trans.Rollback()
            Catch
            End Try
            Response.Redirect(Application("PaginaError") + "?back=-1&err=242&ref=" + NumVehiculo.ToString + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            '## No se pudo Modificar el Vehiculo
        Finally
            Cnn.Close()
            Cnn = Nothing
        End Try

        If Cambiados = 0 Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=162&ref=" + NumVehiculo.ToString)
        End If

        If ChkImprimir.Checked Then
            ' The receipt prints and goes back to Session("URL").
            Session("URL") = Request.Path & "?NumVehiculo=" & NumVehiculo.ToString
            Response.Redirect("/privivan/comunes/comprobante_presupuesto.aspx?Tipo=2&NumEmpresa=" & CInt(Session("Empresa_Remoto")).ToString &
                              "&NumVehiculo=" & NumVehiculo.ToString &
                              "&PresupuestoAnt=" & HttpUtility.UrlEncode(PresupuestoAnt.ToString(System.Globalization.CultureInfo.InvariantCulture)) &
                              "&Presupuesto=" & HttpUtility.UrlEncode(Presupuesto.ToString(System.Globalization.CultureInfo.InvariantCulture)))
        End If

        ' Shows the saved budget.
        Call DatosVehiculo(NumVehiculo, True)
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/remoto/selvoto_remoto.aspx")
    End Sub

End Class
