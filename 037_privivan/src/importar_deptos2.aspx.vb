Imports System.Data.SqlClient
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Imports a company, its conductor records and its vehicle records from an uploaded text file into
''' TEmpresas, TConductores, TVehiculos and their related tables, in two postback steps.
''' BtnSiguiente_Click parses the file into the header labels and the DatosConductor and
''' DatosVehiculo grids. It then checks whether a company already has the same RazonSocial, Siglas
''' or RFC, and resolves the Estado, TipoEmpresa and EstadoOper codes. Those labels and grids,
''' restored from view state on the next postback, carry the parsed data into BtnFinalizar_Click,
''' which writes everything inside one transaction and lists per-row failures in the result list
''' boxes. When a duplicate is found, Finalizar stays disabled until a RadioAccionRealizar choice
''' either appends a random suffix to the duplicated values or switches to the existing company's
''' number.
''' </summary>
Public Class importar_deptos2
    Inherits System.Web.UI.Page
#Region " Código generado por el Diseñador de Web Forms "

    ''' <summary>
    ''' Page_Load rewrites this field on every request with the session identifier, so the rendered
    ''' page always carries the value just computed from the previous session value and the request
    ''' value named idenvalidar2.
    ''' </summary>
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As Label
    Protected WithEvents CNumUsuario As TextBox
    Protected WithEvents CNumCentro As TextBox
    ''' <summary>
    ''' BtnSiguiente_Click resets this to "0" and appends a comma and the identifier of each parsed
    ''' conductor and vehicle row, so two rows with identifiers A1 and B2 give "0,A1,B2".
    ''' </summary>
    Protected WithEvents CIdentificadores As TextBox
    ''' <summary>
    ''' Holds the suffix that option 1 of RadioAccionRealizar appends to the duplicated values.
    ''' Option 2 only strips three characters while this is non-empty, and clears it afterwards, so
    ''' one suffix is never removed twice.
    ''' </summary>
    Protected WithEvents CIDEN As TextBox
    ''' <summary>
    ''' Company number used by every department, conductor and vehicle insert. The duplicate check
    ''' sets it to the matching existing company, and BtnFinalizar_Click replaces it with the new
    ''' identity when it inserts a company.
    ''' </summary>
    Protected WithEvents CNumEmpresa As TextBox
    Protected WithEvents LUsuario As Label
    Protected WithEvents Archivo As System.Web.UI.HtmlControls.HtmlInputFile
    Protected WithEvents VArchivo As RequiredFieldValidator
    Protected WithEvents PanelArchivo As Panel
    Protected WithEvents LDuplicado As Label
    Protected WithEvents RadioAccionRealizar As RadioButtonList
    Protected WithEvents PanelError As Panel
    Protected WithEvents Label1 As Label
    ''' <summary>
    ''' The Enabled property of LRazonSocial, LSiglas and LRFC doubles as a flag. False means the
    ''' value matched an existing company, and RadioAccionRealizar_SelectedIndexChanged only
    ''' suffixes, checks or strips the disabled ones.
    ''' </summary>
    Protected WithEvents LRazonSocial As Label
    Protected WithEvents LSiglas As Label
    Protected WithEvents LDireccion As Label
    Protected WithEvents LCiudad As Label
    Protected WithEvents LColonia As Label
    Protected WithEvents LEstado As Label
    ''' <summary>
    ''' CEstado, CTipoEmpresa and CEstadoOper hold codes looked up from the description text in the
    ''' matching L labels. They fall back to "1" when the lookup finds no row.
    ''' </summary>
    Protected WithEvents CEstado As Label
    Protected WithEvents LCodigoPostal As Label
    Protected WithEvents LRFC As Label
    Protected WithEvents LTelefono As Label
    Protected WithEvents LCURP As Label
    Protected WithEvents LFax As Label
    Protected WithEvents LCreditoMaximo As Label
    Protected WithEvents LCodAccesoRem As Label
    Protected WithEvents LTipoEmpresa As Label
    Protected WithEvents CTipoEmpresa As Label
    Protected WithEvents LDiasCreditoFact As Label
    Protected WithEvents LEstadoOper As Label
    Protected WithEvents CEstadoOper As Label
    Protected WithEvents LNumeroCuenta As Label
    Protected WithEvents LNumFactVencidas As Label
    Protected WithEvents LConductores As Label
    ''' <summary>
    ''' Items are rebuilt from view state on postback, so BtnFinalizar_Click reads each conductor by
    ''' cell position 0 to 17, which follows the column order of the table bound in
    ''' BtnSiguiente_Click.
    ''' </summary>
    Protected WithEvents DatosConductor As DataGrid
    Protected WithEvents LVehiculos As Label
    ''' <summary>
    ''' Uses the same 18-column layout as the conductor grid. For vehicles, cell 3 is inserted as
    ''' Descripcion and cell 4 as Placas.
    ''' </summary>
    Protected WithEvents DatosVehiculo As DataGrid
    Protected WithEvents PanelIdentificadores As Panel
    ''' <summary>
    ''' Gets one entry for each identifier whose insert failed and one for each failed assignment.
    ''' The summary subtracts its count from the total row count, so a single row can be subtracted
    ''' twice.
    ''' </summary>
    Protected WithEvents CResultadosIden As ListBox
    Protected WithEvents CResultadosCond As ListBox
    Protected WithEvents CResultadosVehi As ListBox
    Protected WithEvents LResultadosIden As Label
    Protected WithEvents BtnBitacora As Button
    Protected WithEvents LResultadosCond As Label
    Protected WithEvents LResultadosVehi As Label
    Protected WithEvents PanelResultados As Panel
    Protected WithEvents BtnSiguiente As Button
    Protected WithEvents BtnAtras As Button
    Protected WithEvents BtnFinalizar As Button
    Protected WithEvents BtnCancelar As Button
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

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
    ''' Runs before every button handler on each postback, so the identifier refresh and the
    ''' permission check below guard every step of the import.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Stored in session only. Nothing else in this class reads it.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The previous session value and the posted idenvalidar2 value both go into the call,
            ' and its result replaces the session value before the hidden field copies it.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application.Item("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure while computing the identifier ends the request on the error page with
            ' code 1100 and the exception text.
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + Err.Description)
        End Try
        ' Permiso gets the connection string, the session identifier and 95, and its result picks
        ' one of four outcomes. Any other value falls through with no redirect and leaves LUsuario
        ' empty.
        Dim Selvoto As New ClassSelvoto
        '//////SEGURIDAD
        Select Case Selvoto.Permiso(Application.Item("Conexion"), Session("idenvalidar"), 95)
            Case 0
                ' Puts the database and server names from application state into the ref parameter
                ' of the error page.
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Err.Description + "&sql=")
            Case -1
                ' Cases -1 and 2 put three message lines in session before redirecting with
                ' mensaje=1. Case -1 means no privilege and case 2 means a suspended user.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Importar Depto de Centro Selvoto"
                Session("mensaje3") = "Opcion: Transferir Departamentos"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                ' Only this case lets the page render normally, and it shows the user's
                ' SobreNombre.
                LUsuario.Text = Selvoto.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
    End Sub

    ''' <summary>
    ''' Step one. It saves and parses the file, binds both grids, switches panels, then runs the
    ''' duplicate check and the code lookups. The parsing must come first because every query reads
    ''' the label texts it fills.
    ''' </summary>
    Private Sub BtnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSiguiente.Click
        Dim Columnas() As String
        Dim Renglon As String = ""
        Dim rDatos As DataRow
        Dim tDatos As New DataTable
        ' Cleared before parsing so identifiers from an earlier upload in the same page do not
        ' remain.
        CIdentificadores.Text = "0"
        'Se graba el archivo en el servidor
        Dim RutaNombre As String = Server.MapPath("/privivan/temporales") + "\" + System.Guid.NewGuid().ToString("N") + ".txt"
        ' The name built above uses the GUID "N" format, 32 hex digits without hyphens, so uploads
        ' arriving at the same time get distinct file names. A failed save redirects with code
        ' 1104.
        Try
            Archivo.PostedFile.SaveAs(RutaNombre)
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1104&error=" + Err.Description)
        End Try

        Dim F2 As System.IO.StreamReader
        ' Opened before the Try so the Finally block can always close the reader and delete the
        ' file, including when a redirect inside the loops aborts the request.
        F2 = System.IO.File.OpenText(RutaNombre)
        Try
        F2.BaseStream.Seek(0, SeekOrigin.Begin)

        'Leemos los datos generales de la empresa
        If F2.Peek > -1 Then
            ' The header section is read as KEY:value lines until a line equal to "Conductores".
            ' The match is exact, so "Conductores " with a trailing space would not stop the loop
            ' and the header loop would consume the whole file.
            Do While F2.Peek > -1 And Renglon <> "Conductores"
                Renglon = F2.ReadLine
                Columnas = Split(Renglon, ":")
                ' Only the text between the first and second colon is kept, so "DIRECCION:A:B"
                ' stores "A". Keys are case-sensitive, unknown keys are ignored, and a repeated
                ' key keeps its last value.
                If Renglon <> "Conductores" Then
                    'Capturamos los valores de los datos generales
                    Select Case Columnas(0)
                        Case "RAZONSOCIAL"
                            LRazonSocial.Text = Columnas(1)
                        Case "SIGLAS"
                            LSiglas.Text = Columnas(1)
                        Case "DIRECCION"
                            LDireccion.Text = Columnas(1)
                        Case "CIUDAD"
                            LCiudad.Text = Columnas(1)
                        Case "COLONIA"
                            LColonia.Text = Columnas(1)
                        Case "CODIGOPOSTAL"
                            LCodigoPostal.Text = Columnas(1)
                        Case "RFC"
                            LRFC.Text = Columnas(1)
                        Case "CURP"
                            LCURP.Text = Columnas(1)
                        Case "TELEFONO"
                            LTelefono.Text = Columnas(1)
                        Case "FAX"
                            LFax.Text = Columnas(1)
                        Case "CODACCESOREM"
                            LCodAccesoRem.Text = Columnas(1)
                        Case "CREDITOMAXIMO"
                            LCreditoMaximo.Text = Columnas(1)
                        Case "NUMEROCUENTA"
                            LNumeroCuenta.Text = Columnas(1)
                        Case "DIASCREDITOFACT"
                            LDiasCreditoFact.Text = Columnas(1)
                        Case "NUMFACTVENCIDAS"
                            LNumFactVencidas.Text = Columnas(1)
                        Case "ESTADO"
                            LEstado.Text = Columnas(1)
                        Case "TIPOEMPRESA"
                            LTipoEmpresa.Text = Columnas(1)
                        Case "ESTADOOPER"
                            LEstadoOper.Text = Columnas(1)
                    End Select
                End If
            Loop
            'Leemos los datos de los conductores
            tDatos.Columns.Add(New DataColumn("Identificador", GetType(String)))
            ' One schema with 18 string columns serves both sections, in the order the fields
            ' appear on each line. BtnFinalizar_Click later depends on these positions through the
            ' grid cells.
            tDatos.Columns.Add(New DataColumn("Firma", GetType(String)))
            tDatos.Columns.Add(New DataColumn("Departamento", GetType(String)))
            tDatos.Columns.Add(New DataColumn("Nombre", GetType(String)))
            tDatos.Columns.Add(New DataColumn("SobreNombre", GetType(String)))
            tDatos.Columns.Add(New DataColumn("CargaMax", GetType(String)))
            tDatos.Columns.Add(New DataColumn("CreditoMax", GetType(String)))
            tDatos.Columns.Add(New DataColumn("EstadoOper", GetType(String)))
            tDatos.Columns.Add(New DataColumn("CargaMaxPeriodo", GetType(String)))
            tDatos.Columns.Add(New DataColumn("TipoPeriodo", GetType(String)))
            tDatos.Columns.Add(New DataColumn("SecDespacho", GetType(String)))
            tDatos.Columns.Add(New DataColumn("FechaCaducidad", GetType(String)))
            tDatos.Columns.Add(New DataColumn("UnidadDeSaldo", GetType(String)))
            tDatos.Columns.Add(New DataColumn("TipoSaldo", GetType(String)))
            tDatos.Columns.Add(New DataColumn("DiasAut", GetType(String)))
            tDatos.Columns.Add(New DataColumn("DiasAutSem", GetType(String)))
            tDatos.Columns.Add(New DataColumn("HorasAut", GetType(String)))
            tDatos.Columns.Add(New DataColumn("ProductosAutorizados", GetType(String)))
            ' The conductor section runs until the line "Vehiculos", which is consumed here and
            ' never parsed as data.
            Do While F2.Peek > -1 And Renglon <> "Vehiculos"
                Renglon = F2.ReadLine()
                If Renglon <> "Vehiculos" Then
                    Try
                        ' Lines of length 0 or 1 are skipped, and so is a repeated "Conductores"
                        ' line.
                        If Len(Renglon) > 1 And Renglon <> "Conductores" Then
                            ' Fields are split on every comma with no quoting, so a comma inside a
                            ' value shifts all later fields. A line with only 17 fields throws
                            ' when Columnas(17) is read, and the Catch redirects with that line in
                            ' the sql parameter. Fields beyond the 18th are ignored.
                            Columnas = Split(Renglon, ",")
                            rDatos = tDatos.NewRow()
                            rDatos(0) = Columnas(0)
                            CIdentificadores.Text += "," + Columnas(0)
                            rDatos(1) = Columnas(1)
                            rDatos(2) = Columnas(2)
                            rDatos(3) = Columnas(3)
                            rDatos(4) = Columnas(4)
                            rDatos(5) = Columnas(5)
                            rDatos(6) = Columnas(6)
                            rDatos(7) = Columnas(7)
                            rDatos(8) = Columnas(8)
                            rDatos(9) = Columnas(9)
                            rDatos(10) = Columnas(10)
                            rDatos(11) = Columnas(11)
                            rDatos(12) = Columnas(12)
                            rDatos(13) = Columnas(13)
                            rDatos(14) = Columnas(14)
                            rDatos(15) = Columnas(15)
                            rDatos(16) = Columnas(16)
                            rDatos(17) = Columnas(17)
                            tDatos.Rows.Add(rDatos)
                        End If
                    Catch
                        Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Err.Description + "&sql=" + Renglon)
                    End Try
                End If
            Loop
            ' DataBind copies the rows into grid items, which are what later postbacks see. That
            ' is why the table's rows can be cleared afterwards while its columns are kept for the
            ' vehicle section.
            Dim dvDatos As New DataView(tDatos)
            DatosConductor.DataSource = dvDatos
            DatosConductor.DataBind()
            tDatos.Clear()
            ' The vehicle section takes every remaining non-empty line. Unlike the conductor
            ' section, a one-character line is not skipped, so it fails the 18-field read and
            ' redirects.
            Do While F2.Peek > -1
                Renglon = F2.ReadLine()
                If Renglon <> "" Then
                    'Leemos los datos de los vehiculos
                    Try
                    Columnas = Split(Renglon, ",")
                    rDatos = tDatos.NewRow()
                    rDatos(0) = Columnas(0)
                    CIdentificadores.Text += "," + Columnas(0)
                    rDatos(1) = Columnas(1)
                    rDatos(2) = Columnas(2)
                    rDatos(3) = Columnas(3)
                    rDatos(4) = Columnas(4)
                    rDatos(5) = Columnas(5)
                    rDatos(6) = Columnas(6)
                    rDatos(7) = Columnas(7)
                    rDatos(8) = Columnas(8)
                    rDatos(9) = Columnas(9)
                    rDatos(10) = Columnas(10)
                    rDatos(11) = Columnas(11)
                    rDatos(12) = Columnas(12)
                    rDatos(13) = Columnas(13)
                    rDatos(14) = Columnas(14)
                    rDatos(15) = Columnas(15)
                    rDatos(16) = Columnas(16)
                    rDatos(17) = Columnas(17)
                    tDatos.Rows.Add(rDatos)
                    Catch
                        Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Err.Description + "&sql=" + Renglon)
                    End Try
                End If
            Loop
            ' These calls repeat in the Finally block. Closing a reader twice is harmless and
            ' File.Delete does not throw for a missing file, so the repeat only matters on the
            ' paths that skip this point.
            F2.Close()
            System.IO.File.Delete(RutaNombre)
            dvDatos = New DataView(tDatos)
            DatosVehiculo.DataSource = dvDatos
            DatosVehiculo.DataBind()
        End If
        Finally
            ' Runs on every path, including the empty-file case where the If body is skipped and
            ' the ThreadAbortException that Response.Redirect raises inside the parse loops.
            F2.Close()
            System.IO.File.Delete(RutaNombre)
        End Try
        ' When the file was empty, neither grid was rebound here, so these counts show whatever
        ' the grids already held from view state.
        LConductores.Text = DatosConductor.Items.Count
        LVehiculos.Text = DatosVehiculo.Items.Count
        ' Hands over to step two: the upload panel hides, the identifier panel shows, and only
        ' Atras and Finalizar remain.
        PanelArchivo.Visible = False
        PanelIdentificadores.Visible = True
        PanelError.Visible = False
        BtnSiguiente.Visible = False
        BtnAtras.Visible = True
        BtnFinalizar.Visible = True

        ' Cleared so the messages appended by the duplicate check below start from nothing.
        LDuplicado.Text = ""
        '//////BASE DE DATOS
        Dim Conexion As SqlConnection = Nothing
        Dim mComando As New SqlCommand
        Dim MReader As SqlDataReader = Nothing
        Dim MSql As String = ""
        Dim ConexionS As String = Application.Item("Conexion")
        Try
            ' Failing to open the connection redirects with code 0, the database and server names,
            ' and the error text.
            Conexion = New SqlConnection(ConexionS)
            Conexion.Open()
            mComando.Connection = Conexion
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Err.Description + "&sql=")
        End Try

        'Razon Social
        Try
            ' A SELECT without FROM always returns exactly one row, and each subquery yields a
            ' NumEmpresa or NULL. If a subquery matches more than one company, SQL Server raises
            ' an error and the Catch redirects. The parameters are trimmed, but the insert in step
            ' two uses the untrimmed label text.
            MSql = "Select " & vbTab & "RazonSocial=(" &
                        "Select NumEmpresa From TEmpresas Where RazonSocial=@RazonSocial)," &
                        " Siglas=(Select NumEmpresa From TEmpresas Where Siglas=@Siglas)," & _
                        "RFC=(Select NumEmpresa From TEmpresas Where RFC=@RFC) "
            mComando.Parameters.Clear()
            mComando.Parameters.AddWithValue("@RazonSocial", LRazonSocial.Text.Trim)
            mComando.Parameters.AddWithValue("@Siglas", LSiglas.Text.Trim)
            mComando.Parameters.AddWithValue("@RFC", LRFC.Text.Trim)
            mComando.CommandTimeout = Variables.TimeOutCommand
            mComando.CommandText = MSql
            MReader = mComando.ExecuteReader
            MReader.Read()
            ' IsNumeric returns False for DBNull, so only real matches mark a field. Each match
            ' disables Finalizar and flags its label. With several matches the last one assigned
            ' wins: if RazonSocial matches company 12 and RFC matches company 40, CNumEmpresa ends
            ' as "40".
            If IsNumeric(MReader("RazonSocial")) Then
                LDuplicado.Text += "Razon Social ya Existe<br />"
                PanelError.Visible = True
                BtnFinalizar.Enabled = False
                LRazonSocial.ForeColor = Drawing.Color.Red
                LRazonSocial.Enabled = False
                CNumEmpresa.Text = MReader("RazonSocial")
            End If
            If IsNumeric(MReader("Siglas")) Then
                LDuplicado.Text += "Siglas ya Existe<br />"
                PanelError.Visible = True
                BtnFinalizar.Enabled = False
                LSiglas.ForeColor = Drawing.Color.Red
                LSiglas.Enabled = False
                CNumEmpresa.Text = MReader("Siglas")
            End If
            If IsNumeric(MReader("RFC")) Then
                LDuplicado.Text += "RFC ya Existe"
                PanelError.Visible = True
                BtnFinalizar.Enabled = False
                LRFC.ForeColor = Drawing.Color.Red
                LRFC.Enabled = False
                CNumEmpresa.Text = MReader("RFC")
            End If
            MReader.Close()
        Catch
            ' The error text sent to the error page is built by Codificar.QuitarCambioDeLinea from
            ' the exception description and the SQL text.
            Conexion.Close()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, MSql))
        End Try

        'Estado
        Try
            ' Mreader is the same variable as MReader because Visual Basic names are
            ' case-insensitive. The LIKE pattern matches any description that contains the label
            ' text, and TOP 1 without ORDER BY does not fix which row is returned. An empty label
            ' matches every row.
            MSql = "Select top 1 Estado From TEstados Where Descripcion like '%' + @Descripcion + '%'"
            mComando.Parameters.Clear()
            mComando.Parameters.AddWithValue("@Descripcion", LEstado.Text)
            mComando.CommandTimeout = Variables.TimeOutCommand
            mComando.CommandText = MSql
            Mreader = mComando.ExecuteReader
            Mreader.Read()
            ' When no row matches, Read returns False and indexing the reader throws, so the Catch
            ' closes the reader and falls back to "1".
            CEstado.Text = MReader("Estado")
            Mreader.Close()
        Catch
            Mreader.Close()
            CEstado.Text = "1"
        End Try

        'Tipo Empresa
        Try
            ' Same lookup and fallback as Estado, against TTipoEmpresa and using the TIPOEMPRESA
            ' header value.
            MSql = "Select top 1 TipoEmpresa From TTipoEmpresa Where Descripcion like '%' + @Descripcion + '%'"
            mComando.Parameters.Clear()
            mComando.Parameters.AddWithValue("@Descripcion", LTipoEmpresa.Text)
            mComando.CommandTimeout = Variables.TimeOutCommand
            mComando.CommandText = MSql
            Mreader = mComando.ExecuteReader
            Mreader.Read()
            CTipoEmpresa.Text = MReader("TipoEmpresa")
            Mreader.Close()
        Catch
            Mreader.Close()
            CTipoEmpresa.Text = "1"
        End Try

        'Estado de Oper
        Try
            ' Same lookup and fallback again, against TTEstadoOperEmpresas and using the
            ' ESTADOOPER header value.
            MSql = "Select top 1 EstadoOperEmpresas From TTEstadoOperEmpresas Where Descripcion like '%' + @Descripcion + '%'"
            mComando.Parameters.Clear()
            mComando.Parameters.AddWithValue("@Descripcion", LEstadoOper.Text)
            mComando.CommandTimeout = Variables.TimeOutCommand
            mComando.CommandText = MSql
            Mreader = mComando.ExecuteReader
            Mreader.Read()
            CEstadoOper.Text = MReader("EstadoOperEmpresas")
            Mreader.Close()
        Catch
            Mreader.Close()
            CEstadoOper.Text = "1"
        End Try

        ' Reached only when no query redirected. The Catch block that redirects closes the
        ' connection itself.
        Conexion.Close()
        Conexion = Nothing
    End Sub

    Protected Sub VerificarIdentificadores()

    End Sub

    ''' <summary>
    ''' A DataGrid bound column renders an empty value as "&amp;nbsp;", and a restored cell's Text
    ''' still holds that string. This maps it back to an empty string for the optional fields that
    ''' pass through here.
    ''' </summary>
    Private Function TextoCelda(ByVal Texto As String) As String
        If Texto = "&nbsp;" Then Return ""
        Return Texto
    End Function

    ''' <summary>
    ''' Returns to the upload panel and clears the result lists. The grids, the labels, CNumEmpresa
    ''' and the red, disabled state of duplicate labels stay until the next upload overwrites them.
    ''' </summary>
    Private Sub BtnAtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAtras.Click
        PanelArchivo.Visible = True
        PanelIdentificadores.Visible = False
        PanelResultados.Visible = False
        BtnSiguiente.Visible = True
        BtnAtras.Visible = False
        BtnFinalizar.Visible = False
        CResultadosIden.Items.Clear()
        CResultadosCond.Items.Clear()
        CResultadosVehi.Items.Clear()
    End Sub

    ''' <summary>
    ''' Step two. All writes share one connection and one transaction. A failure on the company,
    ''' identity or department statements rolls everything back and redirects. Failures of a single
    ''' identifier, conductor, vehicle, assignment or product are listed or ignored, and the
    ''' transaction still commits the rest.
    ''' </summary>
    Private Sub BtnFinalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFinalizar.Click
        Dim Conexion As SqlConnection = Nothing
        Dim mComando As New SqlCommand
        Dim MReader As SqlDataReader = Nothing
        Dim MSql As String = ""
        Dim ConexionS As String = Application.Item("Conexion")
        Dim InsertarEmpresa As Boolean = True
        Dim mTransac As SqlTransaction = Nothing

        Try
            Conexion = New SqlConnection(ConexionS)
            Conexion.Open()
            ' While a local transaction is pending, SqlCommand requires its Transaction property
            ' to be set, so every statement below reuses mComando bound to mTransac.
            mTransac = Conexion.BeginTransaction
            mComando.Connection = Conexion
            mComando.Transaction = mTransac
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Err.Description + "&sql=")
        End Try

        ' With no selection or option "1" a new company is inserted. Any other value skips the
        ' insert and keeps CNumEmpresa from the duplicate check, attaching all rows to the
        ' existing company. Option 3 never gets here because selecting it redirects.
        If RadioAccionRealizar.SelectedIndex = -1 Then
            InsertarEmpresa = True
        Else
            If RadioAccionRealizar.SelectedItem.Value = "1" Then 'Concatenar los nombres duplicados
                InsertarEmpresa = True
            Else
                InsertarEmpresa = False
            End If
        End If
        'Insertamos los datos generales de la empresa
        If InsertarEmpresa Then
            Try
                ' Set DateFormat dmy in the same batch makes SQL Server read date strings in
                ' day-month-year order. Three columns get fixed literals, and Saldo and
                ' SaldoEnProceso start at 0. Every other value is passed as text, so a value that
                ' cannot be converted fails the insert, which rolls back and redirects with code
                ' 101.
                MSql = "Set DateFormat dmy Insert Into TEmpresas " & _
                "(RazonSocial,Siglas,Direccion,Colonia,Estado,Ciudad,CodigoPostal," & _
                "Telefono,Fax,RFC,DiasDeCorteSem,CreditoMaximo,TipoEmpresa,EstadoOper," & _
                "Saldo,SaldoEnProceso,CodAccesoRem,DiasAutSem, HorasAut,DiasCreditoFact,CURP, NumFactVencidas, NumeroCuenta)" & _
                "Values(@RazonSocial,@Siglas,@Direccion," & _
                "@Colonia,@Estado,@Ciudad,@CodigoPostal," & _
                "@Telefono,@Fax,@RFC, '0000100'," & _
                "@CreditoMaximo,@TipoEmpresa,@EstadoOper," & _
                "0,0,@CodAccesoRem, '1111111', '111111111111111111111111', " & _
                "@DiasCreditoFact,@CURP, @NumFactVencidas, " & _
                "@NumeroCuenta)"
                mComando.Parameters.Clear()
                mComando.Parameters.AddWithValue("@RazonSocial", LRazonSocial.Text)
                mComando.Parameters.AddWithValue("@Siglas", LSiglas.Text)
                mComando.Parameters.AddWithValue("@Direccion", LDireccion.Text)
                mComando.Parameters.AddWithValue("@Colonia", LColonia.Text)
                mComando.Parameters.AddWithValue("@Estado", CEstado.Text)
                mComando.Parameters.AddWithValue("@Ciudad", LCiudad.Text)
                mComando.Parameters.AddWithValue("@CodigoPostal", LCodigoPostal.Text)
                mComando.Parameters.AddWithValue("@Telefono", LTelefono.Text)
                mComando.Parameters.AddWithValue("@Fax", LFax.Text & " ")
                mComando.Parameters.AddWithValue("@RFC", LRFC.Text)
                mComando.Parameters.AddWithValue("@CreditoMaximo", LCreditoMaximo.Text)
                mComando.Parameters.AddWithValue("@TipoEmpresa", CTipoEmpresa.Text)
                mComando.Parameters.AddWithValue("@EstadoOper", CEstadoOper.Text)
                mComando.Parameters.AddWithValue("@CodAccesoRem", LCodAccesoRem.Text)
                mComando.Parameters.AddWithValue("@DiasCreditoFact", LDiasCreditoFact.Text)
                mComando.Parameters.AddWithValue("@CURP", LCURP.Text)
                mComando.Parameters.AddWithValue("@NumFactVencidas", LNumFactVencidas.Text)
                mComando.Parameters.AddWithValue("@NumeroCuenta", LNumeroCuenta.Text)
                mComando.CommandTimeout = Variables.TimeOutCommand
                mComando.CommandText = MSql
                mComando.ExecuteNonQuery()
            Catch
                mTransac.Rollback()
                Conexion.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=101&error=" + Codificar.QuitarCambioDeLinea(Err.Description, MSql))
            End Try

            'Capturamos el numero de la empresa
            Try
                mComando.CommandTimeout = Variables.TimeOutCommand
                ' @@IDENTITY returns the last identity produced in this connection's session in
                ' any scope, so a trigger inserting into another identity table would change the
                ' value read here.
                mComando.CommandText = "Select @@IDENTITY as ident"
                MReader = mComando.ExecuteReader
                MReader.Read()
                CNumEmpresa.Text = MReader("ident")
                MReader.Close()
            Catch
                mTransac.Rollback()
                Conexion.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1001&error=" + Codificar.QuitarCambioDeLinea(Err.Description, MSql))
            End Try
        End If
        'Insertamos los Conductores
        For Rows1 As Integer = 0 To DatosConductor.Items.Count - 1
            ' Each conductor row is processed in order: find or create its department, insert the
            ' identifier, check that the identifier is free, insert the conductor, read its
            ' identity, assign the identifier, then insert its products.
            Dim MdeptoConductor As Integer
            'Obtenemos el depto
            Try
                ' The department is matched by company number and the raw cell 2 text. Because
                ' earlier inserts are visible inside the same transaction, two rows with
                ' department "A" create it once: the first row misses and inserts it, and the
                ' second row finds it.
                MSql = "Select Top 1 NumDepto From TDeptos Where NumEmpresa = @NumEmpresa and Descripcion = @Descripcion"
                mComando.Parameters.Clear()
                mComando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                mComando.Parameters.AddWithValue("@Descripcion", DatosConductor.Items(Rows1).Cells(2).Text)
                mComando.CommandTimeout = Variables.TimeOutCommand
                mComando.CommandText = MSql
                MReader = mComando.ExecuteReader
                MReader.Read()
                Try
                    ' When no department row exists, Read returns False and indexing throws, which
                    ' leads into the Catch that creates the department and reads its identity.
                    MdeptoConductor = MReader("NumDepto")
                    MReader.Close()
                Catch
                    MReader.Close()
                    Try
                        MSql = "Insert Into TDeptos (Descripcion, NumEmpresa) Values (@Descripcion, @NumEmpresa)"
                        mComando.Parameters.Clear()
                        mComando.Parameters.AddWithValue("@Descripcion", DatosConductor.Items(Rows1).Cells(2).Text)
                        mComando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                        mComando.CommandTimeout = Variables.TimeOutCommand
                        mComando.CommandText = MSql
                        mComando.ExecuteNonQuery()
                    Catch
                        mTransac.Rollback()
                        Conexion.Close()
                        Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=106&ref=" + DatosConductor.Items(Rows1).Cells(2).Text + "&error=" + Err.Description + "&sql=" + MSql)
                    End Try
                    Try
                        mComando.CommandTimeout = Variables.TimeOutCommand
                        mComando.CommandText = "Select @@IDENTITY as ident"
                        MReader = mComando.ExecuteReader
                        MReader.Read()
                        MdeptoConductor = MReader("ident")
                    Catch
                        mTransac.Rollback()
                        Conexion.Close()
                        Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=165&error=" + Err.Description + "&sql=" + MSql)
                    Finally
                        MReader.Close()
                    End Try
                End Try
            Catch ex As System.Threading.ThreadAbortException
                ' Response.Redirect in the inner Catch ends the request by throwing
                ' ThreadAbortException. Rethrowing it here keeps the general Catch below from
                ' rolling back and redirecting a second time.
                Throw
            Catch
                mTransac.Rollback()
                Conexion.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + Err.Description + "&sql=" + MSql)
            End Try

            'Insertamos los Identificadores
            Try
                ' The identifier is inserted with zero type, location and owner. Any failure is
                ' reported as an existing identifier and the row continues, because the next query
                ' still accepts an identifier that exists but is unassigned.
                MSql = "Insert Into TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) Values (@Identificador, 0, 0, 0, @Firma)"
                mComando.Parameters.Clear()
                mComando.Parameters.AddWithValue("@Identificador", DatosConductor.Items(Rows1).Cells(0).Text)
                mComando.Parameters.AddWithValue("@Firma", DatosConductor.Items(Rows1).Cells(1).Text)
                mComando.CommandTimeout = Variables.TimeOutCommand
                mComando.CommandText = MSql
                mComando.ExecuteNonQuery()
            Catch
                CResultadosIden.Items.Add("Identificador ya Existe: " & DatosConductor.Items(Rows1).Cells(0).Text)
            End Try

            'Localizamos el Identificador
            Try
                ' The identifier must have TLocalizacionId 0 or 1. If no such row exists, indexing
                ' the reader throws and the outer Catch reports this conductor as having its
                ' identifier already assigned.
                MSql = "Select * From TIdentificadores Where TLocalizacionId in (0, 1) and Identificador = @Identificador"
                mComando.Parameters.Clear()
                mComando.Parameters.AddWithValue("@Identificador", DatosConductor.Items(Rows1).Cells(0).Text)
                mComando.CommandTimeout = Variables.TimeOutCommand
                mComando.CommandText = MSql
                MReader = mComando.ExecuteReader
                MReader.Read()
                ' The value is read only to force the missing-row check. MSql is overwritten
                ' before its next use.
                MSql = MReader("Identificador")
                MReader.Close()
                'Insertamos el Conductor
                Try
                    ' Cell mapping: 0 Identificador, 3 Nombre, 4 SobreNombre, 5 to 16 the
                    ' remaining fields in column order. Only Nombre, SobreNombre, FechaCaducidad
                    ' and the three Aut fields pass through TextoCelda.
                    MSql = "Set DateFormat dmy Insert Into TConductores (Identificador, NumEmpresa, NumDepto, SobreNombre, Nombre, CargaMax, CreditoMax, EstadoOper, CargaMaxPeriodo, TipoPeriodo, SecDespacho, FechaCaducidad, UnidadDeSaldo, TipoSaldo, DiasAut, DiasAutSem, HorasAut) Values (" + _
                            "@Identificador, @NumEmpresa, @NumDepto, " + _
                            "@SobreNombre, @Nombre, " + _
                            "@CargaMax, @CreditoMax, " + _
                            "@EstadoOper, @CargaMaxPeriodo, " + _
                            "@TipoPeriodo, @SecDespacho, " + _
                            "@FechaCaducidad, @UnidadDeSaldo, " + _
                            "@TipoSaldo, @DiasAut, " + _
                            "@DiasAutSem, @HorasAut)"
                    mComando.Parameters.Clear()
                    mComando.Parameters.AddWithValue("@Identificador", DatosConductor.Items(Rows1).Cells(0).Text)
                    mComando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                    mComando.Parameters.AddWithValue("@NumDepto", MdeptoConductor)
                    mComando.Parameters.AddWithValue("@SobreNombre", TextoCelda(DatosConductor.Items(Rows1).Cells(4).Text))
                    mComando.Parameters.AddWithValue("@Nombre", TextoCelda(DatosConductor.Items(Rows1).Cells(3).Text))
                    mComando.Parameters.AddWithValue("@CargaMax", DatosConductor.Items(Rows1).Cells(5).Text)
                    mComando.Parameters.AddWithValue("@CreditoMax", DatosConductor.Items(Rows1).Cells(6).Text)
                    mComando.Parameters.AddWithValue("@EstadoOper", DatosConductor.Items(Rows1).Cells(7).Text)
                    mComando.Parameters.AddWithValue("@CargaMaxPeriodo", DatosConductor.Items(Rows1).Cells(8).Text)
                    mComando.Parameters.AddWithValue("@TipoPeriodo", DatosConductor.Items(Rows1).Cells(9).Text)
                    mComando.Parameters.AddWithValue("@SecDespacho", DatosConductor.Items(Rows1).Cells(10).Text)
                    ' A blank expiry cell becomes DBNull instead of an empty string. IIf evaluates
                    ' both branches, which is harmless here because both are plain values.
                    mComando.Parameters.AddWithValue("@FechaCaducidad", IIf(TextoCelda(DatosConductor.Items(Rows1).Cells(11).Text).Trim() = "", DBNull.Value, DatosConductor.Items(Rows1).Cells(11).Text))
                    mComando.Parameters.AddWithValue("@UnidadDeSaldo", DatosConductor.Items(Rows1).Cells(12).Text)
                    mComando.Parameters.AddWithValue("@TipoSaldo", DatosConductor.Items(Rows1).Cells(13).Text)
                    mComando.Parameters.AddWithValue("@DiasAut", TextoCelda(DatosConductor.Items(Rows1).Cells(14).Text))
                    mComando.Parameters.AddWithValue("@DiasAutSem", TextoCelda(DatosConductor.Items(Rows1).Cells(15).Text))
                    mComando.Parameters.AddWithValue("@HorasAut", TextoCelda(DatosConductor.Items(Rows1).Cells(16).Text))
                    mComando.CommandTimeout = Variables.TimeOutCommand
                    mComando.CommandText = MSql
                    mComando.ExecuteNonQuery()
                Catch
                    CResultadosCond.Items.Add("No se pudo Importar el Conductor: " + DatosConductor.Items(Rows1).Cells(3).Text + ", error al tratar de Insertarlo" & Err.Description)
                    ' Jumps to the label at the end of this Try, which skips the identity read,
                    ' the assignment and the products. The Finally block still closes the reader.
                    GoTo Siguiente
                End Try
                'Capturamos el numero del Conductor
                Dim CNumProp As Integer
                ' A failure here is ignored and CNumProp keeps its current value, which the
                ' assignment and the product inserts then use.
                Try
                    mComando.CommandTimeout = Variables.TimeOutCommand
                    mComando.CommandText = "Select @@IDENTITY as ident"
                    MReader = mComando.ExecuteReader
                    MReader.Read()
                    CNumProp = MReader("ident")
                Catch
                Finally
                    MReader.Close()
                End Try
                'Asignamos el Identificador al Conductor
                Try
                    ' Links the identifier to the new conductor through TLocalizacionId 5 and
                    ' NumProp. A failure is only listed in CResultadosIden.
                    MSql = "Update TIdentificadores Set TLocalizacionId = 5 , NumProp = @NumProp Where Identificador = @Identificador and  Identificador <> '0000000000000000'"
                    mComando.Parameters.Clear()
                    mComando.Parameters.AddWithValue("@NumProp", CNumProp)
                    mComando.Parameters.AddWithValue("@Identificador", DatosConductor.Items(Rows1).Cells(0).Text)
                    mComando.CommandTimeout = Variables.TimeOutCommand
                    mComando.CommandText = MSql
                    mComando.ExecuteNonQuery()
                Catch
                    CResultadosIden.Items.Add("No se pudo Asignar el Identificador al Conductor " + DatosConductor.Items(Rows1).Cells(3).Text)
                End Try
                'Capturamos los tipos de productos
                Dim Tipos() As String = Split(DatosConductor.Items(Rows1).Cells(17).Text, "#")
                ' Cell 17 is split on '#', so "A#B#C" gives three TProductosAut rows tagged 'c'
                ' for this conductor. Each failed product insert is skipped silently.
                For TipoP As Integer = 0 To UBound(Tipos, 1)
                    'Insertamos los tipos de productos
                    Try
                        MSql = "Insert Into TProductosAut (TipoRegistro, NumRegistro, Producto) " & _
                        "Values ('c', @NumRegistro, @Producto)"
                        mComando.Parameters.Clear()
                        mComando.Parameters.AddWithValue("@NumRegistro", CNumProp)
                        mComando.Parameters.AddWithValue("@Producto", Tipos(TipoP))
                        mComando.CommandTimeout = Variables.TimeOutCommand
                        mComando.CommandText = MSql
                        mComando.ExecuteNonQuery()
                    Catch
                    End Try
                Next
