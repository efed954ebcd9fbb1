' Loads the edit form for one company (empresa) on an ASP.NET page. Page_Load first refreshes the
' session identifier and checks the user's permission, redirecting away on any failure or denial.
' On the first request only, it opens one SQL connection, fills a single DataSet through one
' reused SqlDataAdapter to bind the lookup lists, then reads the company row with a SqlDataReader
' into the form controls. After the reader is closed, it binds the department, magnetic-band and
' product lists. Every query failure redirects to the error page with its own err code, and the
' outer Finally closes the connection on every path.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports msgBox.Mensaje
Imports msgBox.MsgBoxStateButton
Imports msgBox.MsgBoxStateImage


Partial Public Class modifica_empresa
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Runs on every request, including postbacks, so the identifier refresh and the permission
    ''' check happen before any data is loaded. Response.Redirect(String) ends the response, so no
    ''' statement after a redirect runs in that request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' Both values are stored in Session before idenvalidar is copied into the hidden
            ' field, so the page renders the value the session now holds.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure in the three lines above lands here with err=1100, and Err.Description
            ' goes through Codificar.QuitarCambioDeLinea before it is put in the query string.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Validar Privilegios.
        Dim mAdmin As New ClassSelvoto
        ' Permiso is asked about privilege 12 and returns a code. A code other than 0, -1, 1 or 2
        ' matches no Case, so the page goes on loading with LUsuario and CNumUsuario left unset.
        Select Case mAdmin.Permiso(Application("Conexion"), Session("idenvalidar"), 12)
            Case 0 'Error
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'No tiene Privilegios
                ' The four message slots are all overwritten, including mensaje4 with an empty
                ' string, so nothing left from an earlier message shows on selvoto.asp.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Modificar Empresa"
                Session("mensaje3") = "Opcion: " & "Editar Empresa"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1 'Super Usuario / Crear o Editar Empresa
                ' SobreNombre and NumUsuario are read from the same ClassSelvoto instance after
                ' Permiso has returned 1.
                LUsuario.Text = mAdmin.SobreNombre
                CNumUsuario.Text = mAdmin.NumUsuario
            Case 2 'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        ' Lists and fields are filled only on the first request. On postbacks the controls keep
        ' the values they restored from view state, including anything the user has edited.
        If Page.IsPostBack = False Then
            Dim CadConex As String
            Dim ConexSQL As SqlConnection = Nothing
            Dim Cmd As New SqlCommand
            Dim ConsRegEmpresa As SqlDataReader = Nothing
            Dim DA As SqlDataAdapter = Nothing
            Dim DS As DataSet = Nothing
            Dim i As Integer
            Dim Consulta As String = ""

            CadConex = Application("Conexion")

            ' This outer Try has no Catch. It exists so that its Finally closes the connection
            ' whether the block ends normally, through a redirect or through an exception.
            Try

            Try
                ConexSQL = New SqlConnection(CadConex)
                ConexSQL.Open()
                Cmd.Connection = ConexSQL
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            'Obtener Estados y Tipos de Empresa
            Try
                Consulta = "Select * From TEstados"
                ' The adapter is built once, on the open connection. Each later block only swaps
                ' SelectCommand.CommandText and fills another named table of the same DataSet, so
                ' every table name passed to Fill must be distinct.
                DA = New SqlDataAdapter(Consulta, ConexSQL)

                DS = New DataSet
                DA.Fill(DS, "TEstados")
                CEstado.DataTextField = "Descripcion"
                CEstado.DataValueField = "Estado"
                CEstado.DataSource = DS.Tables("TEstados").DefaultView
                CEstado.DataBind()
                ' The blank item is inserted after DataBind, so it stays at index 0 even after the
                ' bound rows are replaced. When the stored Estado matches no item, IndexOf returns
                ' -1 and the selection is cleared, so the list shows this blank first item.
                CEstado.Items.Insert(0, " ")
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=20&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            Try
                Consulta = "Select * From TTipoEmpresa"
                DA.SelectCommand.CommandText = Consulta
                ' If the first block failed, the redirect has already ended the request, so DA is
                ' never Nothing when this block runs.
                DA.Fill(DS, "TTipoEmpresa")
                CTipoEmpresa.DataTextField = "Descripcion"
                CTipoEmpresa.DataValueField = "TipoEmpresa"
                CTipoEmpresa.DataSource = DS.Tables("TTipoEmpresa").DefaultView
                CTipoEmpresa.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=21&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            Try
                Consulta = "Select * From TTEstadoOperEmpresas Order by EstadoOperEmpresas desc"
                DA.SelectCommand.CommandText = Consulta
                DA.Fill(DS, "TTEstadoOper")
                CEstadoOper.DataTextField = "Descripcion"
                CEstadoOper.DataValueField = "EstadoOperEmpresas"
                CEstadoOper.DataSource = DS.Tables("TTEstadoOper").DefaultView
                CEstadoOper.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=22&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            'TTPago
            Try
                Consulta = "Select * From TTPago Order by Descripcion"
                DA.SelectCommand.CommandText = Consulta
                DA.Fill(DS, "TTPago")
                CTipoPago.DataSource = DS.Tables("TTPago").DefaultView
                CTipoPago.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Err.Description & "&sql=" & Consulta)
            End Try

            Try
                Consulta = "Select * From TTSecDespacho Where Descripcion like 'CONDUCTOR%'"
                DA.SelectCommand.CommandText = Consulta
                DA.Fill(DS, "TTSecDespachoCon")
                CSecDespCond.DataTextField = "Descripcion"
                CSecDespCond.DataValueField = "SecDespacho"
                CSecDespCond.DataSource = DS.Tables("TTSecDespachoCon").DefaultView
                CSecDespCond.DataBind()
                ' The second row becomes the default selection. With fewer than two matching rows,
                ' setting SelectedIndex to 1 throws an out-of-range error and the Catch redirects.
                ' The company row read below replaces this default.
                CSecDespCond.SelectedIndex = 1
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=23&ref=Secuencia de Despacho en Conductores&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            Try
                Consulta = "Select * From TTSecDespacho Where Descripcion like 'VEHIC%'"
                DA.SelectCommand.CommandText = Consulta
                DA.Fill(DS, "TTSecDespachoVeh")
                CSecDespVehi.DataTextField = "Descripcion"
                CSecDespVehi.DataValueField = "SecDespacho"
                CSecDespVehi.DataSource = DS.Tables("TTSecDespachoVeh").DefaultView
                CSecDespVehi.DataBind()
                CSecDespVehi.SelectedIndex = 1
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=23&ref=Secuencia de Despacho en Conductores&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            Try
                Consulta = "Select * From TTipoPeriodo"
                DA.SelectCommand.CommandText = Consulta
                DA.Fill(DS, "TTipoPeriodo")
                CTipoPeriodo.DataTextField = "Descripcion"
                CTipoPeriodo.DataValueField = "TipoPeriodo"
                CTipoPeriodo.DataSource = DS.Tables("TTipoPeriodo").DefaultView
                CTipoPeriodo.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=25&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            Try
                Consulta = "Select * From TTUnidadDeSaldo"
                DA.SelectCommand.CommandText = Consulta
                DA.Fill(DS, "TTUnidadDeSaldo")
                CUnidadDeSaldo.DataTextField = "Descripcion"
                CUnidadDeSaldo.DataValueField = "UnidadDeSaldo"
                CUnidadDeSaldo.DataSource = DS.Tables("TTUnidadDeSaldo").DefaultView
                CUnidadDeSaldo.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=26&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            Try
                Consulta = "Select * From TTipoSaldo"
                DA.SelectCommand.CommandText = Consulta
                DA.Fill(DS, "TTipoSaldo")
                CTipoSaldo.DataTextField = "Descripcion"
                CTipoSaldo.DataValueField = "TipoSaldo"
                CTipoSaldo.DataSource = DS.Tables("TTipoSaldo").DefaultView
                CTipoSaldo.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=27&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            LSemana1.Text = "Dias Facturación Semanal"
            LSemana2.Text = "Dias Autorizados Semanal"
            LMes1.Text = "Dias Facturación Mensual"
            LMes2.Text = "Dias Autorizados Mensual"
            LHoras1.Text = "Horas Autorizadas"

            ' CInt turns a missing parameter into 0, so no row is read. A non-numeric value throws
            ' outside any inner Catch, and only the outer Finally runs. A value such as "7"
            ' becomes 7, and only that integer text goes into the SQL built below.
            Dim NumEmpresa As Integer = CInt(Request("NumEmpresa"))

            Try
                'Obtener los Datos de TEmpresas
                Cmd.Connection = ConexSQL
                Consulta = "Select NumEmpresa, RazonSocial, Siglas, Direccion, Ciudad, Estado, Colonia, " & _
                  "CodigoPostal, RFC, CURP, Telefono, Fax, CodAccesoRem, SecDespCond, SecDespVehi, CreditoMaximo, " & _
                  "TipoEmpresa, EstadoOper, Saldo, DiasCreditoFact, SaldoEnProceso, PermitirVentasCTD, DiasDeCorte, " & _
                  "DiasDeCorteSem, CargaMaxPeriodo, TipoPeriodo, UnidadDeSaldo, TipoSaldo, FechaCaducidad, CargaMaxpVenta, " & _
                  "DiasAutSem, DiasAut, HorasAut, NumFactVencidas, NumeroCuenta, " & _
                  "Definible1 = isnull(Definible1, '') ,  Definible2 = isnull(Definible2, ''), " & _
                  "Definible3 = isnull(Definible3, ''), " & _
                  "Opciones, OpcionesCond, OpcionesVehi, Email, TipoPagoDefault, NumCtaPagoDefault " & _
                  " From TEmpresas Where NumEmpresa = " & NumEmpresa.ToString
                ' The reader uses the SqlCommand, not the adapter, so the timeout from
                ' Variables.TimeOutCommand applies to this query only.
                Cmd.CommandTimeout = Global.privivan.Variables.TimeOutCommand
                Cmd.CommandText = Consulta
                ConsRegEmpresa = Cmd.ExecuteReader()
                ' The result of Read is not checked. When no row exists, the first column access
                ' throws and the Catch with err=160 handles it.
                ConsRegEmpresa.Read()

                ' Columns read through Trim, CStr or Left raise a cast error if the value is NULL,
                ' which also ends in the err=160 redirect. The Definible columns are wrapped in
                ' isnull in the query, and Email is read with ToString, which turns DBNull into an
                ' empty string.
                CNumEmpresa.Text = CStr(ConsRegEmpresa("NumEmpresa"))
                CRazonSocial.Text = Trim(ConsRegEmpresa("RazonSocial"))
                CSiglas.Text = Trim(ConsRegEmpresa("Siglas"))
                CDireccion.Text = Trim(ConsRegEmpresa("Direccion"))
                CCiudad.Text = Trim(ConsRegEmpresa("Ciudad"))
                ' FindByValue returns Nothing when no item has the stored value. IndexOf(Nothing)
                ' then gives -1, which clears the selection rather than throwing.
                CEstado.SelectedIndex = CEstado.Items.IndexOf(CEstado.Items.FindByValue(ConsRegEmpresa("Estado")))
                CColonia.Text = Trim(ConsRegEmpresa("Colonia"))
                CCodigoPostal.Text = Trim(ConsRegEmpresa("CodigoPostal"))
                ' RFC is split between two text boxes: its first 13 characters and its last 5. An
                ' 18-character value divides cleanly. A 13-character value puts the whole value in
                ' CRFC and repeats its last 5 characters in CRFC2.
                CRFC.Text = Trim(Left(ConsRegEmpresa("RFC"), 13)).Trim
                CRFC2.Text = Trim(Right(ConsRegEmpresa("RFC"), 5)).Trim
                CCURP.Text = Trim(ConsRegEmpresa("CURP"))
                CTelefono.Text = Trim(ConsRegEmpresa("Telefono"))
                CFax.Text = Trim(ConsRegEmpresa("Fax"))
                CCodAccesoRem.Text = Trim(ConsRegEmpresa("CodAccesoRem"))
                CSecDespCond.SelectedIndex = CSecDespCond.Items.IndexOf(CSecDespCond.Items.FindByValue(ConsRegEmpresa("SecDespCond")))
                CSecDespVehi.SelectedIndex = CSecDespVehi.Items.IndexOf(CSecDespVehi.Items.FindByValue(ConsRegEmpresa("SecDespVehi")))
                CCreditoMaximo.Text = CStr(ConsRegEmpresa("CreditoMaximo"))
                CTipoEmpresa.SelectedIndex = CTipoEmpresa.Items.IndexOf(CTipoEmpresa.Items.FindByValue(ConsRegEmpresa("TipoEmpresa")))
                ' These hidden fields carry the stored TipoEmpresa and Saldo with the rendered
                ' page. Math.Round rounds to two decimals with midpoints going to even by default,
                ' so 10.125 becomes 10.12.
                hdnTipoEmpresa.Value = ConsRegEmpresa("TipoEmpresa")
                hdnSaldo.Value = CStr(Math.Round(ConsRegEmpresa("Saldo"), 2))
                CEstadoOper.SelectedIndex = CEstadoOper.Items.IndexOf(CEstadoOper.Items.FindByValue(ConsRegEmpresa("EstadoOper")))
                CEmail.Text = ConsRegEmpresa("email").ToString().Trim()
                txtNumCtaPago.Text = Trim(ConsRegEmpresa("NumCtaPagoDefault"))
                CTipoPago.SelectedIndex = CTipoPago.Items.IndexOf(CTipoPago.Items.FindByValue(CStr(ConsRegEmpresa("TipoPagoDefault"))))
                ' Only this column has its own fallback. Any failure converting DiasCreditoFact
                ' shows 0 instead of sending the user to the error page.
                Try
                    CDiasCreditoFact.Text = CStr(ConsRegEmpresa("DiasCreditoFact"))
                Catch
                    CDiasCreditoFact.Text = "0"
                End Try

                CNumFactVencidas.Text = CStr(ConsRegEmpresa("NumFactVencidas"))
                CCargaMaxPeriodo.Text = CStr(ConsRegEmpresa("CargaMaxPeriodo"))
                CTipoPeriodo.SelectedIndex = CTipoPeriodo.Items.IndexOf(CTipoPeriodo.Items.FindByValue(ConsRegEmpresa("TipoPeriodo")))
                CUnidadDeSaldo.SelectedIndex = CUnidadDeSaldo.Items.IndexOf(CUnidadDeSaldo.Items.FindByValue(ConsRegEmpresa("UnidadDeSaldo")))
                CTipoSaldo.SelectedIndex = CTipoSaldo.Items.IndexOf(CTipoSaldo.Items.FindByValue(CStr(ConsRegEmpresa("TipoSaldo"))))
                ' ShortDate formatting follows the server's current culture, so the text in this
                ' field depends on that culture.
                CFechaCaducidad.Value = FormatDateTime(CDate(ConsRegEmpresa("FechaCaducidad")), DateFormat.ShortDate)
                CCargaMaxpVenta.Text = CStr(ConsRegEmpresa("CargaMaxpVenta"))
                CNumeroCuenta.Text = Trim(ConsRegEmpresa("NumeroCuenta"))
                CDefinible1.Text = Trim(ConsRegEmpresa("Definible1"))
                CDefinible2.Text = Trim(ConsRegEmpresa("Definible2"))
                CDefinible3.Text = Trim(ConsRegEmpresa("Definible3"))
                ' The checkbox is only ever set here, never cleared. Any value other than 1 leaves
                ' it as the markup defines it.
                If ConsRegEmpresa("PermitirVentasCTD") = 1 Then
                    CPermitirVentasCTD.Checked = True
                End If
                ' The all-zero 31-character monthly string selects weekly mode, and the all-zero
                ' 7-character weekly string selects monthly mode. Any other pair means both are in
                ' use. If both strings are all zeros, the first branch wins and the mode is
                ' weekly. In the mixed branch neither radio button is set.
                If ConsRegEmpresa("DiasDeCorte") = "0000000000000000000000000000000" Then
                    BtnDiasFacturacion.Value = "Días Facturación Semanal"
                    VarDiasFacturacionSemanal.Value = CStr(ConsRegEmpresa("DiasDeCorteSem"))
                    VarDiasFacturacionMensual.Value = "0000000000000000000000000000000"
                    RadioDiasFacturacion2.Checked = True
                ElseIf ConsRegEmpresa("DiasDeCorteSem") = "0000000" Then
                    BtnDiasFacturacion.Value = "Días Facturación Mensual"
                    VarDiasFacturacionMensual.Value = CStr(ConsRegEmpresa("DiasDeCorte"))
                    VarDiasFacturacionSemanal.Value = "0000000"
                    RadioDiasFacturacion1.Checked = True
                Else
                    BtnDiasFacturacion.Value = "Días Facturación Semanal y Mensual"
                    VarDiasFacturacionSemanal.Value = CStr(ConsRegEmpresa("DiasDeCorteSem"))
                    VarDiasFacturacionMensual.Value = CStr(ConsRegEmpresa("DiasDeCorte"))
                End If

                ' Follows the same three-way rule as billing days. DiasAutorizados also receives 7
                ' for weekly, 31 for monthly and -1 for both, matching the lengths of the two zero
                ' strings. Only the monthly branch explicitly unchecks RadioDiasAutorizados2.
                If ConsRegEmpresa("DiasAut") = "0000000000000000000000000000000" Then
                    BtnDiasAutorizados.Value = "Días Autorizados Semanal"
                    DiasAutorizados.Text = "7"
                    VarDiasAutorizadosSemanal.Value = CStr(ConsRegEmpresa("DiasAutSem"))
                    VarDiasAutorizadosMensual.Value = "0000000000000000000000000000000"
                    RadioDiasAutorizados2.Checked = True
                ElseIf ConsRegEmpresa("DiasAutSem") = "0000000" Then
                    BtnDiasAutorizados.Value = "Días Autorizados Mensual"
                    DiasAutorizados.Text = "31"
                    VarDiasAutorizadosMensual.Value = CStr(ConsRegEmpresa("DiasAut"))
                    VarDiasAutorizadosSemanal.Value = "0000000"
                    RadioDiasAutorizados1.Checked = True
                    RadioDiasAutorizados2.Checked = False
                Else
                    BtnDiasAutorizados.Value = "Días Autorizados Semanal y Mensual"
                    DiasAutorizados.Text = "-1"
                    VarDiasAutorizadosSemanal.Value = CStr(ConsRegEmpresa("DiasAutSem"))
                    VarDiasAutorizadosMensual.Value = CStr(ConsRegEmpresa("DiasAut"))
                End If

                ' These handlers call page script by name (ver, QuitarTodos,
                ' cambiar_dias_autorizados) and reach the button through document.forma. Renaming
                ' the form or those functions breaks these strings silently.
                RadioDiasAutorizados1.Attributes("onclick") = "document.forma.BtnDiasAutorizados.value = 'Dias Autorizados Mensual';ver('T2',8);QuitarTodos(2);"
                RadioDiasAutorizados2.Attributes("onclick") = "document.forma.BtnDiasAutorizados.value = 'Dias Autorizados Semanal';ver('T2',7);QuitarTodos(4);"
                BtnDiasAutorizados.Attributes("onclick") = "cambiar_dias_autorizados(8);"
                BtnProductosAutorizados.Attributes("onclick") = "ver('T2',9)"
                BtnHorasAutorizadas.Attributes("onclick") = "ver('T2',10)"

                VarHorasAutorizadas.Value = CStr(ConsRegEmpresa("HorasAut"))
                ' Each character of Opciones goes to its own text box by position, and only the
                ' first ten positions have a target. For example, "10110" fills COpcion1 to
                ' COpcion5 and leaves COpcion6 to COpcion10 unchanged. A NULL column gives an
                ' empty string, so the loop does not run.
                For i = 1 To ConsRegEmpresa("Opciones").ToString.Length
                    Select Case i
                        Case 1
                            COpcion1.Text = Mid(ConsRegEmpresa("Opciones"), i, 1)
                        Case 2
                            COpcion2.Text = Mid(ConsRegEmpresa("Opciones"), i, 1)
                        Case 3
                            COpcion3.Text = Mid(ConsRegEmpresa("Opciones"), i, 1)
                        Case 4
                            COpcion4.Text = Mid(ConsRegEmpresa("Opciones"), i, 1)
                        Case 5
                            COpcion5.Text = Mid(ConsRegEmpresa("Opciones"), i, 1)
                        Case 6
                            COpcion6.Text = Mid(ConsRegEmpresa("Opciones"), i, 1)
                        Case 7
                            COpcion7.Text = Mid(ConsRegEmpresa("Opciones"), i, 1)
                        Case 8
                            COpcion8.Text = Mid(ConsRegEmpresa("Opciones"), i, 1)
                        Case 9
                            COpcion9.Text = Mid(ConsRegEmpresa("Opciones"), i, 1)
                        Case 10
                            COpcion10.Text = Mid(ConsRegEmpresa("Opciones"), i, 1)
                    End Select
                Next
                ' Same positional spread as Opciones, but into the Value of the driver option
                ' controls rather than text boxes.
                For i = 1 To ConsRegEmpresa("OpcionesCond").ToString.Length
                    Select Case i
                        Case 1
                            COpcion1Cond.Value = Mid(ConsRegEmpresa("OpcionesCond"), i, 1)
                        Case 2
                            COpcion2Cond.Value = Mid(ConsRegEmpresa("OpcionesCond"), i, 1)
                        Case 3
                            COpcion3Cond.Value = Mid(ConsRegEmpresa("OpcionesCond"), i, 1)
                        Case 4
                            COpcion4Cond.Value = Mid(ConsRegEmpresa("OpcionesCond"), i, 1)
                        Case 5
                            COpcion5Cond.Value = Mid(ConsRegEmpresa("OpcionesCond"), i, 1)
                        Case 6
                            COpcion6Cond.Value = Mid(ConsRegEmpresa("OpcionesCond"), i, 1)
                        Case 7
                            COpcion7Cond.Value = Mid(ConsRegEmpresa("OpcionesCond"), i, 1)
                        Case 8
                            COpcion8Cond.Value = Mid(ConsRegEmpresa("OpcionesCond"), i, 1)
                        Case 9
                            COpcion9Cond.Value = Mid(ConsRegEmpresa("OpcionesCond"), i, 1)
                        Case 10
                            COpcion10Cond.Value = Mid(ConsRegEmpresa("OpcionesCond"), i, 1)
                    End Select
                Next
                ' Same positional spread again, into the vehicle option controls.
                For i = 1 To ConsRegEmpresa("OpcionesVehi").ToString.Length
                    Select Case i
                        Case 1
                            COpcion1Vehi.Value = Mid(ConsRegEmpresa("OpcionesVehi"), i, 1)
                        Case 2
                            COpcion2Vehi.Value = Mid(ConsRegEmpresa("OpcionesVehi"), i, 1)
                        Case 3
                            COpcion3Vehi.Value = Mid(ConsRegEmpresa("OpcionesVehi"), i, 1)
                        Case 4
                            COpcion4Vehi.Value = Mid(ConsRegEmpresa("OpcionesVehi"), i, 1)
                        Case 5
                            COpcion5Vehi.Value = Mid(ConsRegEmpresa("OpcionesVehi"), i, 1)
                        Case 6
                            COpcion6Vehi.Value = Mid(ConsRegEmpresa("OpcionesVehi"), i, 1)
                        Case 7
                            COpcion7Vehi.Value = Mid(ConsRegEmpresa("OpcionesVehi"), i, 1)
                        Case 8
                            COpcion8Vehi.Value = Mid(ConsRegEmpresa("OpcionesVehi"), i, 1)
                        Case 9
                            COpcion9Vehi.Value = Mid(ConsRegEmpresa("OpcionesVehi"), i, 1)
                        Case 10
                            COpcion10Vehi.Value = Mid(ConsRegEmpresa("OpcionesVehi"), i, 1)
                    End Select
                Next

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=160&ref=" & NumEmpresa.ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            Finally
                ' The reader must be closed before the adapter runs on the same connection,
                ' because a SqlConnection rejects a new command while a DataReader is still open
                ' on it.
                If ConsRegEmpresa IsNot Nothing Then
                    ConsRegEmpresa.Close()
                End If
            End Try


            Try
                ' Each department's list value packs five fields joined with '#': number,
                ' description, driver count, vehicle count and access code. Department 4 named
                ' "Ventas" with 3 drivers, 2 vehicles and code A1 gives "4#Ventas#3#2#A1". T-SQL
                ' Str pads the numbers with leading spaces, which is why each one is wrapped in
                ' LTrim and RTrim.
                Consulta = "Select " & vbTab & _
                "RTrim(LTrim(Str(NumDepto)))+'#'+ RTrim(LTrim(Descripcion))+'#'+" & _
                "RTrim(LTrim(Str(isnull((Select Count(*) as NumConductores From TConductores Where NumDepto = TDeptos.NumDepto),0))))+'#'+ " & _
                "RTrim(LTrim(Str(isnull((Select Count(*) as NumVehiculos From TVehiculos Where NumDepto = TDeptos.NumDepto),0)))) +'#'+ " & _
                "RTrim(LTrim(isnull(CodAccesorem,''))) as Value, Descripcion " & _
                "From TDeptos Where NumEmpresa = " & NumEmpresa.ToString & " Order by Descripcion"

                DA.SelectCommand.CommandText = Consulta
                DA.Fill(DS, "Deptos")
                Deptos.DataTextField = "Descripcion"
                Deptos.DataValueField = "Value"
                Deptos.DataSource = DS.Tables("Deptos").DefaultView
                Deptos.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=165&ref=Numero de Empresa: " & NumEmpresa.ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            Try
                ' Band entries get a literal "#0#0#0" tail so their values have the same five
                ' '#'-separated parts as department values. Entry 9 with ID X gives "9#X#0#0#0".
                Consulta = "Select " & vbTab & _
                "RTrim(LTrim(Str(NumIDBandaMagnetica)))+'#'+" & _
                "RTrim(LTrim(IDBandaMagnetica))+'#0#0#0' as Value, " & _
                "IDBandaMagnetica " & _
                "From TIDBandaMagnetica Where NumEmpresa = " & NumEmpresa.ToString

                DA.SelectCommand.CommandText = Consulta
                DA.Fill(DS, "IDBandasMagneticas")
                IDBandasMagneticas.DataTextField = "IDBandaMagnetica"
                IDBandasMagneticas.DataValueField = "Value"
                IDBandasMagneticas.DataSource = DS.Tables("IDBandasMagneticas").DefaultView
                IDBandasMagneticas.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=Numero de Empresa: " & NumEmpresa.ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            Try
                ' Authorized products are those listed in TProductosAut for this company number
                ' with TipoRegistro 'e'.
                Consulta = "Select Producto, RTrim(Descripcion) as Descripcion From TProductos " & _
                  "Where Producto in (Select Producto From TProductosAut Where NumRegistro = " & NumEmpresa.ToString & " and TipoRegistro = 'e')"
                DA.SelectCommand.CommandText = Consulta
                DA.Fill(DS, "Productos")
                ProductosAut.DataTextField = "Descripcion"
                ProductosAut.DataValueField = "Producto"
                ProductosAut.DataSource = DS.Tables("Productos").DefaultView
                ProductosAut.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=166&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            Try
                ' This is the complement of the authorized list, limited to product codes above 0.
                ' A product with code 0 or below can appear among the authorized ones but never
                ' among the available ones.
                Consulta = "Select Producto, RTrim(Descripcion) as Descripcion From TProductos " & _
                  "Where Producto > 0 and Producto not in(Select Producto From TProductos " & _
                  "Where Producto in (Select Producto From TProductosAut Where NumRegistro = " & NumEmpresa.ToString & " and TipoRegistro = 'e'))"
                DA.SelectCommand.CommandText = Consulta
                DA.Fill(DS, "TProductos")
                ProductosDisp.DataTextField = "Descripcion"
                ProductosDisp.DataValueField = "Producto"
                ProductosDisp.DataSource = DS.Tables("TProductos").DefaultView
                ProductosDisp.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=28&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            ' The connection is closed in the Finally below, which also runs when a step
            ' above leaves through a redirect.
            Finally
                ' ConexSQL stays Nothing only if the SqlConnection constructor failed, so the
                ' check avoids closing a connection that was never created.
                If ConexSQL IsNot Nothing Then
                    ConexSQL.Close()
                End If
                ConexSQL = Nothing
            End Try

        End If
    End Sub

End Class
