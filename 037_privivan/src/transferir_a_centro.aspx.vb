' Exports one department's drivers and vehicles to a text file and, depending on the chosen
' destination, assigns their identifiers the selected center number and clears them from the
' department. Page_Load checks the user's permission on every request and fills the company and
' center lists on the first one. Picking a company fills its siglas and department list, and
' picking a department shows paged grids of its drivers and vehicles. RadioDestino and
' ChkSeguirUtilizando decide which updates Transferir runs; Transferir writes the file, applies
' those updates and a log entry in one transaction, then swaps the accept button for a download
' button. State between postbacks lives in controls (CSiglas, CNumUsuario, lblArchivoTXT0), so a
' company must be picked before a transfer and a transfer must run before a download.
Partial Public Class transferir_a_centro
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
    ''' Runs on every request, postbacks included, so session identity and permission are checked
    ''' again before any event handler of this page runs.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' CadenaLID is derived from the client address, then idenvalidar is refreshed from its
            ' previous session value and the posted idenvalidar2 field and copied into the
            ' idenvalidar control so the next postback carries it; any exception sends the user to
            ' the error page with code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request.Item("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim Permisos As New ClassSelvoto
        ' Permiso is called with the stored idenvalidar and code 112, and its result picks the
        ' branch: 0 database error page, -1 no privilege, 1 allowed, 2 suspended.
        ' Response.Redirect ends the request, so nothing below runs in the denied branches.
        Select Case Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), 112)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                '//Usuario Sin Privilegios   
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Transferir Deptos a Centros Selvoto"
                Session("mensaje3") = "Opcion: Transaferir Depto C Selvoto"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                '//Usuario Activo de Titular
                LUsuario.Text = Permisos.SobreNombre
                ' CNumUsuario becomes @NumUsuario in the log entry written by Transferir.
                CNumUsuario.Text = Permisos.NumUsuario
            Case 2
                '//Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        ' The lists are filled only on the first request; on postbacks they keep their items and
        ' selection through view state.
        If Not Page.IsPostBack Then

            Dim Comando As New SqlClient.SqlCommand
            Dim ConexionABase As SqlClient.SqlConnection = Nothing
            Dim Adaptador As SqlClient.SqlDataAdapter
            Dim Cadena As String
            Dim MydataSet As DataSet
            Dim DReader As SqlClient.SqlDataReader
            DReader = Nothing
            Adaptador = Nothing
            Dim ConexionBase As String = Application("Conexion")
            Cadena = ""
            ' The connection is opened in its own Try so a connection failure reports code 0 with
            ' database and server names, while each query below reports its own code.
            Try
                ConexionABase = New SqlClient.SqlConnection(ConexionBase)
                ConexionABase.Open()
                Comando.Connection = ConexionABase
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            Try
                ' Companies listed: number above 0, not marked 'BORRADO.', with at least one
                ' department and at least one driver or vehicle whose Identificador differs from
                ' the sixteen-zero string, which is the value Transferir writes over a
                ' department's units.
                Cadena = "Select NumEmpresa, RazonSocial From TEmpresas Where NumEmpresa > 0 and  RazonSocial <> 'BORRADO.' and (Select Count (*) From TDeptos Where NumEmpresa = TEmpresas.NumEmpresa) > 0 and (((Select Count (*) From TConductores Where NumEmpresa = TEmpresas.NumEmpresa and Identificador <> '0000000000000000') > 0) or ((Select Count (*) From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa and Identificador <> '0000000000000000') > 0))"
                Adaptador = New SqlClient.SqlDataAdapter(Cadena, ConexionABase)
                MydataSet = New DataSet
                Adaptador.Fill(MydataSet, "TEmpresas")
                EmpresaOrigen.DataTextField = "RazonSocial"
                EmpresaOrigen.DataValueField = "NumEmpresa"
                EmpresaOrigen.DataSource = MydataSet.Tables("TEmpresas").DefaultView
                EmpresaOrigen.DataBind()
                ' A blank entry at index 0 leaves no company preselected; Transferir resets the
                ' list back to it.
                EmpresaOrigen.Items.Insert(0, "")

            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=30" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
            End Try
            Try
                ' Centers numbered above 0 and not marked 'BORRADO.', sorted by Descripcion; the
                ' reader is bound directly and DataBind consumes it before Finally closes the
                ' connection.
                Cadena = "Select NumCentro, Descripcion From TCentrosSelvoto Where Descripcion <> 'BORRADO.' and NumCentro > 0 Order By Descripcion"
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Cadena
                DReader = Comando.ExecuteReader
                CNumCentro.DataTextField = "Descripcion"
                CNumCentro.DataValueField = "NumCentro"
                CNumCentro.DataSource = DReader
                CNumCentro.DataBind()

            Catch
            Finally
                ConexionABase.Close()
                ConexionABase = Nothing
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Refreshes everything that depends on the company: restores the accept button hidden by a
    ''' previous transfer, loads Siglas into CSiglas for the file name, loads the department list,
    ''' and hides the grids until a department is chosen.
    ''' </summary>
    Private Sub EmpresaOrigen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmpresaOrigen.SelectedIndexChanged
        btnDescargarArchivo.Visible = False
        BtnAceptar.Visible = True

        Dim Comando As New SqlClient.SqlCommand
        Dim ConexionABase As SqlClient.SqlConnection = Nothing
        Dim Adaptador As SqlClient.SqlDataAdapter
        Dim MydataSet As DataSet
        Dim DReader As SqlClient.SqlDataReader
        DReader = Nothing
        Adaptador = Nothing
        Dim ConexionBase As String = Application("Conexion")
        Dim Cadena As String
        Cadena = ""
        Try
            ConexionABase = New SqlClient.SqlConnection(ConexionBase)
            ConexionABase.Open()
            Comando.Connection = ConexionABase
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Cadena = "Select Siglas From TEmpresas Where NumEmpresa = @NumEmpresa"
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Cadena
            Comando.Parameters.AddWithValue("@NumEmpresa", EmpresaOrigen.SelectedItem.Value)
            DReader = Comando.ExecuteReader
            ' Only the first row is read; if none comes back, reading Siglas throws and the catch
            ' redirects with code -1.
            DReader.Read()
            CSiglas.Text = DReader("Siglas")
            DReader.Close()
        Catch
            ' The connection is closed here because this Try has no Finally and the redirect ends
            ' the request.
            ConexionABase.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
        End Try
        Try
            ' Departments of the company with at least one driver or vehicle whose Identificador
            ' is not the sixteen-zero string, the per-department form of the company filter in
            ' Page_Load.
            Cadena = "Select NumDepto, Descripcion From TDeptos Where NumEmpresa = @NumEmpresa and ((Select Count (*) From TConductores Where NumDepto = TDeptos.NumDepto and Identificador <> '0000000000000000')>0 or (Select Count (*) From TVehiculos Where NumDepto = TDeptos.NumDepto and Identificador <> '0000000000000000')>0)"
            Adaptador = New SqlClient.SqlDataAdapter(Cadena, ConexionABase)
            Adaptador.SelectCommand.Parameters.AddWithValue("@NumEmpresa", EmpresaOrigen.SelectedItem.Value)
            MydataSet = New DataSet
            Adaptador.Fill(MydataSet, "TDeptos")
            DeptoOrigen.DataTextField = "Descripcion"
            DeptoOrigen.DataValueField = "NumDepto"
            DeptoOrigen.DataSource = MydataSet.Tables("TDeptos").DefaultView
            DeptoOrigen.DataBind()
            ' Blank first entry, which Transferir selects again after a transfer.
            DeptoOrigen.Items.Insert(0, "")

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=31" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
        Finally
            ConexionABase.Close()
            ConexionABase = Nothing
        End Try
        DatosConductores.Visible = False
        DatosVehiculos.Visible = False

    End Sub

    ''' <summary>
    ''' Both grids go back to page 0 before rebinding, since the new department may have fewer pages
    ''' than the one shown and an out-of-range CurrentPageIndex makes a paged DataGrid throw on
    ''' DataBind.
    ''' </summary>
    Private Sub DeptoOrigen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeptoOrigen.SelectedIndexChanged
        DatosConductores.CurrentPageIndex = 0
        DatosVehiculos.CurrentPageIndex = 0
        DoDataBindCond()
        DoDataBindVehi()
        DatosConductores.Visible = True
        DatosVehiculos.Visible = True

    End Sub

    ''' <summary>
    ''' Loads every driver of the selected department that still has an Identificador other than the
    ''' sixteen-zero string, sorted by Nombre, and binds the whole set; the DataGrid shows only the
    ''' page given by CurrentPageIndex, so callers set that first. A new connection is opened and
    ''' closed on each call.
    ''' </summary>
    Protected Sub DoDataBindCond()
        Dim Adaptador As SqlClient.SqlDataAdapter = Nothing
        Dim ConexionABase As SqlClient.SqlConnection = Nothing
        Dim Cadena As String
        Dim ConexionBase As String = Application("Conexion")
        Dim MydataSet As DataSet
        Cadena = ""
        Try
            ConexionABase = New SqlClient.SqlConnection(ConexionBase)
            ConexionABase.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Cadena = "Select Nombre, SobreNombre From TConductores Where NumDepto = @NumDepto and Identificador <> '0000000000000000'  Order By Nombre"
            Adaptador = New SqlClient.SqlDataAdapter(Cadena, ConexionABase)
            Adaptador.SelectCommand.Parameters.AddWithValue("@NumDepto", DeptoOrigen.SelectedItem.Value)
            MydataSet = New DataSet
            Adaptador.Fill(MydataSet, "TConductores")

            DatosConductores.DataSource = MydataSet.Tables("TConductores").DefaultView
            DatosConductores.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=32" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
        Finally
            ConexionABase.Close()
            ConexionABase = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as DoDataBindCond for vehicles, sorted by Descripcion and showing Placas, with
    ''' error code 33.
    ''' </summary>
    Protected Sub DoDataBindVehi()
        Dim Adaptador As SqlClient.SqlDataAdapter = Nothing
        Dim ConexionABase As SqlClient.SqlConnection = Nothing
        Dim Cadena As String
        Dim ConexionBase As String = Application("Conexion")
        Dim MydataSet As DataSet
        Cadena = ""
        Try
            ConexionABase = New SqlClient.SqlConnection(ConexionBase)
            ConexionABase.Open()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Try
            Cadena = "Select Descripcion, Placas From TVehiculos Where NumDepto = @NumDepto and Identificador <> '0000000000000000'  Order By Descripcion"
            Adaptador = New SqlClient.SqlDataAdapter(Cadena, ConexionABase)
            Adaptador.SelectCommand.Parameters.AddWithValue("@NumDepto", DeptoOrigen.SelectedItem.Value)
            MydataSet = New DataSet
            Adaptador.Fill(MydataSet, "TVehiculos")

            DatosVehiculos.DataSource = MydataSet.Tables("TVehiculos").DefaultView
            DatosVehiculos.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=33" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
        Finally
            ConexionABase.Close()
            ConexionABase = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The index is set before rebinding because DataBind reads it to choose which rows to show.
    ''' </summary>
    Private Sub DatosConductores_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosConductores.PageIndexChanged
        DatosConductores.CurrentPageIndex = e.NewPageIndex
        DoDataBindCond()
    End Sub

    Private Sub DatosVehiculos_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosVehiculos.PageIndexChanged
        DatosVehiculos.CurrentPageIndex = e.NewPageIndex
        DoDataBindVehi()
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click

        Transferir()

    End Sub

    Private Sub ChkSeguirUtilizando_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSeguirUtilizando.CheckedChanged
        ' Only destino "1" reacts: checking the box hides the center list, since Transferir then
        ' skips both update blocks and only writes the file and log; unchecking shows the list
        ' again. Each change shows an explanatory alert through Mensaje.alert.
        Select Case RadioDestino.SelectedItem.Value
            Case "1"
                If ChkSeguirUtilizando.Checked = True Then
                    CNumCentro.Visible = False
                    LCentroSelvoto.Visible = False
                    Mensaje.alert("Si desea Seguir Utilizando este Departamento en esta Gasolinera, significa que los Vehiculos y Conductores de el mismo seguiran Cargando igual que hasta el momento.\n\nEsta operacion solo servira para Crear un Archivo que se usara en un Centro Selvoto")
                Else
                    CNumCentro.Visible = True
                    LCentroSelvoto.Visible = True
                    Mensaje.alert("Si NO desea Seguir Utilizando este Departamento en esta Gasolinera, implica que los Vehiculos y Conductores de el mismo ya no podran cargar nuevamente con la Gasolinera.\n\nPodran Cargar con el Centro Selvoto en el que se den de Alta")
                End If
            Case "2"

        End Select

    End Sub

    ''' <summary>
    ''' Destino "1" shows the checkbox unchecked plus the center list and notes panel; destino "2"
    ''' hides them and forces the box checked, so Transferir skips both update blocks and only
    ''' writes the file and the log entry.
    ''' </summary>
    Private Sub RadioDestino_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioDestino.SelectedIndexChanged
        Select Case RadioDestino.SelectedItem.Value
            Case "1"
                ChkSeguirUtilizando.Visible = True
                ChkSeguirUtilizando.Checked = False
                CNumCentro.Visible = True
                LCentroSelvoto.Visible = True
                PanelNotas.Visible = True
            Case "2"
                ChkSeguirUtilizando.Visible = False
                ChkSeguirUtilizando.Checked = True
                CNumCentro.Visible = False
                LCentroSelvoto.Visible = False
                PanelNotas.Visible = False
        End Select

    End Sub

    'Transferencia de Unidades Estacion 0 a Estacion 0
    Protected Sub Transferir()
        ' Order of work: build and check the file path, open a connection with a transaction,
        ' write the file from reads made inside that transaction, optionally assign identifiers to
        ' the center, optionally reset the rest and clear Identificador on the department's units,
        ' log the action, commit, then reset the form. Each failing step rolls back, closes the
        ' connection and redirects with its own code.
        Dim Comando As New SqlClient.SqlCommand
        Dim ConexionABase As SqlClient.SqlConnection = Nothing
        Dim Reader As SqlClient.SqlDataReader = Nothing
        Dim ConexionBase As String = Application("Conexion")
        Dim Cadena As String = ""
        Dim transa As SqlClient.SqlTransaction = Nothing

        ' Example: siglas "ABC" and department "Ventas" give "ABC-Ventas.txt"; CSiglas is filled
        ' when the company is selected, so that must happen first.
        Dim nombreArchivo As String = CSiglas.Text.Trim() + "-" + DeptoOrigen.SelectedItem.Text.Trim() + ".txt"
        Dim rutaPhysical As String = RutaEnTemporales(nombreArchivo)
        ' A name that would resolve outside the temporales folder yields Nothing, and the redirect
        ' ends the request before any file or database work.
        If rutaPhysical Is Nothing Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1103" + "&error=" + Codificar.QuitarCambioDeLinea("Nombre de archivo no valido", nombreArchivo))
        End If

        ' Both labels carry the result into later postbacks; DescargarArchivo uses only the name
        ' in lblArchivoTXT0 and rebuilds the path itself.
        lblArchivoTXT.Text = rutaPhysical
        lblArchivoTXT0.Text = nombreArchivo


        Try
            ConexionABase = New SqlClient.SqlConnection(ConexionBase)
            ConexionABase.Open()
            ' Every command below runs inside this transaction; SqlCommand will not execute on a
            ' connection with a pending local transaction unless its Transaction property is set,
            ' hence the assignment right after.
            transa = ConexionABase.BeginTransaction("BajaProducto")
            Comando.Connection = ConexionABase
            Comando.Transaction = transa

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0" + "&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim objFSO, objFile As Object
        objFSO = Nothing
        objFile = Nothing
        ' The file is written through late-bound Scripting FileSystemObject calls; CreateTextFile
        ' replaces an existing file of the same name, so repeating a transfer for the same company
        ' and department overwrites the earlier export.
        Try

            ' Obtain an instance of the Scripting Library
            objFSO = New FileSystemObject
            ' Create a new text file
            objFile = objFSO.CreateTextFile(rutaPhysical)

            ' importar_deptos2 reads the company from these lines (as transferir_a_centro2 writes them).
            Cadena = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @NumEmpresa"
            Comando.CommandText = Cadena
            Comando.Parameters.AddWithValue("@NumEmpresa", EmpresaOrigen.SelectedItem.Value)
            Reader = Comando.ExecuteReader
            Reader.Read()
            objFile.writeLine("RAZONSOCIAL:" + Reader("RazonSocial"))
            objFile.writeLine("SIGLAS:" + Reader("Siglas"))
            objFile.writeLine("RFC:" + Reader("RFC"))
            Reader.Close()
            objFile.writeLine("Departamento:" + DeptoOrigen.SelectedItem.Text)
            objFile.writeLine("Conductores")

            ' Each driver becomes one comma-separated line. Str(x, 10) right-aligns a number in 10
            ' characters, e.g. CargaMax 500 gives seven spaces then 500, and a number too wide for
            ' its length comes out as asterisks; SubString caps text, e.g. Nombre at 30
            ' characters; Convert style 105 writes FechaCaducidad as dd-mm-yyyy, padded to 20
            ' characters by Char(20). The last field comes from dbo.ProductosAutorizados with 'c'.
            Cadena = "Set DateFormat dmy Select 	SubString(Identificador,1,16)+','+ Str((Select Firma From TIdentificadores Where Identificador = TConductores.Identificador))+','+ SubString((Select Descripcion From TDeptos Where NumDepto = TConductores.NumDepto),1,40)+','+ SubString(Nombre,1,30)+','+ SubString(SobreNombre,1,15)+','+ Str(CargaMax, 10)+','+ Str(CreditoMax, 10)+','+ Str(EstadoOper, 1)+','+ Str(CargaMaxPeriodo, 10)+','+ Str(TipoPeriodo, 1)+','+ Str(SecDespacho, 1)+','+ Convert(Char(20),FechaCaducidad,105)+','+ Str(UnidadDeSaldo, 1)+','+ Str(TipoSaldo, 1)+','+ SubString(DiasAut, 1, 31)+','+ SubString(DiasAutSem, 1, 7)+','+ SubString(HorasAut, 1, 24)+','+ dbo.ProductosAutorizados(NumConductor, 'c') As Conductor From TConductores Where NumEmpresa=@NumEmpresa and NumDepto=@NumDepto and Identificador <> '0000000000000000'"
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Cadena
            ' Clearing is needed because @NumEmpresa is still on the command from the company
            ' query; adding it again would duplicate the parameter name.
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumEmpresa", EmpresaOrigen.SelectedItem.Value)
            Comando.Parameters.AddWithValue("@NumDepto", DeptoOrigen.SelectedItem.Value)
            Reader = Comando.ExecuteReader
            While Reader.Read
                objFile.writeLine(Reader("Conductor"))
            End While
            Reader.Close()

            ' A blank line separates the driver section from the vehicle section.
            objFile.writeLine()
            objFile.writeLine("Vehiculos")
            ' Same field layout as the driver line, with Descripcion and Placas (10 characters) in
            ' place of Nombre and SobreNombre and 'v' for the products function; the @NumEmpresa
            ' and @NumDepto parameters from the driver query are reused, which is why they are not
            ' added again.
            Cadena = "Set DateFormat dmy Select 	SubString(Identificador,1,16)+','+ Str((Select Firma From TIdentificadores Where Identificador = TVehiculos.Identificador))+','+ SubString((Select Descripcion From TDeptos Where NumDepto = TVehiculos.NumDepto),1,40)+','+ SubString(Descripcion,1,30)+','+ SubString(Placas,1,10)+','+ Str(CargaMax, 10)+','+ Str(CreditoMax, 10)+','+ Str(EstadoOper, 1)+','+ Str(CargaMaxPeriodo, 10)+','+ Str(TipoPeriodo, 1)+','+ Str(SecDespacho, 1)+','+ Convert(Char(20),FechaCaducidad,105)+','+ Str(UnidadDeSaldo, 1)+','+ Str(TipoSaldo, 1)+','+ SubString(DiasAut, 1, 31)+','+ SubString(DiasAutSem, 1, 7)+','+ SubString(HorasAut, 1, 24)+','+ dbo.ProductosAutorizados(NumVehiculo, 'v') As Vehiculo From TVehiculos Where NumEmpresa=@NumEmpresa and NumDepto=@NumDepto and Identificador <> '0000000000000000'"
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Cadena
            Reader = Comando.ExecuteReader

            While Reader.Read
                objFile.writeLine(Reader("Vehiculo"))
            End While
            Reader.Close()

            ' Closing here completes the file before any update runs; if a later step rolls back,
            ' the exported file stays in the temporales folder.
            objFile.close()

        Catch
            ' The file and reader are closed first so nothing is left open on the connection when
            ' the rollback runs.
            If objFile IsNot Nothing Then objFile.close()
            If Reader IsNot Nothing Then Reader.Close()
            transa.Rollback()
            ConexionABase.Close()

            Response.Redirect(Application("PaginaError") + "?back=-1&err=1103" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
        End Try

        ' Only destino "1" with the box unchecked assigns the center: identifiers of both drivers
        ' and vehicles get TLocalizacionID 8 and NumProp set to the chosen center number.
        If RadioDestino.SelectedItem.Value = "1" And ChkSeguirUtilizando.Checked = False Then
            Try
                Cadena = "Update TIdentificadores set TLocalizacionID = 8, NumProp = @NumCentro Where Identificador in (Select Identificador From TConductores Where NumEmpresa=@NumEmpresa and NumDepto=@NumDepto and Identificador <> '0000000000000000') Update TIdentificadores set TLocalizacionID = 8, NumProp = @NumCentro Where Identificador in (Select Identificador From TVehiculos Where NumEmpresa=@NumEmpresa and NumDepto=@NumDepto and Identificador <> '0000000000000000')"
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Cadena
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumCentro", CNumCentro.SelectedItem.Value.ToString())
                Comando.Parameters.AddWithValue("@NumEmpresa", EmpresaOrigen.SelectedItem.Value)
                Comando.Parameters.AddWithValue("@NumDepto", DeptoOrigen.SelectedItem.Value)
                Comando.ExecuteNonQuery()

            Catch
                transa.Rollback()
                ConexionABase.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=1102" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
            End Try
        End If

        If ChkSeguirUtilizando.Checked = False Then
            Try
                ' The TLocalizacionID <> 8 filter leaves identifiers just assigned to a center
                ' untouched; any other identifier of the department's units gets TLocalizacionID 1
                ' and NumProp 0.
                Cadena = "Update TIdentificadores set TLocalizacionID = 1, NumProp = 0  Where TLocalizacionID <> 8 and Identificador in (Select Identificador From TConductores Where NumEmpresa=@NumEmpresa and NumDepto=@NumDepto and Identificador <> '0000000000000000') Update TIdentificadores set TLocalizacionID = 1, NumProp = 0  Where TLocalizacionID <> 8 and Identificador in (Select Identificador From TVehiculos Where NumEmpresa=@NumEmpresa and NumDepto=@NumDepto and Identificador <> '0000000000000000')"
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Cadena
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumEmpresa", EmpresaOrigen.SelectedItem.Value)
                Comando.Parameters.AddWithValue("@NumDepto", DeptoOrigen.SelectedItem.Value)
                Comando.ExecuteNonQuery()

            Catch
                transa.Rollback()
                ConexionABase.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=1102" + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
            End Try

            Try
                ' This must follow the two TIdentificadores updates, whose subqueries find the
                ' units' identifiers through these columns; once overwritten with the sixteen-zero
                ' string, the units drop out of the grids and stop counting toward the company and
                ' department lists, which all exclude that value.
                Cadena = "Update TConductores set Identificador = '0000000000000000' Where NumEmpresa=@NumEmpresa and NumDepto=@NumDepto Update TVehiculos set Identificador = '0000000000000000' Where NumEmpresa=@NumEmpresa and NumDepto=@NumDepto"
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Cadena
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumEmpresa", EmpresaOrigen.SelectedItem.Value)
                Comando.Parameters.AddWithValue("@NumDepto", DeptoOrigen.SelectedItem.Value)
                Comando.ExecuteNonQuery()

            Catch
                transa.Rollback()
                ConexionABase.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=400&ref=Movimientos de los Conductores del Departamento&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
            End Try
        End If

        Try
            ' The log entry is written in the same transaction, so it is kept only if the commit
            ' succeeds.
            Cadena = "Insert Into TBitacora (NumUsuario, NumEmpresa, NumDepto, Descripcion) Values (@NumUsuario,@NumEmpresa,@NumDepto,@Descripcion)"
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Cadena
            Comando.Parameters.Clear()
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.Parameters.AddWithValue("@NumEmpresa", EmpresaOrigen.SelectedItem.Value.ToString())
            Comando.Parameters.AddWithValue("@NumDepto", DeptoOrigen.SelectedItem.Value)
            ' The 14-character prefix plus at most 46 characters of the company name keeps
            ' Descripcion within 60 characters; the department is recorded through NumDepto.
            Comando.Parameters.AddWithValue("@Descripcion", "Transf Depto: " + Left(EmpresaOrigen.SelectedItem.Text, 46))
            Comando.ExecuteNonQuery()

        Catch
            transa.Rollback()
            ConexionABase.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Transferencia de Departamento&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
        End Try

        Try
            ' Commit makes the updates and the log entry take effect together; Finally closes the
            ' connection whether or not it succeeds.
            transa.Commit()

        Catch
            transa.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=500&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Cadena))
        Finally
            ConexionABase.Close()
            ConexionABase = Nothing
        End Try

        ' The form returns to the blank entries and swaps the accept button for the download
        ' button; choosing a company again swaps them back.
        EmpresaOrigen.SelectedIndex = 0
        DeptoOrigen.SelectedIndex = 0
        DatosConductores.Visible = False
        DatosVehiculos.Visible = False
        BtnAceptar.Visible = False
        btnDescargarArchivo.Visible = True

    End Sub

    Protected Sub btnDescargarArchivo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDescargarArchivo.Click
        DescargarArchivo()
    End Sub

    ''' <summary>
    ''' Serves the last exported file as a download; the path is rebuilt from the stored name
    ''' through RutaEnTemporales, so a name resolving outside the temporales folder is refused
    ''' before anything is sent.
    ''' </summary>
    Protected Sub DescargarArchivo()
        Dim nombreArchivo As String = lblArchivoTXT0.Text
        Dim rutaFisicaCompleta As String = RutaEnTemporales(nombreArchivo)
        If rutaFisicaCompleta Is Nothing Then
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1103" + "&error=" + Codificar.QuitarCambioDeLinea("Nombre de archivo no valido", nombreArchivo))
        End If

        ' Clear drops buffered page output and Response.End stops rendering afterwards, so the
        ' response holds only the file bytes, under an attachment header that makes the browser
        ' save it as nombreArchivo.
        Response.Clear()
        Response.ContentType = "application/octet-stream"
        Response.AddHeader("Content-Disposition", "attachment; filename=" & nombreArchivo)
        Response.Flush()
        Response.WriteFile(rutaFisicaCompleta)
        Response.End()
    End Sub

    ''' <summary>
    ''' Returns the full path of nombreArchivo inside the application's /privivan/temporales/
    ''' folder, or Nothing when it would resolve anywhere else or cannot be resolved.
    ''' </summary>
    Private Function RutaEnTemporales(ByVal nombreArchivo As String) As String
        Try
            ' TrimEnd removes any trailing separator from the mapped folder, because
            ' GetDirectoryName of a file path has none and the comparison below must match exactly
            ' apart from case.
            Dim carpeta As String = IO.Path.GetFullPath(Server.MapPath("/privivan/temporales/")).TrimEnd(IO.Path.DirectorySeparatorChar)
            Dim ruta As String = IO.Path.GetFullPath(IO.Path.Combine(carpeta, nombreArchivo))
            ' GetFullPath has already resolved any '..' segments, so this compares the file's real
            ' parent folder: "ABC-Ventas.txt" passes, while "..\x.txt" (parent folder) or
            ' "sub\x.txt" (subfolder) fails and returns Nothing.
            If Not String.Equals(IO.Path.GetDirectoryName(ruta), carpeta, StringComparison.OrdinalIgnoreCase) Then
                Return Nothing
            End If
            Return ruta
        Catch
            Return Nothing
        End Try
    End Function

End Class