' The target of the GoTo above. Putting it inside the Try lets the Finally block run for skipped
' rows too.
Siguiente:
            Catch
                ' This message names the conductor by cell 4 (SobreNombre), while the
                ' insert-failure message names it by cell 3.
                CResultadosCond.Items.Add("No se pudo Importar el Conductor: " + DatosConductor.Items(Rows1).Cells(4).Text + ", porque el Identificador ya esta asignado")
            Finally
                MReader.Close()
            End Try
        Next
        'Insertamos los Vehiculos
        For Rows2 As Integer = 0 To DatosVehiculo.Items.Count - 1
            ' Vehicles follow the same sequence as conductors, with these differences: cell 3 goes
            ' to Descripcion, cell 4 to Placas, TLocalizacionId is 6, and products are tagged 'v'.
            Dim MdeptoVehiculo As Integer
            'Obtenemos el depto
            Try
                MSql = "Select Top 1 NumDepto From TDeptos Where NumEmpresa = @NumEmpresa and Descripcion = @Descripcion"
                mComando.Parameters.Clear()
                mComando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                mComando.Parameters.AddWithValue("@Descripcion", DatosVehiculo.Items(Rows2).Cells(2).Text)
                mComando.CommandTimeout = Variables.TimeOutCommand
                mComando.CommandText = MSql
                MReader = mComando.ExecuteReader
                MReader.Read()
                Try
                    MdeptoVehiculo = MReader("NumDepto")
                    MReader.Close()
                Catch
                    MReader.Close()
                    Try
                        MSql = "Insert Into TDeptos (Descripcion, NumEmpresa) Values (@Descripcion, @NumEmpresa)"
                        mComando.Parameters.Clear()
                        mComando.Parameters.AddWithValue("@Descripcion", DatosVehiculo.Items(Rows2).Cells(2).Text)
                        mComando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                        mComando.CommandTimeout = Variables.TimeOutCommand
                        mComando.CommandText = MSql
                        mComando.ExecuteNonQuery()
                    Catch
                        mTransac.Rollback()
                        Conexion.Close()
                        Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=106&ref=" + DatosVehiculo.Items(Rows2).Cells(2).Text + "&error=" + Err.Description + "&sql=" + MSql)
                    End Try
                    Try
                        mComando.CommandTimeout = Variables.TimeOutCommand
                        mComando.CommandText = "Select @@IDENTITY as ident"
                        MReader = mComando.ExecuteReader
                        MReader.Read()
                        MdeptoVehiculo = MReader("ident")
                    Catch
                        mTransac.Rollback()
                        Conexion.Close()
                        Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=165&error=" + Err.Description + "&sql=" + MSql)
                    Finally
                        MReader.Close()
                    End Try
                End Try
            Catch ex As System.Threading.ThreadAbortException
                ' Rethrows the abort from the inner Response.Redirect so the general Catch below
                ' does not roll back and redirect again.
                Throw
            Catch
                mTransac.Rollback()
                Conexion.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + Err.Description + "&sql=" + MSql)
            End Try
            'Insertamos los Identificadores
            Try
                MSql = "Insert Into TIdentificadores (Identificador, TipoIden, TLocalizacionID, NumProp, Firma) Values (@Identificador, 0, 0, 0, @Firma)"
                mComando.Parameters.Clear()
                mComando.Parameters.AddWithValue("@Identificador", DatosVehiculo.Items(Rows2).Cells(0).Text)
                mComando.Parameters.AddWithValue("@Firma", DatosVehiculo.Items(Rows2).Cells(1).Text)
                mComando.CommandTimeout = Variables.TimeOutCommand
                mComando.CommandText = MSql
                mComando.ExecuteNonQuery()
            Catch
                CResultadosIden.Items.Add("Identificador ya Existe: " + DatosVehiculo.Items(Rows2).Cells(0).Text)
            End Try
            'Localizamos el Identificador
            Try
                MSql = "Select * From TIdentificadores Where TLocalizacionId in (0, 1) and Identificador=@Identificador"
                mComando.Parameters.Clear()
                mComando.Parameters.AddWithValue("@Identificador", DatosVehiculo.Items(Rows2).Cells(0).Text)
                mComando.CommandTimeout = Variables.TimeOutCommand
                mComando.CommandText = MSql
                MReader = mComando.ExecuteReader
                MReader.Read()
                MSql = MReader("Identificador")
                MReader.Close()
                'Insertamos el Vehiculo
                Try
                    ' Same layout as the conductor insert, targeting TVehiculos, with blank
                    ' FechaCaducidad cells sent as DBNull.
                    MSql = "Set DateFormat dmy Insert Into TVehiculos (Identificador, NumEmpresa, NumDepto, Placas, Descripcion, CargaMax, CreditoMax, EstadoOper, CargaMaxPeriodo, TipoPeriodo, SecDespacho, FechaCaducidad, UnidadDeSaldo, TipoSaldo, DiasAut, DiasAutSem, HorasAut) Values (" + _
                            "@Identificador, @NumEmpresa, @NumDepto, " + _
                            "@Placas, @Descripcion, " + _
                            "@CargaMax, @CreditoMax, " + _
                            "@EstadoOper, @CargaMaxPeriodo, " + _
                            "@TipoPeriodo, @SecDespacho, " + _
                            "@FechaCaducidad, @UnidadDeSaldo, " + _
                            "@TipoSaldo, @DiasAut, " + _
                            "@DiasAutSem, @HorasAut)"
                    mComando.Parameters.Clear()
                    mComando.Parameters.AddWithValue("@Identificador", DatosVehiculo.Items(Rows2).Cells(0).Text)
                    mComando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                    mComando.Parameters.AddWithValue("@NumDepto", MdeptoVehiculo)
                    mComando.Parameters.AddWithValue("@Placas", TextoCelda(DatosVehiculo.Items(Rows2).Cells(4).Text))
                    mComando.Parameters.AddWithValue("@Descripcion", TextoCelda(DatosVehiculo.Items(Rows2).Cells(3).Text))
                    mComando.Parameters.AddWithValue("@CargaMax", DatosVehiculo.Items(Rows2).Cells(5).Text)
                    mComando.Parameters.AddWithValue("@CreditoMax", DatosVehiculo.Items(Rows2).Cells(6).Text)
                    mComando.Parameters.AddWithValue("@EstadoOper", DatosVehiculo.Items(Rows2).Cells(7).Text)
                    mComando.Parameters.AddWithValue("@CargaMaxPeriodo", DatosVehiculo.Items(Rows2).Cells(8).Text)
                    mComando.Parameters.AddWithValue("@TipoPeriodo", DatosVehiculo.Items(Rows2).Cells(9).Text)
                    mComando.Parameters.AddWithValue("@SecDespacho", DatosVehiculo.Items(Rows2).Cells(10).Text)
                    mComando.Parameters.AddWithValue("@FechaCaducidad", IIf(TextoCelda(DatosVehiculo.Items(Rows2).Cells(11).Text).Trim() = "", DBNull.Value, DatosVehiculo.Items(Rows2).Cells(11).Text))
                    mComando.Parameters.AddWithValue("@UnidadDeSaldo", DatosVehiculo.Items(Rows2).Cells(12).Text)
                    mComando.Parameters.AddWithValue("@TipoSaldo", DatosVehiculo.Items(Rows2).Cells(13).Text)
                    mComando.Parameters.AddWithValue("@DiasAut", TextoCelda(DatosVehiculo.Items(Rows2).Cells(14).Text))
                    mComando.Parameters.AddWithValue("@DiasAutSem", TextoCelda(DatosVehiculo.Items(Rows2).Cells(15).Text))
                    mComando.Parameters.AddWithValue("@HorasAut", TextoCelda(DatosVehiculo.Items(Rows2).Cells(16).Text))
                    mComando.CommandTimeout = Variables.TimeOutCommand
                    mComando.CommandText = MSql
                    mComando.ExecuteNonQuery()
                Catch
                    ' Unlike the conductor message, this one also carries the SQL text after the
                    ' error description.
                    CResultadosVehi.Items.Add("No se pudo Importar el Vehiculo: " + DatosVehiculo.Items(Rows2).Cells(4).Text + ", error al tratar de Insertarlo" & Err.Description & MSql)
                    ' Jumps to Siguiente2 past the identity read, the assignment and the products.
                    ' The Finally block still closes the reader.
                    GoTo Siguiente2
                End Try

                'Capturamos el numero del Vehiculo
                Dim CNumProp As Integer
                Try
                    mComando.CommandTimeout = Variables.TimeOutCommand
                    mComando.CommandText = "Select @@IDENTITY as ident"
                    MReader = mComando.ExecuteReader
                    MReader.Read()
                    CNumProp = MReader("ident")
                Catch
                Finally
                    MReader.Close()
                End Try
                'Asignamos el Identificador al Vehiculo
                Try
                    ' Links the identifier to the new vehicle with TLocalizacionId 6 and NumProp
                    ' set to the vehicle's identity.
                    MSql = "Update TIdentificadores Set TLocalizacionId = 6 , NumProp = @NumProp Where Identificador = @Identificador and  Identificador <> '0000000000000000'"
                    mComando.Parameters.Clear()
                    mComando.Parameters.AddWithValue("@NumProp", CNumProp)
                    mComando.Parameters.AddWithValue("@Identificador", DatosVehiculo.Items(Rows2).Cells(0).Text)
                    mComando.CommandTimeout = Variables.TimeOutCommand
                    mComando.CommandText = MSql
                    mComando.ExecuteNonQuery()
                Catch
                    CResultadosIden.Items.Add("No se pudo Asignar el Identificador al Vehiculo " + DatosVehiculo.Items(Rows2).Cells(4).Text)
                End Try
                'Capturamos los tipos de productos
                Dim Tipos() As String = Split(DatosVehiculo.Items(Rows2).Cells(17).Text, "#")
                ' Products for the vehicle come from cell 17 split on '#'. Each failed insert is
                ' skipped silently.
                For TipoP As Integer = 0 To UBound(Tipos, 1)
                    'Insertamos los tipos de productos
                    Try
                        MSql = "Insert Into TProductosAut (TipoRegistro, NumRegistro, Producto) " & _
                        "Values ('v', @NumRegistro, @Producto)"
                        mComando.Parameters.Clear()
                        mComando.Parameters.AddWithValue("@NumRegistro", CNumProp)
                        mComando.Parameters.AddWithValue("@Producto", Tipos(TipoP))
                        mComando.CommandTimeout = Variables.TimeOutCommand
                        mComando.CommandText = MSql
                        mComando.ExecuteNonQuery()
                    Catch
                    End Try
                Next
