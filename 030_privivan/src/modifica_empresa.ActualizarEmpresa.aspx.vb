Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports msgBox

Partial Public Class modifica_empresa
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "


#End Region

    ''' <summary>
    ''' Saves the edited company shown on the page. It checks uniqueness and credit rules, then,
    ''' inside one SQL transaction, updates the TEmpresas row and syncs the company's departments,
    ''' magnetic-band IDs and authorised products with what the form posted. It then writes a
    ''' TBitacora entry, commits and redirects to the company list. The handled failure branches
    ''' either roll back or close the connection before anything is written, so none of them leaves
    ''' a partial change committed.
    ''' </summary>
    Protected Sub ActualizarEmpresa()
        Dim Conexion As String
        Dim Conn As SqlConnection = Nothing
        Dim ArrDeptos As Arreglos
        Dim ArrBandas As Arreglos
        Dim CadenaDeptos As String
        Dim CadenaBandas As String
        Dim Cmd As New SqlCommand
        Dim Rs As SqlDataReader = Nothing
        Dim Transaccion As SqlTransaction = Nothing
        Dim Sql As String = ""
        Dim CadenaProductos As String
        Dim PuedeVenderCTD As Integer
        Dim i As Integer

        'COpcion1 COpcion1Cond COpcion1Vehi
        Dim cadOpciones As String
        Dim cadOpcionesCond As String
        Dim cadOpcionesVehi As String

        Dim ArrProdsAut As Array
        Dim ListaProductos As String
        Dim Cadena As String
        Dim Datos As String

        ' The connection string is read from application state, so every request uses the same
        ' database settings.
        Conexion = Application("Conexion")
        ' The ten option text boxes are joined in order 1 to 10 into the single string stored in
        ' Opciones. The Cond and Vehi lines below do the same with hidden-field values for
        ' OpcionesCond and OpcionesVehi. Changing the order or number of controls changes the
        ' stored layout.
        cadOpciones = COpcion1.Text & COpcion2.Text & COpcion3.Text & COpcion4.Text & COpcion5.Text & COpcion6.Text & COpcion7.Text & COpcion8.Text & COpcion9.Text & COpcion10.Text
        cadOpcionesCond = COpcion1Cond.Value & COpcion2Cond.Value & COpcion3Cond.Value & COpcion4Cond.Value & COpcion5Cond.Value & COpcion6Cond.Value & COpcion7Cond.Value & COpcion8Cond.Value & COpcion9Cond.Value & COpcion10Cond.Value
        cadOpcionesVehi = COpcion1Vehi.Value & COpcion2Vehi.Value & COpcion3Vehi.Value & COpcion4Vehi.Value & COpcion5Vehi.Value & COpcion6Vehi.Value & COpcion7Vehi.Value & COpcion8Vehi.Value & COpcion9Vehi.Value & COpcion10Vehi.Value

        ' If both billing-day strings consist only of '0' characters, the method returns at once
        ' and nothing is checked or saved. Any other character in either string lets the save go
        ' ahead.
        If VarDiasFacturacionMensual.Value = "0000000000000000000000000000000" And VarDiasFacturacionSemanal.Value = "0000000" Then
            Exit Sub
        Else
            ' CRFC.Text is rewritten with both parts joined, and that joined value is used for the
            ' duplicate check and the update. For example, a 12-character first part gives 12
            ' characters, a space, then CRFC2; a 13-character first part is joined with no space.
            If Len(CRFC.Text) <= 12 Then
                'Si el RFC es menor o igual a 12 caracteres al contatenarlo le agrega un espacio para cumplir con la norma de haciena. 
                CRFC.Text = CRFC.Text & " " & CRFC2.Text
            Else
                CRFC.Text = CRFC.Text & CRFC2.Text
            End If


            ' One connection and one transaction carry every later statement. Cmd is bound to
            ' both, and each step only swaps CommandText and parameters, so all writes commit or
            ' roll back together.
            Conn = New System.Data.SqlClient.SqlConnection(Conexion)
            Conn.Open()
            ' Cmd.Transaction must be set, because SqlCommand refuses to execute on a connection
            ' that has a pending local transaction unless the command is enlisted in it.
            Transaccion = Conn.BeginTransaction
            Cmd.Connection = Conn
            Cmd.Transaction = Transaccion
            ' Each of the first three subqueries returns the NumEmpresa of another company
            ' (NumEmpresa <> @NumEmpresa) already using the same RazonSocial, Siglas or RFC, or
            ' NULL if there is none. TipoEmpresa and Saldo are this company's stored values, which
            ' the type-change check further down needs. The vbTab characters act only as
            ' whitespace in the SQL.
            Sql = "Select " & vbTab & "RazonSocial=(Select NumEmpresa From TEmpresas Where NumEmpresa <> @NumEmpresa and RazonSocial=@RazonSocial), " & _
            "Siglas=(Select NumEmpresa From TEmpresas Where NumEmpresa <> @NumEmpresa and Siglas=@Siglas)," & _
            "RFC=(Select NumEmpresa From TEmpresas Where NumEmpresa <> @NumEmpresa and RFC=@RFC), " & _
            "TipoEmpresa=(Select TipoEmpresa From TEmpresas Where NumEmpresa = @NumEmpresa), " & _
            "Saldo=(Select Saldo From TEmpresas" & vbTab & "Where NumEmpresa = @NumEmpresa)"
            ' Cmd is reused for every statement in the method, so its parameters are cleared each
            ' time to drop those of the previous step.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Cmd.Parameters.AddWithValue("@RazonSocial", CRazonSocial.Text)
            Cmd.Parameters.AddWithValue("@Siglas", CSiglas.Text)
            Cmd.Parameters.AddWithValue("@RFC", CRFC.Text)
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            Rs = Cmd.ExecuteReader
            ' The outer SELECT has no FROM, so it yields exactly one row, and the result of Read
            ' is not tested.
            Rs.Read()
            ' A NULL column comes back as DBNull, which IsNumeric rejects, so only a real clash
            ' redirects. The other company's number is sent as ref. Response.Redirect with a
            ' single argument ends the response, so code after it in this method does not run.
            If IsNumeric(Rs("RazonSocial")) Then
                Datos = Rs("Razonsocial")
                Rs.Close()
                Conn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=1&ref=" & Datos & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End If
            If IsNumeric(Rs("Siglas")) Then
                Datos = Rs("Siglas")
                Rs.Close()
                Conn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=2&ref=" & Datos & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End If
            If IsNumeric(Rs("RFC")) Then
                Datos = Rs("RFC")
                Rs.Close()
                Conn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=3&ref=" & Datos & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End If
            ' Company types 0 and 3 need a maximum credit that rounds to zero. Math.Round uses
            ' banker's rounding: 0.4 and 0.5 pass because they round to 0, while 0.6 and 1.5 are
            ' rejected. Double.Parse throws if CCreditoMaximo is not a number.
            If (CTipoEmpresa.SelectedItem.Value = 0 Or CTipoEmpresa.SelectedItem.Value = 3) And Math.Round(Double.Parse(CCreditoMaximo.Text)) <> 0 Then
                Conn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=No se puede Dar de alta la Empresa de Efectivo o Esporadica si el Credito Maximo es diferente de CERO")
            End If
            ' Changing the type while the stored balance exceeds 1 in either direction is allowed
            ' only once CBanderaCambioTipoEmpresa is "SI". For example, Saldo 2 or -2 blocks the
            ' change, while 0.8 does not. When blocked, nothing has been written yet; closing the
            ' connection discards the open transaction, and SaldoCero takes over.
            If Rs("TipoEmpresa") <> CTipoEmpresa.SelectedItem.Value And Math.Abs(Rs("Saldo")) > 1 And CBanderaCambioTipoEmpresa.Text <> "SI" Then
                Conn.Close()
                Conn = Nothing
                SaldoCero()
                Exit Sub
            End If
            ' The reader must be closed before the next command runs on this connection, because a
            ' connection allows only one open reader unless multiple active result sets are
            ' enabled.
            Rs.Close()

            ' The checkbox is stored in PermitirVentasCtd as the string "1" or "0".
            If CPermitirVentasCTD.Checked Then PuedeVenderCTD = 1 Else PuedeVenderCTD = 0
            'Modifica los Datos de la Empresa
            Sql = "Set DateFormat dmy Update TEmpresas Set RazonSocial = @RazonSocial, Siglas = @Siglas, Direccion = @Direccion, " & _
                   "Colonia = @Colonia, Estado = @Estado, Ciudad = @Ciudad, " & _
                   "CodigoPostal = @CodigoPostal, Telefono = @Telefono, Fax = @Fax, " & _
                   "RFC = @RFC, CURP = @CURP, DiasDeCorteSem = @DiasDeCorteSem, " & _
                   "DiasDeCorte = @DiasDeCorte, CreditoMaximo = @CreditoMaximo, TipoEmpresa = @TipoEmpresa, " & _
                   "EstadoOper = @EstadoOper, CodAccesoRem = @CodAccesoRem, SecDespCond = @SecDespCond, " & _
                   "SecDespVehi = @SecDespVehi, CargaMaxPeriodo = @CargaMaxPeriodo, TipoPeriodo = @TipoPeriodo, " & _
                   "CargaMaxpVenta = @CargaMaxpVenta, FechaCaducidad = @FechaCaducidad, UnidadDeSaldo = @UnidadDeSaldo, " & _
                   "TipoSaldo = @TipoSaldo, DiasAutSem = @DiasAutSem, DiasAut = @DiasAut, " & _
                   "HorasAut = @HorasAut, NumeroCuenta = @NumeroCuenta, Definible1 = @Definible1, Definible2 = @Definible2, " & _
                   "Definible3 = @Definible3, Opciones = @Opciones, OpcionesCond = @OpcionesCond, OpcionesVehi = @OpcionesVehi, " & _
                   "Firma = 0 , DiasCreditoFact = @DiasCreditoFact, NumFactVencidas = @NumFactVencidas, PermitirVentasCtd = @PermitirVentasCtd, " & _
                   "Email = @Email, TipoPagoDefault = @TipoPagoDefault , NumCtaPagoDefault = @NumCtaPagoDefault Where NumEmpresa = @NumEmpresa"
            ' The batch starts with Set DateFormat dmy, so SQL Server reads the FechaCaducidad
            ' string as day-month-year. Firma is reset to 0 on every save. Most text inputs are
            ' trimmed, but NumeroCuenta and NumEmpresa are sent as typed. Numeric fields are
            ' passed as strings for SQL Server to convert.
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@RazonSocial", CRazonSocial.Text.Trim)
            Cmd.Parameters.AddWithValue("@Siglas", CSiglas.Text.Trim)
            Cmd.Parameters.AddWithValue("@Direccion", CDireccion.Text.Trim)
            Cmd.Parameters.AddWithValue("@Colonia", CColonia.Text.Trim)
            Cmd.Parameters.AddWithValue("@Estado", CEstado.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@Ciudad", CCiudad.Text.Trim)
            Cmd.Parameters.AddWithValue("@CodigoPostal", CCodigoPostal.Text.Trim)
            Cmd.Parameters.AddWithValue("@Telefono", CTelefono.Text.Trim)
            Cmd.Parameters.AddWithValue("@Fax", CFax.Text.Trim)
            Cmd.Parameters.AddWithValue("@RFC", CRFC.Text.Trim)
            Cmd.Parameters.AddWithValue("@CURP", CCURP.Text.Trim)
            Cmd.Parameters.AddWithValue("@DiasDeCorteSem", VarDiasFacturacionSemanal.Value.ToString)
            Cmd.Parameters.AddWithValue("@DiasDeCorte", VarDiasFacturacionMensual.Value.ToString)
            Cmd.Parameters.AddWithValue("@CreditoMaximo", CCreditoMaximo.Text.Trim)
            Cmd.Parameters.AddWithValue("@TipoEmpresa", CTipoEmpresa.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@EstadoOper", CEstadoOper.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@CodAccesoRem", CCodAccesoRem.Text.Trim)
            Cmd.Parameters.AddWithValue("@SecDespCond", CSecDespCond.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@SecDespVehi", CSecDespVehi.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@CargaMaxPeriodo", CCargaMaxPeriodo.Text.Trim)
            Cmd.Parameters.AddWithValue("@TipoPeriodo", CTipoPeriodo.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@CargaMaxpVenta", CCargaMaxpVenta.Text.Trim)
            Cmd.Parameters.AddWithValue("@FechaCaducidad", CFechaCaducidad.Value)
            Cmd.Parameters.AddWithValue("@UnidadDeSaldo", CUnidadDeSaldo.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@TipoSaldo", CTipoSaldo.SelectedItem.Value.ToString)
            Cmd.Parameters.AddWithValue("@DiasAutSem", VarDiasAutorizadosSemanal.Value.ToString)
            Cmd.Parameters.AddWithValue("@DiasAut", VarDiasAutorizadosMensual.Value.ToString)
            Cmd.Parameters.AddWithValue("@HorasAut", VarHorasAutorizadas.Value.ToString)
            Cmd.Parameters.AddWithValue("@NumeroCuenta", CNumeroCuenta.Text)
            Cmd.Parameters.AddWithValue("@Definible1", CDefinible1.Text.Trim)
            Cmd.Parameters.AddWithValue("@Definible2", CDefinible2.Text.Trim)
            Cmd.Parameters.AddWithValue("@Definible3", CDefinible3.Text.Trim)
            Cmd.Parameters.AddWithValue("@Opciones", cadOpciones)
            Cmd.Parameters.AddWithValue("@OpcionesCond", cadOpcionesCond)
            Cmd.Parameters.AddWithValue("@OpcionesVehi", cadOpcionesVehi)
            Cmd.Parameters.AddWithValue("@DiasCreditoFact", CDiasCreditoFact.Text.Trim())
            Cmd.Parameters.AddWithValue("@NumFactVencidas", CNumFactVencidas.Text.Trim)
            Cmd.Parameters.AddWithValue("@PermitirVentasCtd", PuedeVenderCTD.ToString())
            Cmd.Parameters.AddWithValue("@Email", CEmail.Text.Trim())
            Cmd.Parameters.AddWithValue("@TipoPagoDefault", CTipoPago.SelectedItem.Value.ToString.Trim())
            Cmd.Parameters.AddWithValue("@NumCtaPagoDefault", txtNumCtaPago.Text.Trim())
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            ' Nothing has been committed yet, so rolling back here leaves the company row as it
            ' was. The error page receives err=240 and the company number.
            Try
                Cmd.ExecuteNonQuery()
            Catch
                Transaccion.Rollback()
                Conn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=240&ref=" & CNumEmpresa.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            'Modifica los Departamentos
            ArrDeptos = New Arreglos
            ' The ID list starts with "0" so the NOT IN clause is never empty. For example, posted
            ' values 5, -1 and 7 give "0,5,7": -1 marks a new department and is left out.
            CadenaDeptos = New String("0")
            ' When no Deptos field is posted, departments are not touched at all. Bands below
            ' behave differently: if none are posted, they are all deleted.
            If Request("Deptos") <> "" Then
                ' All three calls read the same posted string. The code then treats Desripcions,
                ' Values and Codigos as parallel arrays indexed by the same i.
                ArrDeptos.Descripcion(Request("Deptos"))
                ArrDeptos.Value(Request("Deptos"))
                ArrDeptos.Codigo(Request("Deptos"))
                For i = 0 To ArrDeptos.Values.Length - 1
                    If ArrDeptos.Values.GetValue(i) <> -1 And IsNumeric(ArrDeptos.Values.GetValue(i)) Then CadenaDeptos = CadenaDeptos & "," & ArrDeptos.Values.GetValue(i).ToString
                Next i
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                ' Deletes this company's departments that are missing from the posted list, but
                ' only those with no rows in TMovs. A department with movements survives even if
                ' it was removed on the form. The list is concatenated into the SQL text, and only
                ' entries that passed the IsNumeric filter above are in it.
                Cmd.CommandText = "Delete TDeptos Where NumDepto Not In (" & CadenaDeptos & ") and NumEmpresa = @NumEmpresa and (Select Count(*) From TMovs Where NumEmpresa = TDeptos.NumEmpresa and NumDepto = TDeptos.NumDepto) = 0 "
                Try
                    Cmd.ExecuteNonQuery()
                Catch
                    Transaccion.Rollback()
                    Conn.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & CNumEmpresa.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Cmd.CommandText))
                End Try
                ' The delete runs before this loop so that newly inserted departments, whose
                ' numbers are not in the posted list, are not removed by it. Entries equal to -1
                ' are inserted; any other entry updates the department with that NumDepto,
                ' restricted to this company.
                For i = 0 To ArrDeptos.Values.Length - 1
                    If ArrDeptos.Values.GetValue(i) = -1 Then
                        Try
                            Cmd.CommandTimeout = TimeOutCommand
                            Cmd.Parameters.Clear()
                            Cmd.Parameters.AddWithValue("@Descripcion", ArrDeptos.Desripcions.GetValue(i).ToString)
                            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                            Cmd.Parameters.AddWithValue("@CodAccesoRem", ArrDeptos.Codigos.GetValue(i).ToString)
                            Cmd.CommandText = "Insert Into TDeptos (Descripcion, Numempresa, CodAccesoRem) values (@Descripcion, @NumEmpresa, @CodAccesoRem)"
                            Cmd.ExecuteNonQuery()
                        Catch
                            Transaccion.Rollback()
                            Conn.Close()
                            Response.Redirect(Application("PaginaError") & "?back=-1&err=106&ref=" & ArrDeptos.Desripcions.GetValue(i).ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                        End Try
                    Else
                        Try
                            Cmd.CommandTimeout = TimeOutCommand
                            Cmd.Parameters.Clear()
                            Cmd.Parameters.AddWithValue("@Descripcion", ArrDeptos.Desripcions.GetValue(i).ToString.Trim)
                            Cmd.Parameters.AddWithValue("@CodAccesoRem", ArrDeptos.Codigos.GetValue(i).ToString)
                            Cmd.Parameters.AddWithValue("@NumDepto", ArrDeptos.Values.GetValue(i).ToString)
                            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                            Cmd.CommandText = "Update TDeptos Set Descripcion = @Descripcion, " & _
                                "CodAccesoRem = @CodAccesoRem Where NumDepto = @NumDepto and NumEmpresa = @NumEmpresa"
                            Cmd.ExecuteNonQuery()
                        Catch
                            Transaccion.Rollback()
                            Conn.Close()
                            Response.Redirect(Application("PaginaError") & "?back=-1&err=245&ref=" & ArrDeptos.Desripcions.GetValue(i).ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                        End Try
                    End If
                Next i
            End If
            'Modifica las Bandas Magneticas
            ArrBandas = New Arreglos
            ' Magnetic-band IDs follow the same list-then-delete-then-insert-or-update scheme as
            ' departments. Here the delete does not look at TMovs, and the band's text travels in
            ' Desripcions.
            CadenaBandas = New String("0")
            If Request("IDBandasMagneticas") <> "" Then
                ArrBandas.Descripcion(Request("IDBandasMagneticas"))
                ArrBandas.Value(Request("IDBandasMagneticas"))
                ArrBandas.Codigo(Request("IDBandasMagneticas"))
                For i = 0 To ArrBandas.Values.Length - 1
                    If ArrBandas.Values.GetValue(i) <> -1 And IsNumeric(ArrBandas.Values.GetValue(i)) Then CadenaBandas = CadenaBandas & "," & ArrBandas.Values.GetValue(i).ToString
                Next i
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Cmd.CommandText = "Delete TIDBandaMagnetica Where NumIDBandaMagnetica Not In (" & CadenaBandas & ") and NumEmpresa = @NumEmpresa"
                Try
                    Cmd.ExecuteNonQuery()
                Catch
                    Transaccion.Rollback()
                    Conn.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & CNumEmpresa.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Cmd.CommandText))
                End Try
                For i = 0 To ArrBandas.Values.Length - 1
                    If ArrBandas.Values.GetValue(i) = -1 Then
                        Try
                            Cmd.CommandTimeout = TimeOutCommand
                            Cmd.Parameters.Clear()
                            Cmd.Parameters.AddWithValue("@IDBandaMagnetica", ArrBandas.Desripcions.GetValue(i).ToString.Trim)
                            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                            Cmd.CommandText = "Insert Into TIDBandaMagnetica (IDBandaMagnetica, Numempresa) values (@IDBandaMagnetica, @NumEmpresa)"
                            Cmd.ExecuteNonQuery()
                        Catch
                            Transaccion.Rollback()
                            Conn.Close()
                            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & ArrBandas.Desripcions.GetValue(i).ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                        End Try
                    Else
                        Try
                            Cmd.CommandTimeout = TimeOutCommand
                            Cmd.Parameters.Clear()
                            Cmd.Parameters.AddWithValue("@IDBandaMagnetica", ArrBandas.Desripcions.GetValue(i).ToString)
                            Cmd.Parameters.AddWithValue("@NumIDBandaMagnetica", ArrBandas.Values.GetValue(i).ToString)
                            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                            Cmd.CommandText = "Update TIDBandaMagnetica Set IDBandaMagnetica = @IDBandaMagnetica Where NumIDBandaMagnetica = @NumIDBandaMagnetica and NumEmpresa = @NumEmpresa"
                            Cmd.ExecuteNonQuery()
                        Catch
                            Transaccion.Rollback()
                            Conn.Close()
                            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & ArrBandas.Desripcions.GetValue(i).ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                        End Try
                    End If
                Next i
            Else
                ' If no bands are posted, the company is left with none.
                Try
                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                    Cmd.CommandText = "Delete TIDBandaMagnetica Where NumEmpresa = @NumEmpresa"
                    Cmd.ExecuteNonQuery()
                Catch
                    Transaccion.Rollback()
                    Conn.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & ArrBandas.Desripcions.GetValue(i).ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
            End If
            'Modifica los productos autorizados
            CadenaDeptos = ""
            CadenaProductos = New String("")
            ' Posted products arrive as a comma-separated list. When there are none, an empty
            ' Int32 array stands for the empty list so the Length checks below still work.
            If Request("ProductosAut") <> "" Then ArrProdsAut = Split(Request("ProductosAut"), ",") Else ArrProdsAut = Array.CreateInstance(GetType(System.Int32), 0)
            'Verifica si los productos estan en la Bd, en caso de que no esten los da de alta
            Sql = "Select Producto From TProductosAut Where TipoRegistro = 'e' and NumRegistro = @NumEmpresa"
            Cmd.Parameters.Clear()
            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Cmd.CommandTimeout = TimeOutCommand
            Cmd.CommandText = Sql
            ' Reads the products this company has authorised under TipoRegistro 'e'. GetInt16
            ' expects the Producto column to hold 16-bit integers.
            Rs = Cmd.ExecuteReader
            While Rs.Read
                CadenaProductos = CadenaProductos & Rs.GetInt16(0).ToString & ","
            End While
            ' Adding a leading comma to the trailing ones fences every code, so searching for
            ' ",n," matches whole codes only. For example, stored 1 and 12 give ",1,12,", where
            ' ",2," is not found. With nothing stored, the string is just ",".
            CadenaProductos = "," & CadenaProductos
            Rs.Close()

            'Verifica si los productos estan en la Ventana, en caso de que no esten los da de alta en la bd
            If ArrProdsAut.Length <> 0 Then
                For i = 0 To ArrProdsAut.Length - 1
                    ' Only posted products not already stored are inserted; the ones already
                    ' present are left as they are.
                    If InStr(CadenaProductos, "," & ArrProdsAut(i).ToString & ",") = 0 Then
                        Try
                            Cmd.CommandTimeout = TimeOutCommand
                            Cmd.Parameters.Clear()
                            Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                            Cmd.Parameters.AddWithValue("@Producto", ArrProdsAut.GetValue(i).ToString)
                            Cmd.CommandText = "Insert Into TProductosAut Values ('E', @NumEmpresa, @Producto)"
                            Cmd.ExecuteNonQuery()
                        Catch
                            Transaccion.Rollback()
                            Conn.Close()
                            Response.Redirect(Application("PaginaError") & "?back=-1&err=117&ref=" & ArrProdsAut.GetValue(i).ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                        End Try
                    End If

                    'Construye el arreglo que se utiliza para borrar los productos
                    If CadenaDeptos <> "" Then
                        CadenaDeptos = CadenaDeptos & ","
                    End If
                    ' CadenaDeptos is reused here to gather the posted product codes joined by
                    ' commas. It is used only as the ref value on the error page of the delete
                    ' step.
                    CadenaDeptos = CadenaDeptos & ArrProdsAut.GetValue(i).ToString
                Next i
            End If

            'Borra los productos que fueron dados de baja
            If ArrProdsAut.Length = 0 Then
                ' With no products posted, all of the company's authorised products are removed.
                Try
                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                    Cmd.CommandText = "Delete TProductosAut Where TipoRegistro = 'e' and NumRegistro = @NumEmpresa"
                    Cmd.ExecuteNonQuery()
                Catch
                    Transaccion.Rollback()
                    Conn.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=206&ref=1&ref2=" & CNumEmpresa.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
            Else
                Try
                    Cmd.CommandTimeout = TimeOutCommand
                    Cmd.Parameters.Clear()
                    ListaProductos = ""
                    ' One parameter is created per posted product so the NOT IN list is
                    ' parameterised. For example, three codes give "@Prod0,@Prod1,@Prod2", and
                    ' every stored product outside them is deleted.
                    For i = 0 To ArrProdsAut.Length - 1
                        If ListaProductos <> "" Then ListaProductos = ListaProductos & ","
                        ListaProductos = ListaProductos & "@Prod" & i.ToString
                        Cmd.Parameters.AddWithValue("@Prod" & i.ToString, ArrProdsAut.GetValue(i).ToString)
                    Next i
                    Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                    Cmd.CommandText = "Delete TProductosAut Where TipoRegistro = 'e' and Producto Not In (" & ListaProductos & ") and NumRegistro = @NumEmpresa"
                    Cmd.ExecuteNonQuery()
                Catch
                    Transaccion.Rollback()
                    Conn.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=206&ref=" & CadenaDeptos & "&ref2=" & CNumEmpresa.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
                End Try
            End If
            Rs.Close()

            ' The log text is built from: the siglas, the credit rounded to two decimals, overdue
            ' invoices, credit days, and the first two characters of the selected type and
            ' operating-state texts. For example, siglas ABC with credit 1500.456 gives "Modif
            ' Emp: ABC CM:1500.46 ...". Substring(0, 2) needs both selected texts to be at least
            ' two characters long.
            Try
                'Crear Bitacora con los cambios hechos
                Cadena = CSiglas.Text.Trim & " CM:" & Math.Round(CDbl(CCreditoMaximo.Text), 2).ToString.Trim & " FV:" & CNumFactVencidas.Text.Trim & " DC:" & CDiasCreditoFact.Text.Trim & " TE:" & CTipoEmpresa.SelectedItem.Text.Substring(0, 2) & " EO:" & CEstadoOper.SelectedItem.Text.Substring(0, 2)
                Sql = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) Values (@NumUsuario, @NumEmpresa, @Descripcion)"
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                Cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Cmd.Parameters.AddWithValue("@Descripcion", "Modif Emp: " & Cadena)
                Cmd.CommandTimeout = TimeOutCommand
                Cmd.CommandText = Sql
                Cmd.ExecuteNonQuery()
            Catch
                Transaccion.Rollback()
                Conn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Modificar Empresa: " & CRazonSocial.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try
            Try
                ' The commit is the only point where the changes become permanent. If it fails, a
                ' rollback is attempted and the user is sent to the error page. Finally closes the
                ' connection in both cases.
                Transaccion.Commit()
            Catch
                Transaccion.Rollback()
                Response.Redirect(Application("PaginaError") & "?err=145&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            Finally
                Conn.Close()
                Conn = Nothing
            End Try
            ' This is reached only after the commit succeeds, because the handled failure branches
            ' above all redirect away or exit. The idenvalidar value is passed back to the list
            ' page.
            Response.Redirect("/privivan/empresas/listar_empresas.aspx?opcion=12&idenvalidar=" & Me.idenvalidar.Value)
        End If
    End Sub

End Class
