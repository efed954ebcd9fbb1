Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Partial Class alta_despachador
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included, before any button handler. It refreshes the
    ''' validation identifier and checks permission option 22 first. Only the first load fills the
    ''' lists and defaults; on a postback the controls keep their state and the click handlers read
    ''' it.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim PrivOpc As Integer
        Dim cnTemp As SqlConnection, cmTemp As SqlCommand, rdTemp As SqlDataReader
        Dim daTemp As SqlDataAdapter, dsTemp As DataSet
        Dim Qry As String
        Dim conex As String

        Try
            ' The identifier is recomputed on each request from the stored session value and the
            ' posted idenvalidar2 in mode 1. It is then copied to the hidden idenvalidar field,
            ' which the cancel button and BtnLeer_Click send back. Any failure sends the user to
            ' the error page with code 1100.
            Session.Item("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session.Item("idenvalidar") = Identificador.ObtenerIdentificador(CType(Application("Conexion"), String), CType(Session("IDSession"), String), CType(Session.Item("idenvalidar"), String), Request.Item("idenvalidar2"), 1)
            Me.idenvalidar.Value = CType(Session("idenvalidar"), String)
        Catch
            ' Response.Redirect ends the current response, so nothing after this runs once an
            ' identifier cannot be obtained.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' After Permiso returns 1, this object also supplies SobreNombre and NumUsuario for the
        ' user labels.
        Dim Selvoto As New ClassSelvoto

        'Check Privilegios
        PrivOpc = Selvoto.Permiso(CType(Application("Conexion"), String), CType(Session.Item("idenvalidar"), String), 22)
        ' Each handled result except 1 redirects away. Code 1 lets the page build, and any value
        ' other than 0, -1, 1 or 2 also lets the page build without filling the user labels.
        ' CNumUsuario must be set here, because BtnAceptar_Click writes it to the log table.
        Select Case PrivOpc
            Case 0
                ' Code 0 is handled as a database problem, so the error page gets the
                ' application's database and server names.
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session.Item("mensaje1") = "Usuario no tiene Privilegios"
                Session.Item("mensaje2") = "Privilegio Denegado: Alta Despachador"
                Session.Item("mensaje3") = "Opcion: Editar Despachador"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session.Item("mensaje1") = "Usuario Suspendido"
                Session.Item("mensaje2") = "Pongase en Contacto con"
                Session.Item("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        ' The lists and default values are loaded only once. Rebinding them on a postback would
        ' reset the user's selections before BtnAceptar_Click reads them.
        If Not Page.IsPostBack Then

            cnTemp = Nothing
            cmTemp = New SqlClient.SqlCommand
            rdTemp = Nothing
            daTemp = Nothing
            dsTemp = New DataSet()
            Qry = ""
            conex = CType(Application("Conexion"), String)

            Try
                ' A single connection serves every query of the first load and is closed in the
                ' Finally of the kiosk check at the end.
                cnTemp = New SqlClient.SqlConnection(conex)
                cnTemp.Open()
                cmTemp.Connection = cnTemp
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
            End Try

            Try
                'Cargar Estados
                Qry = "Select EstadoOper, RTrim(LTrim(Descripcion)) as Descripcion From TTEstadoOper Where EstadoOper not in (1)"
                ' Status 1 is left out of the choices. The default becomes the item whose text is
                ' "FUERA TURNO"; if no item has that text, IndexOf returns -1 and nothing is
                ' preselected.
                daTemp = New SqlDataAdapter(Qry, cnTemp)
                daTemp.Fill(dsTemp, "TTEstadoOper")
                CEstadoOper.DataSource = dsTemp.Tables("TTEstadoOper").DefaultView
                CEstadoOper.DataBind()
                CEstadoOper.SelectedIndex = CEstadoOper.Items.IndexOf(CEstadoOper.Items.FindByText("FUERA TURNO"))
            Catch
                cnTemp.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=22&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
            End Try

            Try
                'Cargar Tipos de Venta
                Qry = "Select Descripcion, TipoVenta From TTipoVenta Where (TipoVenta = 1) or (TipoVenta > 3) "
                ' The adapter built for the status query is reused with new SQL; its connection
                ' stays the same.
                daTemp.SelectCommand.CommandText = Qry
                daTemp.Fill(dsTemp, "TTipoVenta")
                CTipoVenta.DataSource = dsTemp.Tables("TTipoVenta").DefaultView
                CTipoVenta.DataBind()
                ' Sale type 1 is preselected. The query allows only type 1 or types above 3.
                ' Whether this list is visible later decides which INSERT BtnAceptar_Click builds.
                CTipoVenta.SelectedIndex = CTipoVenta.Items.IndexOf(CTipoVenta.Items.FindByValue("1"))
            Catch
                'Si marca error entonces la DB es monoproducto
                CTipoVenta.Visible = False
            End Try

            'Incializar el campo de Dias Autorizados
            '----------------------------------------------------------------------------
            '----------------------------------------------------------------------------
            VarDiasAutorizadosSemanal.Value = "1111111"
            ' Default schedule: the weekly string has seven set flags, matching the count of 7
            ' shown in DiasAutorizados, and the monthly string has every flag cleared. These
            ' hidden values are posted back as-is and stored in DiasAutSem and DiasAut.
            VarDiasAutorizadosMensual.Value = "0000000000000000000000000000000"
            BtnDiasAutorizados.Value = "Días Autorizados Semanal"
            DiasAutorizados.Text = "7"
            RadioDiasAutorizados1.Checked = False
            ' Weekly mode starts selected. The client handlers below switch the button caption and
            ' call the page scripts ver, QuitarTodos and cambiar_dias_autorizados to change the
            ' visible panel.
            RadioDiasAutorizados2.Checked = True
            BtnDiasAutorizados.Attributes("onclick") = "cambiar_dias_autorizados(4)"
            RadioDiasAutorizados1.Attributes("onclick") = "document.forma.BtnDiasAutorizados.value = 'Dias Autorizados Mensual';ver('T2',4);QuitarTodos(2);"
            RadioDiasAutorizados2.Attributes("onclick") = "document.forma.BtnDiasAutorizados.value = 'Dias Autorizados Semanal';ver('T2',3);QuitarTodos(4);"

            BtnProductosAutorizados.Attributes("onclick") = "ver('T2',5)"
            BtnHorasAutorizadas.Attributes("onclick") = "ver('T2',6)"
            '----------------------------------------------------------------------------
            '----------------------------------------------------------------------------

            'Incializar el campo de Horas Autorizadas
            '----------------------------------------------------------------------------
            '----------------------------------------------------------------------------
            VarHorasAutorizadas.Value = "111111111111111111111111"
            ' The expiration date defaults to one month from today, in the server's short date
            ' format. The insert parses it under Set DateFormat dmy, so that format must put the
            ' day before the month. For example, 05/03 is read as the 5th of March.
            CFechaCaducidad.Value = FormatDateTime(DateAdd(DateInterval.Month, 1, Now()), DateFormat.ShortDate)
            '----------------------------------------------------------------------------
            '----------------------------------------------------------------------------

            'Cargar Productos Autorizados
            Try
                ' Only products with a positive code are offered. The chosen ones come back as the
                ' comma-separated ProductosAut request value that BtnAceptar_Click splits.
                Qry = "Select Producto, Descripcion From TProductos Where Producto > 0"
                daTemp = New SqlDataAdapter(Qry, cnTemp)
                daTemp.Fill(dsTemp, "Productos")
                ProductosDisp.DataTextField = "Descripcion"
                ProductosDisp.DataValueField = "Producto"
                ProductosDisp.DataSource = dsTemp.Tables("Productos").DefaultView
                ProductosDisp.DataBind()

            Catch
                cnTemp.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=28&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
            End Try

            LSemana2.Text = "Dias Autorizados Semanal"
            LMes2.Text = "Dias Autorizados Mensual"
            LHoras1.Text = "Horas Autorizadas"

            ' Cancel navigates on the client and carries the current validation identifier, so no
            ' postback happens.
            BtnCancelar.Attributes("onclick") = "location='/privivan/selvoto.asp?idenvalidar='+document.forma.idenvalidar.value;"

            'Checar la Configuración para Ver las Opciones de Kiosco que hay
            Try
                ' The kiosk options panel is shown only when at least one kiosk row with NumEs > 0
                ' exists. Errors here are swallowed, so the panel stays hidden and the page still
                ' loads.
                Qry = "Select Count(*) as Cuantos From TKioscosSelvoto Where NumEs > 0 "
                ' Se cambio por timeout de grafica
                cmTemp.CommandTimeout = Variables.TimeOutCommand
                cmTemp.CommandText = Qry
                rdTemp = cmTemp.ExecuteReader()
                rdTemp.Read()

                If CType(rdTemp("Cuantos"), Integer) > 0 Then
                    PanelKiosco.Visible = True
                End If
            Catch
            Finally
                ' This Finally is the only place the first-load connection is closed on the normal
                ' path; the earlier Catch blocks close it before redirecting.
                cnTemp.Close()
                cnTemp = Nothing
            End Try

        Else

        End If

    End Sub

    ''' <summary>
    ''' Saves the new dispatcher inside one transaction. The steps run in order: check the
    ''' identifier, insert the dispatcher, read its new number, link the identifier, insert the
    ''' authorized products, write a log row, and commit. Any failing step rolls back and redirects
    ''' with its own error code, so no partial record is kept.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim cnTemp As SqlClient.SqlConnection = Nothing, I As Integer, cmTemp As New SqlClient.SqlCommand, NumDespNuevo As Integer, CadenaOpcionesKiosco As String = ""
        Dim conex As String = CType(Application("Conexion"), String), Qry As String
        Dim rdtemp As SqlClient.SqlDataReader = Nothing, TTemp As SqlTransaction = Nothing

        Qry = ""
        Try
            cnTemp = New SqlClient.SqlConnection(conex)
            cnTemp.Open()
            ' Every command below runs on cmTemp, so each one is enlisted in this transaction.
            TTemp = cnTemp.BeginTransaction()
            cmTemp.Connection = cnTemp
            cmTemp.Transaction = TTemp
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        End Try


        ' Builds a fixed 10-character flag string with one position per kiosk option. For example,
        ' with three options where the first and third are checked, the result is "1010000000".
        ' Options beyond the tenth are ignored.
        For I = 1 To 10
            'Cargar Las opciones de Kiosco
            If Me.ChkOpcionesKiosco.Items.Count >= I Then
                If Me.ChkOpcionesKiosco.Items.Item(I - 1).Selected Then
                    CadenaOpcionesKiosco = CadenaOpcionesKiosco & "1"
                Else
                    CadenaOpcionesKiosco = CadenaOpcionesKiosco & "0"
                End If
            Else
                CadenaOpcionesKiosco = CadenaOpcionesKiosco & "0"
            End If
        Next

        'Validar si el Identificador no esta en uso
        Try
            ' The identifier must already exist with TLocalizacionId 1 or lower. When no row
            ' matches, Read returns False and reading the column throws, which leads to error 359.
            ' Qry only receives the value to force that read.
            Qry = "Select * From TIdentificadores Where TLocalizacionId<=1 and Identificador=@Identificador"
            cmTemp.Parameters.Clear()
            cmTemp.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
            cmTemp.CommandTimeout = Variables.TimeOutCommand
            cmTemp.CommandText = Qry
            rdtemp = cmTemp.ExecuteReader()
            rdtemp.Read()
            Qry = CType(rdtemp("Identificador"), String)
            rdtemp.Close()
        Catch
            cnTemp.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=359&ref=" + CIdentificador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        End Try
        rdtemp.Close()
        ' The parameters are rebuilt for the insert. CargaMax and CreditoMax are sent as text and
        ' converted by SQL Server to numeric(18,4); text that cannot be converted makes the insert
        ' fail with error 104.
        cmTemp.Parameters.Clear()
        cmTemp.Parameters.AddWithValue("@Identificador", CIdentificador.Text)
        cmTemp.Parameters.AddWithValue("@Nombre", CNombre.Text)
        cmTemp.Parameters.AddWithValue("@SobreNombre", CSobreNombre.Text)
        cmTemp.Parameters.AddWithValue("@CargaMax", CCargaMax.Text)
        cmTemp.Parameters.AddWithValue("@CreditoMax", CCreditoMax.Text)
        cmTemp.Parameters.AddWithValue("@EstadoOper", CEstadoOper.SelectedItem.Value.ToString)
        cmTemp.Parameters.AddWithValue("@FechaCaducidad", CFechaCaducidad.Value)
        cmTemp.Parameters.AddWithValue("@DiasAutSem", VarDiasAutorizadosSemanal.Value.ToString)
        cmTemp.Parameters.AddWithValue("@DiasAut", VarDiasAutorizadosMensual.Value.ToString)
        cmTemp.Parameters.AddWithValue("@HorasAut", VarHorasAutorizadas.Value.ToString)
        cmTemp.Parameters.AddWithValue("@OpcionesKiosco", CadenaOpcionesKiosco)
        'Selección para ver si la DB es multiproducto o monoproducto
        If CTipoVenta.Visible = True Then
            ' Set DateFormat dmy runs in the same batch, so the FechaCaducidad string is read as
            ' day/month/year.
            Qry = "Set DateFormat dmy " & _
                  "Insert Into TDespachadores " & _
                  "(Identificador, Nombre, SobreNombre, CargaMax, CreditoMax, EstadoOper, FechaCaducidad, DiasAutSem, DiasAut, HorasAut, OpcionesKiosco, TipoVenta) " & _
                  "values (@Identificador,@Nombre,@SobreNombre," & _
                  "Convert(numeric(18,4), @CargaMax),Convert(numeric(18,4), @CreditoMax)," & _
                  "@EstadoOper," & _
                  "@FechaCaducidad," & _
                  "@DiasAutSem," & _
                  "@DiasAut," & _
                  "@HorasAut," & _
                  "@OpcionesKiosco,@TipoVenta)"
            ' @TipoVenta exists only in this branch, because the single-product INSERT has no
            ' TipoVenta column.
            cmTemp.Parameters.AddWithValue("@TipoVenta", CTipoVenta.SelectedItem.Value.ToString)
        Else
            Qry = "Set DateFormat dmy " & _
                "Insert Into TDespachadores " & _
                "(Identificador, Nombre, SobreNombre, CargaMax, CreditoMax, EstadoOper, FechaCaducidad, DiasAutSem, DiasAut, HorasAut, OpcionesKiosco) " & _
                "values (@Identificador,@Nombre,@SobreNombre," & _
                "Convert(numeric(18,4), @CargaMax),Convert(numeric(18,4), @CreditoMax)," & _
                "@EstadoOper," & _
                    "@FechaCaducidad," & _
                    "@DiasAutSem," & _
                    "@DiasAut," & _
                    "@HorasAut," & _
                    "@OpcionesKiosco)"
        End If
        'Crear Transaccion y Checar por error de IDENTITY
        cmTemp.CommandTimeout = Variables.TimeOutCommand
        cmTemp.CommandText = Qry

        Try
            cmTemp.ExecuteNonQuery()
        Catch
            TTemp.Rollback()
            cnTemp.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=104&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        End Try

        Try
            cmTemp.CommandTimeout = Variables.TimeOutCommand
            ' The value is read on the same connection and transaction right after the insert. It
            ' becomes NumDespNuevo, the dispatcher number used by the identifier, product and log
            ' statements.
            cmTemp.CommandText = "Select @@IDENTITY as ident"
            rdtemp = cmTemp.ExecuteReader()
            rdtemp.Read()
            NumDespNuevo = CType(rdtemp("ident"), Integer)
            rdtemp.Close()
        Catch
            TTemp.Rollback()
            cnTemp.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1005&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        End Try

        Try
            ' Marks the identifier with TLocalizacionId 4 and links it to the new dispatcher
            ' through NumProp, so the check at the top will reject it next time.
            Qry = "Update TIdentificadores set TLocalizacionId = 4, NumProp = " & NumDespNuevo.ToString & " Where Identificador = @Identificador and Identificador <> '0000000000000000'"
            cmTemp.Parameters.Clear()
            cmTemp.Parameters.AddWithValue("@Identificador", CIdentificador.Text)

            cmTemp.CommandTimeout = Variables.TimeOutCommand
            cmTemp.commandText = Qry

            cmTemp.executeNonQuery()
        Catch
            TTemp.Rollback()
            cnTemp.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=372&ref=" + CIdentificador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        End Try

        'Insertar los productos Autorizados
        Dim DatosSplit As Array = Nothing
        Try

            ' Empty entries are skipped. For example, "3,5," inserts products 3 and 5 only. Each
            ' row stores 'D', the new dispatcher number and the product code.
            DatosSplit = Split(Request("ProductosAut"), ",")
            For I = 0 To DatosSplit.Length - 1
                If (DatosSplit.GetValue(I).ToString()) <> "" Then
                    cmTemp.CommandTimeout = Variables.TimeOutCommand
                    cmTemp.CommandText = "Insert Into TProductosAut Values ('D'," & NumDespNuevo.ToString & ",@Producto)"
                    cmTemp.Parameters.Clear()
                    cmTemp.Parameters.AddWithValue("@Producto", DatosSplit.GetValue(I).ToString)
                    cmTemp.ExecuteNonQuery()
                End If
            Next I
        Catch
            TTemp.Rollback()
            cnTemp.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1190&ref=" + DatosSplit.GetValue(I).ToString + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        End Try

        Try
            Qry = "Insert Into TBitacora (NumUsuario, NumDespachador, Descripcion) " & _
                   "Values (@NumUsuario, " & NumDespNuevo.ToString & ",@Descripcion)"
            cmTemp.Parameters.Clear()
            cmTemp.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' Left keeps at most 39 characters of the name. With the 21-character prefix, the
            ' description is at most 60 characters long.
            cmTemp.Parameters.AddWithValue("@Descripcion", "Alta de Despachador: " & Left(CNombre.Text, 39))
            cmTemp.CommandTimeout = Variables.TimeOutCommand
            cmTemp.CommandText = Qry
            cmTemp.ExecuteNonQuery()
        Catch
            TTemp.Rollback()
            cnTemp.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Alta Despachador: " + CNombre.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        End Try

        Try
            ' Only this commit makes the earlier writes permanent; every failure before it ended
            ' in a rollback.
            TTemp.Commit()
        Catch
            TTemp.Rollback()
            Response.Redirect(Application("PaginaError") + "?err=143&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Qry))
        Finally
            cnTemp.Close()
            cnTemp = Nothing
        End Try
        ' The message page shows these three session texts when called with mensaje=1.
        Session.Item("mensaje1") = "Alta de Despachador"
        Session.Item("mensaje2") = "Nombre: " & CNombre.Text
        Session.Item("mensaje3") = "Nombre Corto: " & CSobreNombre.Text
        Response.Redirect("/privivan/selvoto.asp?mensaje=1")

    End Sub

    ''' <summary>
    ''' Fills the identifier box using mode 2 and the posted idenvalidar field. Page_Load has
    ''' already refreshed the session value on this postback. Any failure redirects with error 1100.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            CIdentificador.Text = Identificador.ObtenerIdentificador(CType(Application("Conexion"), String), CType(Session("IDSession"), String), Request("idenvalidar"), Request.Item("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
    End Sub
End Class