Siguiente2:
            Catch
                CResultadosVehi.Items.Add("No se pudo Importar el Vehiculo: " + DatosVehiculo.Items(Rows2).Cells(4).Text + ", porque el Identificador ya esta asignado")
            Finally
                MReader.Close()
            End Try
        Next

        'ACEPTAMOS los cambios
        Try
            ' Listed per-row failures do not stop the commit. If the commit itself fails, it rolls
            ' back and redirects with code 1105, and the Finally block closes the connection
            ' either way.
            mTransac.Commit()
        Catch
            mTransac.Rollback()
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1105&error=" + Err.Description + "&sql=" + MSql)
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try
        PanelIdentificadores.Visible = False
        PanelResultados.Visible = True
        'Resultados
        Dim Todos As Integer
        ' With 3 conductors and 2 vehicles the total is 5. If one identifier already existed and
        ' another failed assignment, the identifier line reads "3 de 5". Each failed conductor or
        ' vehicle row adds exactly one entry to its own list, so those two counts are exact.
        Todos = DatosConductor.Items.Count + DatosVehiculo.Items.Count
        LResultadosIden.Text = "Identificadores Importados: " + (Todos - CResultadosIden.Items.Count).ToString + " de " + Todos.ToString + " totales"
        LResultadosCond.Text = "Conductores Importados: " + (DatosConductor.Items.Count - CResultadosCond.Items.Count).ToString + " de " + DatosConductor.Items.Count.ToString
        LResultadosVehi.Text = "Vehiculos Importados: " + (DatosVehiculo.Items.Count - CResultadosVehi.Items.Count).ToString + " de " + DatosVehiculo.Items.Count.ToString
        ' Hidden so the results view offers no second run of the same rows.
        BtnFinalizar.Visible = False
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Leaves without writing anything. The uploaded file was already deleted in step one.
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub

    ''' <summary>
    ''' Appends a block to a shared log file in the temporales folder through the late-bound
    ''' FileSystemObject. The conductor and vehicle result lists are still available because list
    ''' box items survive the postback in view state. CResultadosIden is not written to the log.
    ''' </summary>
    Private Sub BtnBitacora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBitacora.Click
        Dim MArchivo As String = "/privivan/temporales/bitacora_transfiere_depto.txt"
        Dim mFSO As Object = Nothing
        Dim mArch As Object = Nothing

        Try
            mFSO = New FileSystemObject

            'Abrimos el archivo
            mArch = mFSO.OpenTextFile(Server.MapPath(MArchivo), 8, True)
            ' Each block starts with a separator that holds the text from Fechas.FechaHora(Now),
            ' followed by the company name, the conductor messages, a blank line and the vehicle
            ' messages.
            mArch.writeLine("--------------------------------------------- " & Fechas.FechaHora(Now) & "--------------------------------------------")
            mArch.writeLine("Empresa: " & LRazonSocial.Text)

            mArch.writeLine("Conductores")
            For R As Integer = 0 To CResultadosCond.Items.Count - 1
                mArch.writeLine(CResultadosCond.Items(R).Text)
            Next

            mArch.writeLine()

            mArch.writeLine("Vehiculos")

            For R As Integer = 0 To CResultadosVehi.Items.Count - 1
                mArch.writeLine(CResultadosVehi.Items(R).Text)
            Next

            mArch.close()

        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&error=" + Err.Description + "&sql=")
        Finally
            ' Runs whether or not the write succeeded. It emits a script that opens the log
            ' through a handler URL, with backslashes in the physical path turned into forward
            ' slashes, so "C:\a\b.txt" becomes "C:/a/b.txt".
            Response.Write("<script>window.open('/privivan/radecexe/wfm.dll/Archivo?archivo=" + Replace(Server.MapPath(MArchivo), "\", "/") + "');</script>")
        End Try
    End Sub

    Private Sub RadioAccionRealizar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAccionRealizar.SelectedIndexChanged
        ' The string Value is compared with integer cases, and Visual Basic converts it, so "1"
        ' matches Case 1.
        Select Case RadioAccionRealizar.SelectedItem.Value
            ' Finalizar is enabled before the search. The loop then keeps drawing a suffix until
            ' no disabled field collides with an existing company.
            Case 1  'Se concatenan los identificadores duplicados hasta que no haya repetidos
                BtnFinalizar.Enabled = True
                Dim Conexion As SqlConnection = Nothing
                Dim mComando As New SqlCommand
                Dim MReader As SqlDataReader = Nothing
                Dim MSql As String = ""
                Dim ConexionS As String = Application.Item("Conexion")
                Dim flagTerminar As Boolean = False
                Try
                    Conexion = New SqlConnection(ConexionS)
                    Conexion.Open()
                    mComando.Connection = Conexion
                Catch
                    Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Err.Description + "&sql=")
                End Try
                ' The loop repeats while any checked field still matches. With RazonSocial and RFC
                ' disabled and suffix 482, a free "name482" sets the flag True, but a taken
                ' "rfc482" sets it back to False, so another suffix is drawn.
                While flagTerminar = False
                    ' The suffix comes from Matematicas.Aleatorio(100, 999) and is kept in CIDEN
                    ' so option 2 can remove it again.
                    CIDEN.Text = Matematicas.Aleatorio(100, 999)
                    Try
                        mComando.Parameters.Clear()
                        ' Only disabled labels, the ones that matched in step one, take part in
                        ' the query, each tested with the suffix appended to its trimmed value.
                        If Not LRazonSocial.Enabled Then
                            MSql = "Select " & vbTab & "RazonSocial=(" &
                                       "Select NumEmpresa From TEmpresas Where RazonSocial=@RazonSocial) "
                            mComando.Parameters.AddWithValue("@RazonSocial", LRazonSocial.Text.Trim & CIDEN.Text)
                        End If
                        If Not LSiglas.Enabled Then
                            If MSql <> "" Then : MSql = MSql & "," : Else : MSql = "Select " : End If
                            MSql = MSql & " Siglas=(Select NumEmpresa From TEmpresas Where Siglas=@Siglas) "
                            mComando.Parameters.AddWithValue("@Siglas", LSiglas.Text.Trim & CIDEN.Text)
                        End If
                        If Not LRFC.Enabled Then
                            If MSql <> "" Then : MSql = MSql & "," : Else : MSql = "Select " : End If
                            MSql = MSql & " RFC=(Select NumEmpresa From TEmpresas Where RFC=@RFC) "
                            mComando.Parameters.AddWithValue("@RFC", LRFC.Text.Trim & CIDEN.Text)
                        End If
                        mComando.CommandTimeout = Variables.TimeOutCommand
                        mComando.CommandText = MSql
                        MReader = mComando.ExecuteReader
                        MReader.Read()
                        If Not LRazonSocial.Enabled Then
                            If IsNumeric(MReader("RazonSocial")) Then
                                flagTerminar = False
                                ' Once one field still collides, the remaining checks are
                                ' pointless, so control jumps straight to closing the reader and
                                ' the loop draws a new suffix.
                                GoTo Salir
                            Else
                                flagTerminar = True
                            End If
                        End If
                        If Not LSiglas.Enabled Then
                            If IsNumeric(MReader("Siglas")) Then
                                flagTerminar = False
                                GoTo Salir
                            Else
                                flagTerminar = True
                            End If
                        End If
                        If Not LRFC.Enabled Then
                            If IsNumeric(MReader("RFC")) Then
                                flagTerminar = False
                            Else
                                flagTerminar = True
                            End If
                        End If
Salir:
                        MReader.Close()
                    Catch
                        Conexion.Close()
                        Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=-1&ref=&error=" + Codificar.QuitarCambioDeLinea(Err.Description, MSql))
                    End Try
                End While

                ' The suffix is written into the labels only after the database shows that every
                ' suffixed value is free. The labels stay disabled and red, so they are still
                ' recognised as the suffixed fields.
                Conexion.Close()
                Conexion = Nothing
                'Asignamos los identificadores
                If Not LRazonSocial.Enabled Then
                    LRazonSocial.Text = LRazonSocial.Text.Trim & CIDEN.Text
                End If
                If Not LSiglas.Enabled Then
                    LSiglas.Text = LSiglas.Text.Trim & CIDEN.Text
                End If
                If Not LRFC.Enabled Then
                    LRFC.Text = LRFC.Text.Trim & CIDEN.Text
                End If

            ' Undoes option 1 by cutting three characters from each disabled label, so "ACME482"
            ' becomes "ACME". The length comes from the untrimmed text. With Finalizar enabled and
            ' option 2 selected, BtnFinalizar_Click skips the company insert and uses CNumEmpresa.
            Case 2  'Se quitan los tres caracteres de CIDEN a LRS, SIGLAS, RFC
                If CIDEN.Text <> "" Then
                    If Not LRazonSocial.Enabled Then
                        LRazonSocial.Text = Left(LRazonSocial.Text.Trim, LRazonSocial.Text.Length - 3)
                    End If
                    If Not LSiglas.Enabled Then
                        LSiglas.Text = Left(LSiglas.Text.Trim, LSiglas.Text.Length - 3)
                    End If
                    If Not LRFC.Enabled Then
                        LRFC.Text = Left(LRFC.Text.Trim, LRFC.Text.Length - 3)
                    End If
                    ' Cleared so choosing option 2 again does not strip three more characters.
                    CIDEN.Text = ""
                End If
                BtnFinalizar.Enabled = True
            Case 3
                ' Option 3 abandons the import without writing anything.
                Response.Redirect("/privivan/selvoto_configuracion.aspx")
        End Select
    End Sub
End Class
