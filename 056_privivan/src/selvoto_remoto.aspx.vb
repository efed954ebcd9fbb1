Imports System.Data.SqlClient
Imports privivan

Namespace Global.remoto

    ''' <summary>
    ''' The company view of the remote portal (~/remoto/selvoto_remoto.aspx), also the base of
    ''' consulta_empresa_remoto. A company signs in with its RFC and remote access code (Bandera=1,
    ''' CRFC, CCodAccesoRem) and sees its own data read-only: general data and balances, its
    ''' departments, billing days, authorised days and hours, and authorised products.
    ''' </summary>
    Partial Public Class selvoto_remoto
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
            ' The sign-in script of the page posts the credentials back to Action with Bandera=1.
            Session("Action") = Request.Path & "?nada=0"

            If Request("Bandera") = "1" Then
                Dim modRemoto As New Global.privivan.Remoto
                modRemoto.ValidarEmpresa(Application("Conexion"), Request("CRFC"), Request("CCodAccesoRem"))
                Session("Empresa_Remoto") = modRemoto.NumEmpresa
                Session("RazonSocial") = modRemoto.RazonSocial
            End If

            'Verificar Session("Empresa_Remoto") a través de validar si es numero
            If Not IsNumeric(Session("Empresa_Remoto")) Then
                Exit Sub
            End If
            ' ValidarEmpresa gives -1 for a wrong RFC or access code.
            If CInt(Session("Empresa_Remoto")) <= 0 Then
                Exit Sub
            End If

            ' The labels, the grid and the lists keep no view state, so they are loaded on every
            ' request.
            LUsuario.Text = CStr(Session("RazonSocial"))
            LSemana1.Text = "Dias Facturación Semanal"
            LSemana2.Text = "Dias Autorizados Semanal"
            LMes1.Text = "Dias Facturación Mensual"
            LMes2.Text = "Dias Autorizados Mensual"
            LHoras1.Text = "Horas Autorizadas"

            Call DatosEmpresa(CInt(Session("Empresa_Remoto")))
            Call DatosDeptos(CInt(Session("Empresa_Remoto")))
        End Sub

        ''' <summary>
        ''' Loads the company and its authorised products.
        ''' </summary>
        Protected Sub DatosEmpresa(ByVal NumEmpresa As Integer)
            Dim Cnn As SqlConnection = Nothing
            Dim Cmd As New SqlCommand
            Dim Dr As SqlDataReader = Nothing
            Dim DA As SqlDataAdapter
            Dim DS As DataSet
            Dim SQL As String = ""
            Dim ConexionStr As String = Application("Conexion")

            Try
                Cnn = New SqlConnection(ConexionStr)
                Cnn.Open()
                Cmd.Connection = Cnn
            Catch R As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
                '## Se produjo un error con la conexión a la base.
            End Try

            Try
                SQL = "Select RazonSocial, Siglas, Direccion, Ciudad, Colonia, CodigoPostal, RFC, Telefono, Fax, CodAccesoRem, " &
                      "CreditoMaximo, Saldo, DiasCreditoFact, SaldoEnProceso, PermitirVentasCtd, DiasDeCorte, DiasDeCorteSem, " &
                      "CargaMaxPeriodo, CargaMaxpVenta, FechaCaducidad, DiasAut, DiasAutSem, HorasAut, " &
                      "Estado=isnull((Select Descripcion From TEstados Where Estado = TEmpresas.Estado), ''), " &
                      "TipoEmpresa=isnull((Select Descripcion From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa), ''), " &
                      "EstadoOper=isnull((Select Descripcion From TTEstadoOperEmpresas Where EstadoOperEmpresas = TEmpresas.EstadoOper), ''), " &
                      "SecDespCond=isnull((Select Descripcion From TTSecDespacho Where SecDespacho = TEmpresas.SecDespCond), ''), " &
                      "SecDespVehi=isnull((Select Descripcion From TTSecDespacho Where SecDespacho = TEmpresas.SecDespVehi), ''), " &
                      "TipoPeriodo=isnull((Select Descripcion From TTipoPeriodo Where TipoPeriodo = TEmpresas.TipoPeriodo), ''), " &
                      "UnidadDeSaldo=isnull((Select Descripcion From TTUnidadDeSaldo Where UnidadDeSaldo = TEmpresas.UnidadDeSaldo), ''), " &
                      "TipoSaldo=isnull((Select Descripcion From TTipoSaldo Where TipoSaldo = TEmpresas.TipoSaldo), ''), " &
                      "NumConductores=(Select Count(*) From TConductores Where NumEmpresa = TEmpresas.NumEmpresa), " &
                      "NumVehiculos=(Select Count(*) From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa) " &
                      "From TEmpresas Where NumEmpresa = @NumEmpresa"
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = SQL
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEmpresa", NumEmpresa)
                Dr = Cmd.ExecuteReader()
                ' With no row the first read below throws, and the Catch goes to the error page.
                Dr.Read()

                CRazonSocial.Text = Dr("RazonSocial").ToString.Trim
                CSiglas.Text = Dr("Siglas").ToString.Trim
                CDireccion.Text = Dr("Direccion").ToString.Trim
                CCiudad.Text = Dr("Ciudad").ToString.Trim
                CColonia.Text = Dr("Colonia").ToString.Trim
                CEstado.Text = Dr("Estado").ToString.Trim
                CCodigoPostal.Text = Dr("CodigoPostal").ToString.Trim
                CRFC.Text = Dr("RFC").ToString.Trim
                CTelefono.Text = Dr("Telefono").ToString.Trim
                CFax.Text = Dr("Fax").ToString.Trim
                CCodAccesoRem.Text = Dr("CodAccesoRem").ToString.Trim
                CCreditoMaximo.Text = FormatCurrency(NumeroONulo(Dr("CreditoMaximo")))
                CTipoEmpresa.Text = Dr("TipoEmpresa").ToString
                CSaldo.Text = FormatCurrency(NumeroONulo(Dr("Saldo")))
                CDiasCreditoFact.Text = NumeroONulo(Dr("DiasCreditoFact")).ToString
                CSaldoEnProceso.Text = FormatCurrency(NumeroONulo(Dr("SaldoEnProceso")))
                CNumConductores.Text = Dr("NumConductores").ToString & " Conductores"
                CEstadoOper.Text = Dr("EstadoOper").ToString
                CNumVehiculos.Text = Dr("NumVehiculos").ToString & " Vehiculos"
                CPermitirVentasCTD.Checked = (NumeroONulo(Dr("PermitirVentasCtd")) = 1)

                CSecDespCond.Text = Dr("SecDespCond").ToString
                CSecDespVehi.Text = Dr("SecDespVehi").ToString
                CTipoPeriodo.Text = Dr("TipoPeriodo").ToString
                CCargaMaxPeriodo.Text = FormatNumber(NumeroONulo(Dr("CargaMaxPeriodo")), 2)
                CUnidadDeSaldo.Text = Dr("UnidadDeSaldo").ToString
                CTipoSaldo.Text = Dr("TipoSaldo").ToString
                If IsDBNull(Dr("FechaCaducidad")) Then
                    CFechaCaducidad.Text = ""
                Else
                    CFechaCaducidad.Text = FormatDateTime(CDate(Dr("FechaCaducidad")), DateFormat.ShortDate)
                End If
                CCargaMaxpVenta.Text = FormatNumber(NumeroONulo(Dr("CargaMaxpVenta")), 2)

                ' Billing days: 31 day-of-month flags and 7 weekday flags, as the company edit page
                ' keeps them. DiasFacturacion records the mode: 7 weekly, 31 monthly, -1 both.
                Dim DiasDeCorte As String = Dr("DiasDeCorte").ToString
                Dim DiasDeCorteSem As String = Dr("DiasDeCorteSem").ToString
                If DiasDeCorte = "0000000000000000000000000000000" Then
                    BtnDF.Value = "Días Facturación Semanal"
                    DiasFacturacion.Text = "7"
                ElseIf DiasDeCorteSem = "0000000" Then
                    BtnDF.Value = "Días Facturación Mensual"
                    DiasFacturacion.Text = "31"
                Else
                    BtnDF.Value = "Días Facturación Semanal y Mensual"
                    DiasFacturacion.Text = "-1"
                End If
                VarDiasFacturacionSemanal.Value = DiasDeCorteSem
                VarDiasFacturacionMensual.Value = DiasDeCorte

                ' Authorised days, same layout. DiasAutorizados records the mode as above.
                Dim DiasAut As String = Dr("DiasAut").ToString
                Dim DiasAutSem As String = Dr("DiasAutSem").ToString
                If DiasAut = "0000000000000000000000000000000" Then
                    BtnDiasAutorizados.Value = "Días Autorizados Semanal"
                    DiasAutorizados.Text = "7"
                    RadioDiasAutorizados2.Checked = True
                    RadioDiasAutorizados1.Checked = False
                ElseIf DiasAutSem = "0000000" Then
                    BtnDiasAutorizados.Value = "Días Autorizados Mensual"
                    DiasAutorizados.Text = "31"
                    RadioDiasAutorizados1.Checked = True
                    RadioDiasAutorizados2.Checked = False
                Else
                    BtnDiasAutorizados.Value = "Días Autorizados Semanal y Mensual"
                    DiasAutorizados.Text = "-1"
                End If
                VarDiasAutorizadosSemanal.Value = DiasAutSem
                VarDiasAutorizadosMensual.Value = DiasAut

                Dim HorasAut As String = Dr("HorasAut").ToString
                VarHorasAutorizadas.Value = HorasAut

                ' The check boxes show the flags: S1x/M1x billing days, S2x/M2x authorised days,
                ' H1x authorised hours (one character each, "1" = marked).
                Call MarcarDias("S1", 7, DiasDeCorteSem, TodosS1, NingunoS1)
                Call MarcarDias("M1", 31, DiasDeCorte, TodosM1, NingunoM1)
                Call MarcarDias("S2", 7, DiasAutSem, TodosS2, NingunoS2)
                Call MarcarDias("M2", 31, DiasAut, TodosM2, NingunoM2)
                Call MarcarDias("H1", 24, HorasAut, TodosH1, NingunoH1)

            Catch R As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + NumEmpresa.ToString + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
                '## Error al tomar los datos de la empresa
            Finally
                If Dr IsNot Nothing Then Dr.Close()
            End Try

            Try
                ' Authorised products: TProductosAut rows of the company (TipoRegistro 'e').
                SQL = "Select Producto, RTrim(Descripcion) as Descripcion From TProductos " &
                      "Where Producto in (Select Producto From TProductosAut Where NumRegistro = @NumEmpresa and TipoRegistro = 'e')"
                DA = New SqlDataAdapter(SQL, Cnn)
                DA.SelectCommand.CommandTimeout = TimeOutCommand
                DA.SelectCommand.Parameters.AddWithValue("@NumEmpresa", NumEmpresa)
                DS = New DataSet
                DA.Fill(DS, "Productos")
                ProductosAut.DataTextField = "Descripcion"
                ProductosAut.DataValueField = "Producto"
                ProductosAut.DataSource = DS.Tables("Productos").DefaultView
                ProductosAut.DataBind()
            Catch R As Exception
                Response.Redirect(Application("PaginaError") + "?back=-2&err=166&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            Finally
                Cnn.Close()
                Cnn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Fills the departments grid (five a page) of the company.
        ''' </summary>
        Protected Sub DatosDeptos(ByVal NumEmpresa As Integer)
            Dim Cnn As SqlConnection = Nothing
            Dim DA As SqlDataAdapter
            Dim DS As DataSet
            Dim SQL As String = ""

            Try
                Cnn = New SqlConnection(CStr(Application("Conexion")))
                Cnn.Open()
            Catch R As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                SQL = "Select NumDepto, Descripcion, CodAccesoRem, " &
                      "NumConductores=(Select Count(*) From TConductores Where NumDepto = TDeptos.NumDepto), " &
                      "NumVehiculos=(Select Count(*) From TVehiculos Where NumDepto = TDeptos.NumDepto) " &
                      "From TDeptos Where NumEmpresa = @NumEmpresa Order by Descripcion"
                DA = New SqlDataAdapter(SQL, Cnn)
                DA.SelectCommand.CommandTimeout = TimeOutCommand
                DA.SelectCommand.Parameters.AddWithValue("@NumEmpresa", NumEmpresa)
                DS = New DataSet
                DA.Fill(DS, "TDeptos")
                Deptos.DataSource = DS.Tables("TDeptos").DefaultView
                ' A page past the last one (the list shrank between two requests) goes back to the
                ' first.
                If Deptos.CurrentPageIndex * Deptos.PageSize >= DS.Tables("TDeptos").Rows.Count Then
                    Deptos.CurrentPageIndex = 0
                End If
                Deptos.DataBind()
            Catch R As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1&err=165&ref=Numero de Empresa: " + NumEmpresa.ToString + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            Finally
                Cnn.Close()
                Cnn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Marks the check boxes Prefijo1 … PrefijoN from the flags in Dias, and the "all" and
        ''' "none" boxes of the group.
        ''' </summary>
        Private Sub MarcarDias(ByVal Prefijo As String, ByVal Cuantos As Integer, ByVal Dias As String,
                               ByVal Todos As HtmlInputCheckBox, ByVal Ninguno As HtmlInputCheckBox)
            Dim i As Integer
            Dim Marcados As Integer = 0
            Dim Chk As HtmlInputCheckBox
            For i = 1 To Cuantos
                Chk = TryCast(FindControl(Prefijo & i.ToString), HtmlInputCheckBox)
                If Chk IsNot Nothing Then
                    Chk.Checked = (Mid(Dias, i, 1) = "1")
                    If Chk.Checked Then Marcados += 1
                End If
            Next
            If Todos IsNot Nothing Then Todos.Checked = (Marcados = Cuantos)
            If Ninguno IsNot Nothing Then Ninguno.Checked = (Marcados = 0)
        End Sub

        ''' <summary>
        ''' A number from a column that may be NULL (NULL counts as 0).
        ''' </summary>
        Private Function NumeroONulo(ByVal Valor As Object) As Decimal
            If IsDBNull(Valor) OrElse Valor Is Nothing OrElse Not IsNumeric(Valor) Then Return 0
            Return CDec(Valor)
        End Function

        Private Sub Deptos_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles Deptos.PageIndexChanged
            ' The grid keeps no view state: Page_Load bound the first page, so the pager's link
            ' exists for this event, and the chosen page is bound here.
            Deptos.CurrentPageIndex = e.NewPageIndex
            If IsNumeric(Session("Empresa_Remoto")) AndAlso CInt(Session("Empresa_Remoto")) > 0 Then
                Call DatosDeptos(CInt(Session("Empresa_Remoto")))
            End If
        End Sub

    End Class

End Namespace
