Imports System.Data.SqlClient
Imports System.Security.Cryptography

Partial Public Class alta_empresa
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Sends the user back to selvoto.asp, the same page that the permission checks and the
    ''' successful save redirect to.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/selvoto.asp")
    End Sub

    ''' <summary>
    ''' Runs before Load; the InitializeComponent it calls has an empty body, so this step does no
    ''' work of its own.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    'Devuelve un numero aleatorio en [0, 1) obtenido de un generador criptografico
    Private Shared Function NumeroAleatorio() As Double
        ' Four random bytes give exactly one UInt32, so the result covers 0 to 4294967295 before
        ' it is scaled.
        Dim bytes(3) As Byte
        ' A new generator is created on each call and is disposed by the Using block as soon as
        ' the bytes are filled.
        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            rng.GetBytes(bytes)
        End Using
        ' Dividing by UInteger.MaxValue + 1 (2^32) instead of MaxValue keeps the result strictly
        ' below 1. For example, bytes decoding to 2147483648 give 0.5, and the largest value
        ' 4294967295 gives about 0.99999999977.
        Return BitConverter.ToUInt32(bytes, 0) / (CDbl(UInteger.MaxValue) + 1)
    End Function

    ''' <summary>
    ''' Resolves the caller's identifier, checks permission, and stops the request by redirect
    ''' unless the check returns 1. On the first GET it then fills every catalog list, picks an
    ''' unused remote access code and seeds the hidden fields that the client script edits and that
    ''' BtnAceptar_Click later reads back.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any failure while building the identifier sends the user to the error page with code
        ' 1100, before the permission check runs.
        Try
            ' The session value is built from the client's REMOTE_ADDR server variable.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier already in session and the posted idenvalidar2 value both go into the
            ' call, and its result replaces the session value for the permission check below.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' Copies the identifier into a hidden field so the page posts it back.
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim objSelvoto As New ClassSelvoto
        ' Permiso receives option code 12. Only result 1 lets the page go on. For 0, -1 and 2,
        ' Response.Redirect ends the request, so nothing below runs.
        Select Case objSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 12)
            Case 0
                ' Result 0 sends the user to the error page and includes the database and server
                ' names from application state as the reference.
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                ' For result -1 and result 2, the four session messages are what selvoto.asp
                ' receives when it is called with mensaje=1.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Empresa"
                Session("mensaje3") = "Opcion: Editar Empresa"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                ' The nickname and user number are taken from the same object after Permiso has
                ' run. CNumUsuario is later written to TBitacora as the acting user.
                LUsuario.Text = objSelvoto.SobreNombre
                CNumUsuario.Text = objSelvoto.NumUsuario

            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        ' The catalogs, the access code and the hidden-field defaults are set only on the first
        ' request. On postback, BtnAceptar_Click works with the selections and values the browser
        ' posted.
        If Not Page.IsPostBack Then

            Dim myConnection As SqlConnection = Nothing
            'Se crea el objeto DataAdapter
            Dim dbAdapter As SqlDataAdapter = Nothing
            'Se crean los objeto Command
            Dim cmdSelect As SqlCommand
            Dim dataRead As SqlDataReader
            Dim catalogo As DataSet = Nothing
            cmdSelect = New SqlCommand
            Dim sql As String = ""
            Dim ConexionString As String = Application("Conexion")

            Try
                'Se crea el objeto Connection
                myConnection = New SqlConnection(ConexionString)
                ' If the connection cannot be opened, the user is redirected and none of the
                ' catalog queries run.
                myConnection.Open()
                cmdSelect.Connection = myConnection
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            'Estados
            Try
                sql = "Select * From TEstados"
                ' The adapter is created once here, on the open connection. Every later block
                ' reuses its SelectCommand by changing only CommandText, so each of them depends
                ' on this line succeeding. Fill leaves an already open connection open.
                dbAdapter = New SqlDataAdapter(sql, myConnection)
                catalogo = New DataSet()
                ' Each Fill adds a separately named table to the same DataSet. The names given
                ' here are the ones the DataSource lines read back.
                dbAdapter.Fill(catalogo, "TEstados")
                CEstado.DataTextField = "Descripcion"
                CEstado.DataValueField = "Estado"
                CEstado.DataSource = catalogo.Tables("TEstados").DefaultView
                CEstado.DataBind()
                ' A blank entry is inserted at index 0 so that no state is preselected. If the
                ' user leaves it, " " is the value sent as @Estado.
                CEstado.Items.Insert(0, " ")
            Catch
                ' Each catalog block has its own err code (20 for states, 21 for company types,
                ' and so on). The failing SQL goes along with the description, so the error page
                ' can show which query broke.
                Response.Redirect(Application("PaginaError") & "?back=-2&err=20&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
            End Try

            'TipoEmpresa
            Try
                sql = "Select * From TTipoEmpresa"
                dbAdapter.SelectCommand.CommandText = sql
                dbAdapter.Fill(catalogo, "TTipoEmpresa")
                CTipoEmpresa.DataTextField = "Descripcion"
                CTipoEmpresa.DataValueField = "TipoEmpresa"
                CTipoEmpresa.DataSource = catalogo.Tables("TTipoEmpresa").DefaultView
                CTipoEmpresa.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=21&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
            End Try

            'TPago
            Try
                ' Unlike the other catalogs, this list sets no DataTextField or DataValueField
                ' before binding, and its rows are ordered by Descripcion.
                sql = "Select * From TTPago Order by Descripcion"
                dbAdapter.SelectCommand.CommandText = sql
                dbAdapter.Fill(catalogo, "TTPago")
                CTipoPago.DataSource = catalogo.Tables("TTPago").DefaultView
                CTipoPago.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Err.Description & "&sql=" & sql)
            End Try


            'EstadoOperEmpresas
            Try
                sql = "Select * From TTEstadoOperEmpresas Order by EstadoOperEmpresas"
                dbAdapter.SelectCommand.CommandText = sql
                dbAdapter.Fill(catalogo, "TTEstadoOper")
                CEstadoOper.DataTextField = "Descripcion"
                CEstadoOper.DataValueField = "EstadoOperEmpresas"
                CEstadoOper.DataSource = catalogo.Tables("TTEstadoOper").DefaultView
                CEstadoOper.DataBind()
                ' Preselects the second row. If the table has fewer than two rows this assignment
                ' throws, and the catch redirects with err 22. The same applies to the two
                ' dispatch-sequence lists.
                CEstadoOper.SelectedIndex = 1
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=22&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
            End Try

            'TTSecDespacho Conductores
            Try
                ' LIKE 'CONDUCTOR%' keeps only rows whose description starts with that prefix. The
                ' vehicle list below uses 'VEHIC%' on the same table.
                sql = "Select * From TTSecDespacho Where Descripcion like 'CONDUCTOR%'"
                dbAdapter.SelectCommand.CommandText = sql
                dbAdapter.Fill(catalogo, "TTSecDespachoCon")
                CSecDespCond.DataTextField = "Descripcion"
                CSecDespCond.DataValueField = "SecDespacho"
                CSecDespCond.DataSource = catalogo.Tables("TTSecDespachoCon").DefaultView
                CSecDespCond.DataBind()
                CSecDespCond.SelectedIndex = 1
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&ref=Secuencia de Despacho en Conductores&err=23&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
            End Try

            'TTSecDespacho Vehiculos
            Try
                sql = "Select * From TTSecDespacho Where Descripcion like 'VEHIC%'"
                dbAdapter.SelectCommand.CommandText = sql
                dbAdapter.Fill(catalogo, "TTSecDespachoVeh")
                CSecDespVehi.DataTextField = "Descripcion"
                CSecDespVehi.DataValueField = "SecDespacho"
                CSecDespVehi.DataSource = catalogo.Tables("TTSecDespachoVeh").DefaultView
                CSecDespVehi.DataBind()
                CSecDespVehi.SelectedIndex = 1
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&ref=Secuencia de Despacho en Vehiculos&err=23&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
            End Try

            'TipoPeriodo
            Try
                sql = "Select * From TTipoPeriodo"
                dbAdapter.SelectCommand.CommandText = sql
                dbAdapter.Fill(catalogo, "TTipoPeriodo")
                CTipoPeriodo.DataTextField = "Descripcion"
                CTipoPeriodo.DataValueField = "TipoPeriodo"
                CTipoPeriodo.DataSource = catalogo.Tables("TTipoPeriodo").DefaultView
                CTipoPeriodo.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=25&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
            End Try

            'TTUnidadDeSaldo
            Try
                sql = "Select * From TTUnidadDeSaldo"
                dbAdapter.SelectCommand.CommandText = sql
                dbAdapter.Fill(catalogo, "TTUnidadDeSaldo")
                CUnidadDeSaldo.DataTextField = "Descripcion"
                CUnidadDeSaldo.DataValueField = "UnidadDeSaldo"
                CUnidadDeSaldo.DataSource = catalogo.Tables("TTUnidadDeSaldo").DefaultView
                CUnidadDeSaldo.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=26&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
            End Try

            'TTTipoSaldo
            Try
                sql = "Select * From TTipoSaldo"
                dbAdapter.SelectCommand.CommandText = sql
                dbAdapter.Fill(catalogo, "TTipoSaldo")
                CTipoSaldo.DataTextField = "Descripcion"
                CTipoSaldo.DataValueField = "TipoSaldo"
                CTipoSaldo.DataSource = catalogo.Tables("TTipoSaldo").DefaultView
                CTipoSaldo.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=27&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
            End Try

            'TProductos
            Try
                ' Only products with a code above zero are offered as available products.
                sql = "Select * From TProductos Where Producto > 0"
                dbAdapter.SelectCommand.CommandText = sql
                dbAdapter.Fill(catalogo, "TProductos")
                ProductosDisp.DataTextField = "Descripcion"
                ProductosDisp.DataValueField = "Producto"
                ProductosDisp.DataSource = catalogo.Tables("TProductos").DefaultView
                ProductosDisp.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=28&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
            End Try

            'Se genera un codigo de acceso remoto que no exista
            Dim existe_codo As Integer = 0
            ' The remote access code lookup uses the separate command object, bound here to the
            ' connection that is still open.
            cmdSelect.Connection = myConnection
            ' The loop repeats while the last generated code matched an existing company. It ends
            ' only when a lookup finds no row.
            Do While existe_codo <> -1

                ' Int of the scaled value gives 0 to 999999, and Left keeps at most six
                ' characters. Values below 100000 produce fewer digits; for example, 0.0421 gives
                ' 42100, which becomes "42100".
                CCodAccesoRem.Text = Left(CStr(Int(NumeroAleatorio() * 1000000)), 6)
                sql = "Select NumEmpresa From TEmpresas Where CodAccesoRem = @CodAccesoRem"
                cmdSelect.CommandTimeout = Variables.TimeOutCommand
                cmdSelect.CommandText = sql
                ' The command is reused on each pass, so clearing the parameters prevents a second
                ' @CodAccesoRem from being added.
                cmdSelect.Parameters.Clear()
                cmdSelect.Parameters.AddWithValue("@CodAccesoRem", CCodAccesoRem.Text)
                dataRead = cmdSelect.ExecuteReader()
                ' If no company has the code, Read returns False, and reading NumEmpresa then
                ' throws. The catch turns that into -1, which ends the loop.
                dataRead.Read()
                Try
                    existe_codo = dataRead("NumEmpresa")
                Catch
                    existe_codo = -1
                End Try
                ' The reader has to be closed before the next pass calls ExecuteReader on the same
                ' connection.
                dataRead.Close()
            Loop

            'Se liberar los recursos
            catalogo.Clear()
            ' The connection is closed only on this path. The redirects above end the request
            ' before reaching it.
            myConnection.Close()
            myConnection = Nothing

            LSemana1.Text = "Días de Facturación Semanal"
            LSemana2.Text = "Días Autorizados de la Semana"
            LMes1.Text = "Días de Facturación Mensual"
            LMes2.Text = "Días Autorizados del Mes"
            LHoras1.Text = "Horas Autorizadas"

            'Asignando Valores a los variables ocultos
            CFechaCaducidad.Value = FormatDateTime(DateAdd("YYYY", 5, Now), DateFormat.ShortDate)
            ' These hidden defaults are the starting flag strings that the client script edits.
            ' BtnAceptar_Click stores them as DiasDeCorte, DiasDeCorteSem, DiasAutSem, DiasAut and
            ' HorasAut. The monthly billing string starts with its last flag set, so a new form
            ' never has both billing strings all zero.
            VarDiasFacturacionMensual.Value = "0000000000000000000000000000001"
            VarDiasFacturacionSemanal.Value = "0000000"
            VarDiasAutorizadosSemanal.Value = "1111111"
            VarDiasAutorizadosMensual.Value = "0000000000000000000000000000000"
            VarHorasAutorizadas.Value = "111111111111111111111111"

            ' A fixed "General" department is listed first. Its value joins -1 and the text with
            ' '#'.
            Dim item As New System.Web.UI.WebControls.ListItem("General", "-1#General")
            Deptos.Items.Add(item)

            ' Each radio button relabels BtnDiasAutorizados and calls the page's client functions
            ' ver and QuitarTodos with different arguments. The server only attaches the script
            ' text.
            RadioDiasAutorizados1.Attributes("onclick") = "document.forma.BtnDiasAutorizados.value = 'Dias Autorizados Mensual';ver('T2',8);QuitarTodos(2);"
            RadioDiasAutorizados2.Attributes("onclick") = "document.forma.BtnDiasAutorizados.value = 'Dias Autorizados Semanal';ver('T2',7);QuitarTodos(4);"
            BtnDiasAutorizados.Attributes("onclick") = "cambiar_dias_autorizados(8);"
            BtnProductosAutorizados.Attributes("onclick") = "ver('T2',9)"
            BtnHorasAutorizadas.Attributes("onclick") = "ver('T2',10)"

        End If

    End Sub

    ''' <summary>
    ''' Saves a new company and its departments, magnetic band IDs, authorized products and log
    ''' entry inside one transaction. Any step that fails rolls back, closes the connection and
    ''' redirects to the error page with its own err code. Only a successful commit reaches the
    ''' success message.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim myConnection As SqlConnection = Nothing
        Dim transaction As SqlTransaction = Nothing
        Dim dataRead As SqlDataReader = Nothing
        Dim cmdSelect As New SqlCommand()
        Dim sql As String = ""
        Dim ConexionString As String = Application("Conexion")

        Dim ListaDeptos As Arreglos
        Dim ListaDiv1Id As Integer
        Dim ListaBandas As Arreglos
        Dim ListaDiv2Id As Integer
        ' The ten option fields are joined in order 1 to 10, with no separator. The position of
        ' each character therefore depends on this order, and the same holds for the driver and
        ' vehicle variants below.
        Dim Opciones As String = COpcion1.Text & COpcion2.Text & COpcion3.Text & COpcion4.Text & COpcion5.Text & COpcion6.Text & COpcion7.Text & COpcion8.Text & COpcion9.Text & COpcion10.Text
        Dim OpcionesCond As String = COpcion1Cond.Value & COpcion2Cond.Value & COpcion3Cond.Value & COpcion4Cond.Value & COpcion5Cond.Value & COpcion6Cond.Value & COpcion7Cond.Value & COpcion8Cond.Value & COpcion9Cond.Value & COpcion10Cond.Value
        Dim OpcionesVehi As String = COpcion1Vehi.Value & COpcion2Vehi.Value & COpcion3Vehi.Value & COpcion4Vehi.Value & COpcion5Vehi.Value & COpcion6Vehi.Value & COpcion7Vehi.Value & COpcion8Vehi.Value & COpcion9Vehi.Value & COpcion10Vehi.Value

        'Se une el RFC a partir de sus dos partes
        If Len(CRFC.Text) <= 12 Then
            ' The two RFC parts are joined with a space only when the first part has 12 characters
            ' or fewer. For example, "ABC010101" and "XY1" give "ABC010101 XY1", while a
            ' 13-character first part is joined directly. CRFC.Text itself is overwritten, so the
            ' duplicate check, the insert and the success message all use the joined value.
            CRFC.Text = CRFC.Text & " " & CRFC2.Text
        Else
            CRFC.Text = CRFC.Text & CRFC2.Text
        End If

        'No permite dar de Alta una empresa si no eligen Dias de Facturacion
        If (VarDiasFacturacionMensual.Value = "0000000000000000000000000000000" And VarDiasFacturacionSemanal.Value = "0000000") Then
            Return   'No permite grabar lo hace por el Cliente vbscript
        End If

        ' Company types 0 and 3 must have a maximum credit of "0". The comparison is on text, so
        ' "0.00" counts as different from "0" and triggers the redirect.
        If (CTipoEmpresa.SelectedItem.Value() = 0 Or CTipoEmpresa.SelectedItem.Value() = 3) And CCreditoMaximo.Text <> "0" Then
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=No se puede Dar de alta la Empresa de Efectivo o Esporadica si el Credito Maximo es diferente de CERO")
        End If

        myConnection = New SqlConnection(ConexionString)
        myConnection.Open()
        ' Every command below shares this transaction through cmdSelect. Nothing is kept unless
        ' the commit at the end succeeds.
        transaction = myConnection.BeginTransaction()
        cmdSelect.Connection = myConnection
        cmdSelect.Transaction = transaction

        'Verifica que la Razon Social, las siglas y el RFC no existan

        sql = "Select " _
           & "	RazonSocial=(Select NumEmpresa From TEmpresas Where RazonSocial=@RazonSocial), " _
           & "Siglas=(Select NumEmpresa From TEmpresas Where Siglas=@Siglas),RFC=(Select NumEmpresa From TEmpresas Where RFC=@RFC) "

        ' One query returns a single row with three subqueries. Each column is NULL when no
        ' company has that business name, acronym or RFC, and holds the existing NumEmpresa when
        ' one does.
        cmdSelect.CommandTimeout = Variables.TimeOutCommand
        cmdSelect.CommandText = sql
        cmdSelect.Parameters.Clear()
        cmdSelect.Parameters.AddWithValue("@RazonSocial", CRazonSocial.Text)
        cmdSelect.Parameters.AddWithValue("@Siglas", CSiglas.Text)
        cmdSelect.Parameters.AddWithValue("@RFC", CRFC.Text)
        dataRead = cmdSelect.ExecuteReader()

        dataRead.Read()
        ' The checks run in the order business name, acronym, RFC, with err codes 1, 2 and 3. Only
        ' the first match is reported, and the existing company number is passed as ref.
        If IsNumeric(dataRead("RazonSocial")) Then
            Dim NumEmpresaExistente As String = dataRead("Razonsocial")
            dataRead.Close()
            transaction.Rollback()
            myConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1&ref=" & NumEmpresaExistente & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End If
        If IsNumeric(dataRead("Siglas")) Then
            Dim NumEmpresaExistente As String = dataRead("Siglas")
            dataRead.Close()
            transaction.Rollback()
            myConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=2&ref=" & NumEmpresaExistente & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End If
        If IsNumeric(dataRead("RFC")) Then
            Dim NumEmpresaExistente As String = dataRead("RFC")
            dataRead.Close()
            transaction.Rollback()
            myConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=3&ref=" & NumEmpresaExistente & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End If
        ' Reached only when none of the three values exists. The reader must be closed before the
        ' insert reuses the command.
        dataRead.Close()

        Dim mostrar_ctd As Integer

        ' The checkbox is stored as 0 or 1. The string "1" is converted to the Integer variable.
        If CPermitirVentasCTD.Checked = False Then
            mostrar_ctd = 0
        Else
            mostrar_ctd = "1"
        End If

        If VarDiasFacturacionMensual.Value = "0000000000000000000000000000000" And VarDiasFacturacionSemanal.Value = "0000000" Then
            VarDiasFacturacionMensual.Value = "0000000000000000000000000000001"
        End If

        ' If both authorized-days strings arrive all zero, weekly authorization falls back to
        ' "1111111" and the monthly string stays all zero.
        If VarDiasAutorizadosSemanal.Value = "0000000" And VarDiasAutorizadosMensual.Value = "0000000000000000000000000000000" Then
            VarDiasAutorizadosSemanal.Value = "1111111"
            VarDiasAutorizadosMensual.Value = "0000000000000000000000000000000"
        End If

        'Inserta datos de la empresa
        Try

            ' Set DateFormat dmy makes SQL Server read the date text from @FechaCaducidad as
            ' day-month-year. Saldo, SaldoEnProceso and Firma are fixed to 0 for a new company.
            sql = "Set DateFormat dmy " _
               & "Insert Into TEmpresas " _
               & "(RazonSocial,Siglas,Direccion,Colonia,Estado,Ciudad,CodigoPostal,Telefono,Fax,RFC," _
               & "DiasDeCorteSem,DiasDeCorte,CreditoMaximo,TipoEmpresa,EstadoOper,Saldo,SaldoEnProceso," _
               & "CodAccesoRem,SecDespCond,SecDespVehi,CargaMaxPeriodo,TipoPeriodo,CargaMaxpVenta,FechaCaducidad," _
               & "UnidadDeSaldo,TipoSaldo,DiasAutSem,DiasAut,HorasAut,Firma,DiasCreditoFact,PermitirVentasCtd,CURP, NumFactVencidas, NumeroCuenta, Definible1, Definible2, Definible3, Opciones, OpcionesCond, OpcionesVehi, Email, TipoPagoDefault, NumCtaPagoDefault) " _
               & "Values(@RazonSocial,@Siglas,@Direccion,@Colonia,@Estado,@Ciudad,@CodigoPostal,@Telefono,@Fax,@RFC," _
               & "@DiasDeCorteSem,@DiasDeCorte,@CreditoMaximo,@TipoEmpresa,@EstadoOper,0,0," _
               & "@CodAccesoRem,@SecDespCond,@SecDespVehi,@CargaMaxPeriodo,@TipoPeriodo,@CargaMaxpVenta,@FechaCaducidad," _
               & "@UnidadDeSaldo,@TipoSaldo,@DiasAutSem,@DiasAut,@HorasAut,0,@DiasCreditoFact,@PermitirVentasCtd,@CURP, @NumFactVencidas, @NumeroCuenta, @Definible1, @Definible2, @Definible3, @Opciones, @OpcionesCond, @OpcionesVehi, @Email, @TipoPagoDefault, @NumCtaPagoDefault)"

            cmdSelect.CommandTimeout = Variables.TimeOutCommand
            cmdSelect.CommandText = sql
            cmdSelect.Parameters.Clear()
            cmdSelect.Parameters.AddWithValue("@RazonSocial", CRazonSocial.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@Siglas", CSiglas.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@Direccion", CDireccion.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@Colonia", CColonia.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@Estado", CEstado.SelectedItem.Value())
            cmdSelect.Parameters.AddWithValue("@Ciudad", CCiudad.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@CodigoPostal", CCodigoPostal.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@Telefono", CTelefono.Text.Trim())
            ' A space is appended after trimming, so an empty fax field is stored as a single
            ' space rather than an empty string.
            cmdSelect.Parameters.AddWithValue("@Fax", CFax.Text.Trim() & " ")
            cmdSelect.Parameters.AddWithValue("@RFC", CRFC.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@DiasDeCorteSem", VarDiasFacturacionSemanal.Value)
            cmdSelect.Parameters.AddWithValue("@DiasDeCorte", VarDiasFacturacionMensual.Value)
            cmdSelect.Parameters.AddWithValue("@CreditoMaximo", CCreditoMaximo.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@TipoEmpresa", CTipoEmpresa.SelectedItem.Value())
            cmdSelect.Parameters.AddWithValue("@EstadoOper", CEstadoOper.SelectedItem.Value())
            ' This is the code chosen on the first GET and carried in CCodAccesoRem. It is not
            ' checked for uniqueness again here.
            cmdSelect.Parameters.AddWithValue("@CodAccesoRem", CCodAccesoRem.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@SecDespCond", CSecDespCond.SelectedItem.Value())
            cmdSelect.Parameters.AddWithValue("@SecDespVehi", CSecDespVehi.SelectedItem.Value())
            cmdSelect.Parameters.AddWithValue("@CargaMaxPeriodo", CCargaMaxPeriodo.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@TipoPeriodo", CTipoPeriodo.SelectedItem.Value())
            cmdSelect.Parameters.AddWithValue("@CargaMaxpVenta", CCargaMaxpVenta.Text.Trim())
            ' This value is the hidden field, five years from the day the form was first shown,
            ' formatted as a short date.
            cmdSelect.Parameters.AddWithValue("@FechaCaducidad", CFechaCaducidad.Value)
            cmdSelect.Parameters.AddWithValue("@UnidadDeSaldo", CUnidadDeSaldo.SelectedItem.Value())
            cmdSelect.Parameters.AddWithValue("@TipoSaldo", CTipoSaldo.SelectedItem.Value())
            cmdSelect.Parameters.AddWithValue("@DiasAutSem", VarDiasAutorizadosSemanal.Value)
            cmdSelect.Parameters.AddWithValue("@DiasAut", VarDiasAutorizadosMensual.Value)
            cmdSelect.Parameters.AddWithValue("@HorasAut", VarHorasAutorizadas.Value)
            cmdSelect.Parameters.AddWithValue("@DiasCreditoFact", CDiasCreditoFact.Text)
            cmdSelect.Parameters.AddWithValue("@PermitirVentasCtd", mostrar_ctd)
            cmdSelect.Parameters.AddWithValue("@CURP", CCURP.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@NumFactVencidas", CNumFactVencidas.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@NumeroCuenta", CNumeroCuenta.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@Definible1", CDefinible1.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@Definible2", CDefinible2.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@Definible3", CDefinible3.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@Opciones", Opciones)
            cmdSelect.Parameters.AddWithValue("@OpcionesCond", OpcionesCond)
            cmdSelect.Parameters.AddWithValue("@OpcionesVehi", OpcionesVehi)
            cmdSelect.Parameters.AddWithValue("@Email", CEmail.Text.Trim())
            cmdSelect.Parameters.AddWithValue("@TipoPagoDefault", CTipoPago.SelectedItem.Value.ToString().Trim())
            cmdSelect.Parameters.AddWithValue("@NumCtaPagoDefault", txtNumCtaPago.Text.Trim())
            cmdSelect.ExecuteNonQuery()

        Catch
            transaction.Rollback()
            myConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=101&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        'Obtiene el ultimo numero de empresa asignado
        Dim NumEmpresa As Integer
        Try

            cmdSelect.CommandTimeout = Variables.TimeOutCommand
            ' @@IDENTITY returns the last identity value created on this connection, here the new
            ' TEmpresas row. It becomes NumEmpresa for every child row inserted below.
            cmdSelect.CommandText = "Select @@IDENTITY as ident"
            cmdSelect.Parameters.Clear()
            dataRead = cmdSelect.ExecuteReader()

            dataRead.Read()
            NumEmpresa = dataRead("ident")
            dataRead.Close()
        Catch
            transaction.Rollback()
            myConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1001&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        'Crea los objetos de Arreglo
        ListaDeptos = New Arreglos
        ' The posted Deptos value is passed to Arreglos.Descripcion, and the resulting Desripcions
        ' array is read item by item. Each item that is not empty becomes a TDeptos row for the
        ' new company.
        Try
            'Se cargan los datos en los objetos de Arreglo obtenidos los valores del html
            ListaDeptos.Descripcion(Request("Deptos"))
            'Deptos
            For ListaDiv1Id = 0 To ListaDeptos.Desripcions.Length - 1
                'Si existe, Inserta los datos
                If Not (ListaDeptos.Desripcions.GetValue(ListaDiv1Id).ToString = "") Then
                    cmdSelect.CommandTimeout = Variables.TimeOutCommand
                    ' NumEmpresa is an Integer, so only its digits are concatenated. The
                    ' description travels as a parameter.
                    cmdSelect.CommandText = "Insert Into TDeptos (Descripcion, Numempresa) values (@Descripcion," & NumEmpresa.ToString & ")"
                    cmdSelect.Parameters.Clear()
                    cmdSelect.Parameters.AddWithValue("@Descripcion", ListaDeptos.Desripcions.GetValue(ListaDiv1Id).ToString.Trim)
                    cmdSelect.ExecuteNonQuery()
                End If
            Next

        Catch
            transaction.Rollback()
            myConnection.Close()
            ' The ref sent to the error page is the item at the index where the loop stopped.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=106&ref=" & ListaDeptos.Desripcions.GetValue(ListaDiv1Id).ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        'Se crean los objetos de Arreglo
        ListaBandas = New Arreglos
        Try
            'Se cargan los datos en los objetos de Arreglo obtenidos los valores del html
            ListaBandas.Descripcion(Request("IDBandasMagneticas"))
            'IDBandasMagneticas
            For ListaDiv2Id = 0 To ListaBandas.Desripcions.Length - 1
                'Si existe, Inserta los datos
                If Not (ListaBandas.Desripcions.GetValue(ListaDiv2Id).ToString.Trim = "") Then
                    cmdSelect.CommandTimeout = Variables.TimeOutCommand
                    cmdSelect.CommandText = "Insert Into TIDBandaMagnetica (IDBandaMagnetica, Numempresa) values (@IDBandaMagnetica," & NumEmpresa.ToString & ")"
                    cmdSelect.Parameters.Clear()
                    cmdSelect.Parameters.AddWithValue("@IDBandaMagnetica", ListaBandas.Desripcions.GetValue(ListaDiv2Id).ToString.Trim)
                    cmdSelect.ExecuteNonQuery()
                End If
            Next

        Catch
            transaction.Rollback()
            myConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & ListaBandas.Desripcions.GetValue(ListaDiv2Id).ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        Dim Seleccionados As Array
        Try
            'Selecciona los productos autorizados
            Seleccionados = Split(Request("ProductosAut"), ",")
            For ListaDiv1Id = 0 To Seleccionados.Length - 1
                If Seleccionados.GetValue(ListaDiv1Id).ToString <> "" Then
                    cmdSelect.CommandTimeout = Variables.TimeOutCommand
                    ' No column list is given, so the values fill TProductosAut columns by
                    ' position: the literal 'E', the company number, then the product code.
                    cmdSelect.CommandText = "Insert Into TProductosAut Values ('E'," & NumEmpresa.ToString & ",@Producto)"
                    cmdSelect.Parameters.Clear()
                    cmdSelect.Parameters.AddWithValue("@Producto", Seleccionados.GetValue(ListaDiv1Id).ToString)
                    cmdSelect.ExecuteNonQuery()
                End If
            Next
        Catch
            transaction.Rollback()
            myConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=117&ref=" & ProductosAut.Items(ListaDiv1Id).Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        'Inserta la Bitacora
        Try
            ' Builds the log text from the acronym, the credit rounded to two decimals, the
            ' overdue-invoice count, the credit days and the first two characters of the company
            ' type and operating state texts. For example, acronym "ABC" and credit "1500.456"
            ' start the text as "ABC CM:1500.46". A non-numeric credit, or a type or state text
            ' shorter than two characters, throws here and rolls the whole save back.
            Dim Descripcion As String = CSiglas.Text.Trim & " CM:" & Math.Round(CDbl(CCreditoMaximo.Text), 2).ToString.Trim & " FV:" & CNumFactVencidas.Text.Trim & _
                " DC:" & CDiasCreditoFact.Text.Trim & " TE:" & CTipoEmpresa.SelectedItem.Text.Substring(0, 2) & _
                " EO:" & CEstadoOper.SelectedItem.Text.Substring(0, 2)
            sql = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) Values (@NumUsuario," & NumEmpresa.ToString & ",@Descripcion)"
            cmdSelect.CommandTimeout = Variables.TimeOutCommand
            cmdSelect.CommandText = sql
            cmdSelect.Parameters.Clear()
            ' The acting user is the number shown in CNumUsuario, filled by Permiso when the page
            ' loaded.
            cmdSelect.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmdSelect.Parameters.AddWithValue("@Descripcion", "Alta Emp: " & Descripcion)
            cmdSelect.ExecuteNonQuery()
        Catch
            transaction.Rollback()
            myConnection.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Alta de Empresa: " & CRazonSocial.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        End Try

        Try
            ' If the commit fails, the catch rolls back and redirects with err 140. Finally closes
            ' the connection on both paths, including when the redirect ends the request.
            transaction.Commit()
        Catch
            transaction.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=140&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sql))
        Finally
            ' Liberamos los objetos Connection
            myConnection.Close()
            myConnection = Nothing
        End Try
        ' The four messages are shown by selvoto.asp through mensaje=1, the same way the
        ' permission-denied messages are in Page_Load.
        Session("mensaje1") = "Alta de Empresa"
        Session("mensaje2") = "Razon Social: " & CRazonSocial.Text
        Session("mensaje3") = "Siglas: " & CSiglas.Text
        Session("mensaje4") = "RFC: " & CRFC.Text
        Response.Redirect("/privivan/selvoto.asp?mensaje=1")

    End Sub

    Private Sub CPermitirVentasCTD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CPermitirVentasCTD.CheckedChanged

    End Sub

End Class
