Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

''' <summary>
''' Web Forms page that edits one TCentrosSelvoto record, chosen by the NumCentro request value. On
''' every request Page_Load refreshes the session identifier and checks the DC_Cambio permission,
''' redirecting away on failure; on the first request only, it fills the company list and the form
''' from the database and counts the linked TIdentificadores rows into a hidden field. Clicking
''' Aceptar reloads the stored company, last charge date, balance and identifier count for the
''' original number and decides whether the edit is allowed. ModificarCentro then updates the
''' centre, renumbers its identifiers and writes a TBitacora entry in one transaction. Cancel and a
''' successful save both return to the centre list.
''' </summary>
Public Class modifica_centro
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
        '******************Obtenemos Parametros Id y idenvalidar para la autentificacion
        Try
            ' Runs on postbacks too, so the validation identifier is refreshed before every
            ' permission check; any failure here sends the user to the error page with code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' The identifier is echoed into the hidden idenvalidar field so the next postback can
            ' send it back as part of the request.
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '******************Fin de Obtenemos Parametros

        Dim usr As ClassSelvoto = New ClassSelvoto
        ' Permiso returns a status code; any value other than the four handled here matches no
        ' case, and the page goes on loading with no user shown.
        Select Case usr.Permiso(Application("Conexion"), Session("idenvalidar"), OpcionesSelvoto.DC_Cambio)
            Case 0 ' ---------------------------No hay conexión con la Base de Datos
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 ' ----------------------------Usuario no tiene Privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Modificar Centro Selvoto"
                Session("mensaje3") = "Opcion: Editar Centros"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                ' Only a permitted user gets the nickname and user number filled in; CNumUsuario
                ' is later written to TBitacora as the author of the change.
                LUsuario.Text = usr.SobreNombre
                CNumUsuario.Text = usr.NumUsuario

            Case 2 'Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' The form is filled only on the first request; on postbacks the controls keep what the
        ' user typed, and the click handlers read those values.
        If Not Page.IsPostBack Then
            Dim Conn As SqlConnection = Nothing
            Dim Comm As New SqlCommand
            Dim DR As SqlDataReader = Nothing
            Dim Adap As SqlDataAdapter = Nothing
            Dim DS As DataSet
            Dim Consulta As String = ""
            Dim ConnectionString As String = Application("Conexion")
            Try
                Conn = New SqlConnection(ConnectionString)
                Conn.Open()
                Comm.Connection = Conn

            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                ' Fills the company list with rows of TipoEmpresa 2 that have a positive number
                ' and a RazonSocial other than 'BORRADO.', sorted by name; the text shown is the
                ' name and the value is NumEmpresa.
                Consulta = "Select NumEmpresa, RazonSocial From TEmpresas Where NumEmpresa > 0 and RazonSocial <> 'BORRADO.' and TipoEmpresa = 2 Order By RazonSocial"

                Adap = New SqlDataAdapter(Consulta, Conn)
                DS = New DataSet
                Adap.Fill(DS, "TEmpresas")
                CNumEmpresa.DataTextField = "RazonSocial"
                CNumEmpresa.DataValueField = "NumEmpresa"
                CNumEmpresa.DataSource = DS.Tables("TEmpresas").DefaultView
                CNumEmpresa.DataBind()
            Catch
                Conn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=20&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            ' NumCentro comes from the query string; CNumCentro can be edited, while CNumCentroAnt
            ' keeps the original number across postbacks as the key of the row to update.
            CNumCentro.Text = Request("NumCentro")
            CNumCentroAnt.Value = Request("NumCentro")

            Try
                Comm.Connection = Conn
                ' The company's FechaUltCargo and Saldo are read through subqueries on TEmpresas;
                ' isnull turns a missing last charge date into 0, so that column is never null.
                Consulta = "Select Descripcion, Puerto, IP, IPClientes, NumEmpresa, EstadoConexion, IPPrincipal, IPSecundaria, Prioridad, " & _
                            "FechaUltCargo=isnull((Select FechaUltCargo From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa),0), " & _
                            "Saldo=(Select Saldo From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa) " & _
                            "From TCentrosSelvoto Where NumCentro = @NumCentro"
                Comm.CommandTimeout = TimeOutCommand
                Comm.CommandText = Consulta
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@NumCentro", CNumCentro.Text)
                DR = Comm.ExecuteReader
                ' The result of Read is not checked, so a NumCentro with no row makes the field
                ' reads below fail and the Catch redirects with the centre number in ref.
                DR.Read()
                CDescripcion.Text = Trim(DR("Descripcion"))
                CPuerto.Text = Trim(DR("Puerto"))
                CIP.Text = Trim(DR("IP"))
                CIpClientes.Text = Trim(DR("IPClientes"))
                CIPPrincipal.Text = Trim(DR("IPPrincipal"))
                CIPSecundaria.Text = Trim(DR("IPSecundaria"))
                ' FindByValue gives Nothing when the stored company is not in the list, IndexOf
                ' then gives -1, and SelectedIndex is set to -1.
                CNumEmpresa.SelectedIndex = CNumEmpresa.Items.IndexOf(CNumEmpresa.Items.FindByValue(DR("NumEmpresa")))
                ' Company number, last charge date and balance are kept in controls so the Aceptar
                ' check can compare the old company with the new one.
                CNumEmpresaAnt.Text = DR("NumEmpresa")
                CFechaUltCargo.Text = DR("FechaUltCargo")
                CSaldo.Text = DR("Saldo")
                CPrioridad.Text = DR("Prioridad")
                CEstadoConexion.SelectedIndex = CEstadoConexion.Items.IndexOf(CEstadoConexion.Items.FindByValue(DR("EstadoConexion")))

                DR.Close()
            Catch
                If DR IsNot Nothing Then DR.Close()
                Conn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & CNumCentro.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            End Try

            Try
                ' Counts identifiers of TLocalizacionID 8 whose NumProp is this centre; the count
                ' goes into a hidden field that BtnAceptar_Click reads.
                Consulta = "Select Count(*) as TieneIdentificadores From TIdentificadores Where TLocalizacionID = 8 and NumProp = @NumCentro"

                Comm.CommandTimeout = TimeOutCommand
                Comm.CommandText = Consulta
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@NumCentro", CNumCentro.Text)
                DR = Comm.ExecuteReader
                DR.Read()
                TieneIdentificadores.Value = DR("TieneIdentificadores")

                DR.Close()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
            Finally
                DR.Close()
                Conn.Close()
                Conn = Nothing
            End Try
        End If

    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ' Reloads the stored company, date, balance and identifier count for the original number,
        ' so the decision below uses the database as it is now rather than values posted back from
        ' the first load.
        CargarEstadoCentro(CNumCentroAnt.Value)
        '*****************Verifica si Modificó el numero de Centro y tiene identificadores
        If CInt(TieneIdentificadores.Value) > 0 And CNumCentro.Text <> CNumCentroAnt.Value Then
            ModificarCentro()
        Else
            '****************Verificamos Antes de Cambiar la Empresa si está permitido Checando la Fecha de Actividad y sino Checa el Saldo
            If CInt(CNumEmpresaAnt.Text) <> CInt(CNumEmpresa.SelectedItem.Value) And (Date.Compare(CFechaUltCargo.Text, DateAdd(DateInterval.Month, -1, Now())) > 0 Or CInt(CSaldo.Text) <> 0) Then
                ' Only the alert is shown here; nothing is saved and the form stays as the user
                ' left it.
                Mensaje.alert("No se puede Modificar el campo Empresa porque tiene actividad no menor que un Mes y su saldo debe ser CERO")
            Else
                ModificarCentro()
            End If
        End If
    End Sub

    '***************************************************************Lee de la Base de Datos la Empresa, Actividad, Saldo e Identificadores del Centro
    Private Sub CargarEstadoCentro(ByVal NumCentro As String)
        Dim Conn As SqlConnection = Nothing
        Dim Comm As New SqlCommand
        Dim DR As SqlDataReader = Nothing
        Dim Consulta As String = ""
        Try
            Conn = New SqlConnection(Application("Conexion"))
            Conn.Open()
            Comm.Connection = Conn
            Consulta = "Select NumEmpresa, " & _
                        "FechaUltCargo=isnull((Select FechaUltCargo From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa),0), " & _
                        "Saldo=(Select Saldo From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa), " & _
                        "TieneIdentificadores=(Select Count(*) From TIdentificadores Where TLocalizacionID = 8 and NumProp = @NumCentro) " & _
                        "From TCentrosSelvoto Where NumCentro = @NumCentro"
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = Consulta
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@NumCentro", NumCentro)
            DR = Comm.ExecuteReader
            If DR.Read() Then
                CNumEmpresaAnt.Text = DR("NumEmpresa")
                CFechaUltCargo.Text = DR("FechaUltCargo")
                CSaldo.Text = DR("Saldo")
                TieneIdentificadores.Value = DR("TieneIdentificadores")
            End If
            DR.Close()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & NumCentro & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            If Conn IsNot Nothing Then
                Conn.Close()
                Conn = Nothing
            End If
        End Try
    End Sub

    '***************************************************************Modificacion del Prestador de Servicios
    Protected Sub ModificarCentro()
        Dim Conn As SqlConnection = Nothing
        Dim Comm As SqlCommand
        Dim DR As SqlDataReader = Nothing
        Dim Consulta As String = ""
        Dim ConnectionString As String = Application("Conexion")
        Dim trans As SqlTransaction = Nothing
        Comm = New SqlCommand
        ' The connection is opened and the transaction started before the first Try, so an error
        ' while opening is not caught by the Catch blocks here.
        Conn = New SqlConnection(ConnectionString)
        Conn.Open()
        trans = Conn.BeginTransaction()
        Comm.Connection = Conn
        Comm.Transaction = trans

        Try
            ' Both UPDATE statements run in one batch inside the transaction: the centre row is
            ' found by its old number and may take a new one, and identifiers of TLocalizacionID 8
            ' follow it to the new number. If the number is unchanged, the second statement
            ' rewrites NumProp with the same value.
            Consulta = "Update TCentrosSelvoto Set " & _
                        "  NumCentro = @NumCentro, " & _
                        "Descripcion = @Descripcion, " & _
                        "Puerto = @Puerto, " & _
                        "IP = @IP, " & _
                        "IPClientes = @IPClientes, " & _
                        "NumEmpresa = @NumEmpresa, " & _
                        "EstadoConexion = @EstadoConexion, " & _
                        "IPPrincipal = @IPPrincipal, " & _
                        "IPSecundaria = @IPSecundaria, " & _
                        "Prioridad = @Prioridad  " & _
                        "Where NumCentro = @NumCentroAnt " & _
                        "Update TIdentificadores Set NumProp = @NumCentro Where TLocalizacionID = 8 and NumProp = @NumCentroAnt"
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = Consulta
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@NumCentro", CNumCentro.Text)
            Comm.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Comm.Parameters.AddWithValue("@Puerto", CPuerto.Text)
            Comm.Parameters.AddWithValue("@IP", CIP.Text)
            Comm.Parameters.AddWithValue("@IPClientes", CIpClientes.Text)
            ' Company and connection state come from the selected list items, so both lists must
            ' have a selection when this runs.
            Comm.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.SelectedItem.Value.ToString)
            Comm.Parameters.AddWithValue("@EstadoConexion", CEstadoConexion.SelectedItem.Value.ToString)
            Comm.Parameters.AddWithValue("@IPPrincipal", CIPPrincipal.Text)
            Comm.Parameters.AddWithValue("@IPSecundaria", CIPSecundaria.Text)
            Comm.Parameters.AddWithValue("@Prioridad", CPrioridad.Text)
            ' The old number is the WHERE key; if it is changed first, the row can no longer be
            ' found.
            Comm.Parameters.AddWithValue("@NumCentroAnt", CNumCentroAnt.Value.ToString)
            Comm.ExecuteNonQuery()
        Catch
            ' A failed update rolls back and redirects with code 252, so the log insert and the
            ' commit below do not run.
            trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=252&ref=" & CNumCentro.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        Try
            ' The log entry reuses the same command and transaction, so it is committed or rolled
            ' back together with the update.
            Consulta = "Insert Into TBitacora (NumUsuario, NumCentro, Descripcion) Values (@NumUsuario" _
                        & ",@NumCentro" _
                        & ",'Modif de Centro Selvoto: ' + @Descripcion)"
            Comm.CommandTimeout = TimeOutCommand
            Comm.CommandText = Consulta
            Comm.Parameters.Clear()
            Comm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comm.Parameters.AddWithValue("@NumCentro", CNumCentro.Text)
            ' The description is cut to at most 37 characters before SQL prefixes it with the
            ' fixed text.
            Comm.Parameters.AddWithValue("@Descripcion", Left(CDescripcion.Text, 37))
            Comm.ExecuteNonQuery()
        Catch
            trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Modificar Centro Selvoto: " & CDescripcion.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        Try
            ' The update and log entry become permanent only here; any earlier failure has already
            ' rolled back and redirected.
            trans.Commit()
        Catch
            trans.Rollback()
            Response.Redirect(Application("PaginaError") & "?err=145&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            Conn.Close()
            Conn = Nothing
        End Try
        ' Reached only after a successful commit, since every failure path above ends in a
        ' redirect to the error page.
        Response.Redirect("/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113")
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113")
    End Sub


End Class
