' Imports companies from an uploaded text file of quoted, comma-separated lines into the TEmpresas
' table, in two steps. Every request first refreshes the session identifier and checks permission
' 112, and it redirects away unless the check returns 1. The Siguiente button saves the upload
' under a GUID name, parses it through CreateDataSource into the DatosEmpresas grid, and blocks
' files of more than 500 rows. The Finalizar button then reads the grid rows back and inserts them
' in one transaction through ImportarEmpresas. NombreTemporal carries the saved path from the
' upload to the parser within the same request.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient


Partial Class importar_empresas
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included, so the identifier refresh and the permission
    ''' check both happen before any button handler. The value from ObtenerIdentificador goes into
    ''' the session and into the idenvalidar hidden field; any exception in that step sends the user
    ''' to the error page with code 1100.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Identificador de Seguridad
        Try
            Session.Item("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session.Item("idenvalidar") = ObtenerIdentificador(Application.Item("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request.Item("idenvalidar2"), 1)

            idenvalidar.Value = Session.Item("idenvalidar")
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Verifica si el usuario tiene Privilegios
        Dim SelvotoObject As New ClassSelvoto
        ' A result of 0 goes to the error page with the database and server names, -1 and 2 set
        ' three session message lines and redirect to the configuration page, and 1 shows
        ' SobreNombre; any other value matches no case, so the page simply renders.
        Select Case SelvotoObject.Permiso(Application.Item("Conexion"), Session.Item("idenvalidar"), 112)
            Case 0 'Pagina de Error
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Usuario sin Privilegios
                Session.Item("mensaje1") = "Usuario no tiene Privilegios"
                Session.Item("mensaje2") = "Privilegio Denegado: Impórtar Identificadores"
                Session.Item("mensaje3") = "Opcion: Transaferir Depto C Selvoto"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 2 'Usuario Suspendido        
                Session.Item("mensaje1") = "Usuario Suspendido"
                Session.Item("mensaje2") = "Pongase en Contacto con"
                Session.Item("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = SelvotoObject.SobreNombre
        End Select
    End Sub

    ''' <summary>
    ''' Set by BtnSiguiente_Click and read by CreateDataSource; as an instance field it lives only
    ''' for the request that sets it, so CreateDataSource must run after the assignment in that same
    ''' handler.
    ''' </summary>
    Private NombreTemporal As String

    Private Sub BtnSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSiguiente.Click
        '##############################################################
        'Guardar el Archivo en una carpeta temporal
        '##############################################################
        Try
            ' A new GUID in "N" format (32 hex digits, no hyphens) gives each upload its own file
            ' name in the temporales folder.
            Dim Nombre As String = Server.MapPath("/privivan/temporales") & "\" & System.Guid.NewGuid().ToString("N") & ".txt"

            Archivo.PostedFile.SaveAs(Nombre)
            NombreTemporal = Nombre
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1104&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '##############################################################
        '---------/ Localizacion de Controles /------------------
        PanelArchivo.Visible = False
        PanelEmpresas.Visible = True
        BtnSiguiente.Visible = False
        BtnAtras.Visible = True
        BtnFinalizar.Visible = True

        '---------/ Carga de DataGrid /--------------------------
        DatosEmpresas.DataSource = CreateDataSource()
        DatosEmpresas.DataBind()

        ' Rows are counted after binding, blank lines included, so a file that yields 501 rows
        ' disables Finalizar and shows that count, while exactly 500 still passes.
        If DatosEmpresas.Items.Count > 500 Then
            BtnFinalizar.Enabled = False
            LError.Text = "No es posible Importar estas empresas ya que solo se soportan archivos que contengan maximo 500 empresas<br />Este archivo cuenta con " & DatosEmpresas.Items.Count.ToString & ", dividalo y vuelva a intentarlo"
        End If
    End Sub

    ''' <summary>
    ''' Redirecting to this page's own address starts a fresh request with no postback state, which
    ''' discards the parsed grid and returns the wizard to the file step.
    ''' </summary>
    Private Sub BtnAtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAtras.Click
        '############################################
        'Descartar ultima modificacion
        '############################################
        Response.Redirect("/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx")
    End Sub

    ''' <summary>
    ''' ImportarEmpresas returns "0" when the connection or transaction could not be opened, "-1"
    ''' when the commit failed, and otherwise a comma-separated list of per-row errors, which is
    ''' empty when every row was inserted.
    ''' </summary>
    Private Sub BtnFinalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFinalizar.Click
        'proceso de Importacion
        Dim NumResult, ContReg As Integer
        Dim ListaResultados As String
        ListaResultados = ImportarEmpresas()

        Select Case ListaResultados
            Case "0"
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case "1105", "-1"
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1105&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case Else
                If Not ListaResultados = "" Then
                    Dim ArrayResultados As Array
                    ArrayResultados = Split(ListaResultados, ",")
                    For NumResult = 0 To UBound(ArrayResultados)
                        CResultados.Items.Add(ArrayResultados(NumResult))
                    Next
                End If

        End Select

        ' Each failed row adds one entry to CResultados, so 10 grid rows with 2 failures produce
        ' "Se Importaron 8 de 10".
        ContReg = DatosEmpresas.Items.Count - CResultados.Items.Count
        LEmpresas.Text = "Se Importaron " & ContReg.ToString & " de " & DatosEmpresas.Items.Count.ToString & " empresas en el Archivo"
        DatosEmpresas.Visible = False
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub

    ''' <summary>
    ''' Inserts every DatosEmpresas row inside a single SqlTransaction on one connection, reading
    ''' grid cells 0 to 10 in the column order that CreateDataSource defines. A row that throws is
    ''' reported in the result string and the loop moves on to the next row; the commit happens
    ''' once, after the loop.
    ''' </summary>
    Public Function ImportarEmpresas() As String
        'Declaracion de Variables
        Dim LRFC, LSiglas, LRSocial, LDireccion, LColonia, LCiudad, LTelefono, LFax As String
        Dim LEstado, LCP, LTipo, LNumEmpresa As Integer
        Dim TempCommand As SqlCommand
        Dim MiConex As SqlConnection = Nothing
        TempCommand = New SqlCommand
        '-----------<instruccion SQL>-------------
        Dim Instruccion, Resultado, CadenaConexion As String
        Dim SqlReader As SqlDataReader = Nothing
        Dim k As Integer
        '-----------</instruccion SQL>------------
        '###################################################################
        'Inicio de Transaccion
        '###################################################################
        Instruccion = "" 'Variable de Instrucciones SQL
        Dim miTransaccion As SqlTransaction = Nothing
        CadenaConexion = Application.Item("Conexion")

        Resultado = ""
        Try
            ' Any failure while opening the connection or starting the transaction returns "0"
            ' before any row is processed.
            MiConex = New SqlConnection(CadenaConexion)
            MiConex.Open()
            '10 ---------------/ Inicio Grabar en tablas /-------------
            miTransaccion = MiConex.BeginTransaction()

            TempCommand.Connection = MiConex
            TempCommand.Transaction = miTransaccion
        Catch
            ImportarEmpresas = "0"
            Exit Function
        End Try


        'PROCESO DE INSERTAR EMPRESAS
        For k = 0 To DatosEmpresas.Items.Count - 1

            Try
                LRSocial = Trim(DatosEmpresas.Items(k).Cells(0).Text)
                ' The siglas, estado and tipo cells go through the Busca helpers with the
                ' connection string, not the open transaction. LEstado and LTipo are Integers, so
                ' a non-numeric result throws and the whole row is reported as an error.
                LSiglas = Trim(BuscaSiglas(CadenaConexion, DatosEmpresas.Items(k).Cells(1).Text))
                LDireccion = Trim(DatosEmpresas.Items(k).Cells(2).Text)
                LColonia = Trim(DatosEmpresas.Items(k).Cells(3).Text)
                LCiudad = Trim(DatosEmpresas.Items(k).Cells(4).Text)
                LEstado = Trim(BuscaEstado(CadenaConexion, DatosEmpresas.Items(k).Cells(5).Text))
                ' Only the postal code has its own conversion guard: an empty cell or text such as
                ' "ABC" becomes 0 instead of failing the row.
                Try
                    LCP = Trim(DatosEmpresas.Items(k).Cells(6).Text)
                Catch
                    LCP = 0
                End Try
                LTelefono = Trim(DatosEmpresas.Items(k).Cells(7).Text)
                LFax = Trim(DatosEmpresas.Items(k).Cells(8).Text)
                LRFC = Trim(DatosEmpresas.Items(k).Cells(9).Text)
                LTipo = Trim(BuscaTipoEmpresa(CadenaConexion, DatosEmpresas.Items(k).Cells(10).Text))


                '############ Verifica que no Existan ambas empresas ##################
                If VerificaEmpresaRazonSocial(CadenaConexion, LRSocial) Then LRSocial = LRSocial & LSiglas
                ' As with RazonSocial just above, a True result appends the siglas, so RFC
                ' "ABC123" with siglas "XY" becomes "ABC123XY". Truncation to the column lengths
                ' happens afterwards.
                If VerificaEmpresaRFC(CadenaConexion, LRFC) Then LRFC = LRFC & LSiglas

                '############ Inserta la Empresa ######################################

                'Inserta la empresa
                Instruccion = "" 'Varible de instrucciones SQL
                ' Estado, CodigoPostal and TipoEmpresa are concatenated into the SQL text as
                ' Integer values, while the text columns go through parameters; DiasAutSem is
                ' always '0000000'.
                Instruccion = "Insert Into TEmpresas " & _
                        "(RazonSocial, Siglas, Direccion, Colonia, Ciudad, Estado, CodigoPostal, Telefono, Fax, RFC, TipoEmpresa, DiasAutSem) " & _
                        "Values (@RazonSocial, @Siglas, @Direccion, @Colonia, " & _
                        "@Ciudad, " & LEstado.ToString & ", " & LCP.ToString & ", @Telefono, " & _
                        "@Fax, @RFC, " & LTipo.ToString & ", '0000000')"
                ' TempCommand is reused for every row and for the identity query, so its
                ' parameters are cleared first. Left cuts the values to 60, 10, 50, 40, 20, 15, 15
                ' and 18 characters in the order added.
                TempCommand.Parameters.Clear()
                TempCommand.Parameters.AddWithValue("@RazonSocial", Left(LRSocial, 60))
                TempCommand.Parameters.AddWithValue("@Siglas", Left(LSiglas, 10))
                TempCommand.Parameters.AddWithValue("@Direccion", Left(LDireccion, 50))
                TempCommand.Parameters.AddWithValue("@Colonia", Left(LColonia, 40))
                TempCommand.Parameters.AddWithValue("@Ciudad", Left(LCiudad, 20))
                TempCommand.Parameters.AddWithValue("@Telefono", Left(LTelefono, 15))
                TempCommand.Parameters.AddWithValue("@Fax", Left(LFax, 15))
                TempCommand.Parameters.AddWithValue("@RFC", Left(LRFC, 18))
                TempCommand.CommandTimeout = TimeOutCommand
                TempCommand.CommandText = Instruccion
                TempCommand.ExecuteNonQuery()
                TempCommand.Parameters.Clear()
                'Create General Deptos.
                'Este Proceso solo se hace si la empresa es tipo 1 o tipo 2
                If LTipo >= 1 And LTipo <= 2 Then
                    ' Only types 1 and 2 get a 'General' row in TDeptos. Any failure here is
                    ' swallowed, so the company itself still counts as imported.
                    Try

                        TempCommand.CommandTimeout = TimeOutCommand
                        ' @@IDENTITY runs on the same connection and transaction right after the
                        ' insert, so it returns the last identity generated in that session, which
                        ' becomes NumEmpresa for the department row.
                        TempCommand.CommandText = "Select @@IDENTITY as ident"
                        SqlReader = TempCommand.ExecuteReader
                        SqlReader.Read()
                        LNumEmpresa = SqlReader.Item("ident")
                        SqlReader.Close()
                        'inserta registro de Depto General
                        Instruccion = "" 'varible de instrucciones SQL
                        Instruccion = "Insert Into TDeptos (Descripcion, NumEmpresa) " & "Values ('General', " & LNumEmpresa.ToString & ")"
                        TempCommand.CommandTimeout = TimeOutCommand
                        TempCommand.CommandText = Instruccion
                        TempCommand.ExecuteNonQuery()
                    Catch
                    End Try
                End If

            Catch
                ' Messages are joined with commas so BtnFinalizar_Click can split them back into
                ' one list entry per failed row.
                If Resultado <> "" Then Resultado = Resultado & ","
                Resultado = Resultado & "ERROR al Insertar la Empresa " & DatosEmpresas.Items(k).Cells(0).Text
            End Try
        Next

        '###################################################################
        'Fin de transaccion
        '###################################################################
        Try
            ' The commit covers every row that succeeded. If it throws, the rollback undoes all
            ' inserts from this call and "-1" is returned instead of the error list.
            miTransaccion.Commit()
        Catch
            'Deshace la transaccion
            miTransaccion.Rollback()
            ImportarEmpresas = "-1"
            Exit Function
        End Try

        '############ Fin del proceso de grabacion ######################################
        ImportarEmpresas = Resultado
    End Function

    ''' <summary>
    ''' Builds an 11-column string DataTable with one row per line of the file at NombreTemporal and
    ''' returns it as a DataView for binding; ImportarEmpresas reads the cells by this column order.
    ''' </summary>
    Public Function CreateDataSource() As ICollection
        '#############################################################
        ' Crea un DataTable con la informacion
        ' de las empresas a importar.
        '#############################################################
        Dim Datos As String

        Dim Tabla As New DataTable
        'definicion de la tabla
        Tabla.Columns.Add(New DataColumn("RazonSocial", GetType(String)))
        Tabla.Columns.Add(New DataColumn("Siglas", GetType(String)))
        Tabla.Columns.Add(New DataColumn("Direccion", GetType(String)))
        Tabla.Columns.Add(New DataColumn("Colonia", GetType(String)))
        Tabla.Columns.Add(New DataColumn("Ciudad", GetType(String)))
        Tabla.Columns.Add(New DataColumn("Estado", GetType(String)))
        Tabla.Columns.Add(New DataColumn("CodigoPostal", GetType(String)))
        Tabla.Columns.Add(New DataColumn("Telefono", GetType(String)))
        Tabla.Columns.Add(New DataColumn("Fax", GetType(String)))
        Tabla.Columns.Add(New DataColumn("RFC", GetType(String)))
        Tabla.Columns.Add(New DataColumn("TipoEmpresa", GetType(String)))

        'Obtener los datos del txt en un DataView
        'Create an instance of StreamReader to read from our file.
        Dim sr As System.IO.StreamReader = System.IO.File.OpenText(NombreTemporal)
        'definicion de variables
        Dim lineas As Integer
        Dim r As DataRow
        'valores iniciales
        Dim ItemPaso As New ListItem
        lineas = 0

        'Lee todas las lineas en el archivo
        'Para dividir cada linea en sus elementos
        sr.BaseStream.Seek(0, System.IO.SeekOrigin.Begin)
        ' Peek returns -1 at end of file, so every line is read, blank ones included.
        While sr.Peek() > -1

            Try
                'identifica cada elemento y lo agrega en la tabla 
                'que sera mostrada en el DataGrid
                Datos = Trim(sr.ReadLine())
                Dim UBicaDato, Separador, Comillas1, Comillas2, Longitud, X As Integer

                UBicaDato = 0 'Incrementador de Lectura
                Separador = 0 'Ubicacion del Separador entre Datos
                Comillas1 = 0 'Ubicacion Primera Comilla
                Comillas2 = 0 'Ubicacion Segunda Comilla
                X = 0 'Numero de Dato Leido

                Try
                    r = Tabla.NewRow
                    ' Fields are expected in double quotes and separated by quote-comma-quote. For
                    ' the line "AB","C", the first pass finds the opening quote at 1 and Longitud
                    ' 2, giving AB. The separator starts at 4, so UBicaDato moves to 5, the comma.
                    ' The second pass finds the quote at 6 and Longitud 1, giving C. With no
                    ' further separator, UBicaDato jumps to the line length and the loop stops. At
                    ' most 11 fields are read; missing ones stay DBNull.
                    While UBicaDato < Len(Datos) And X < 11

                        'Obtiene la Primera Comilla
                        Comillas1 = InStr(Right(Datos, Len(Datos) - UBicaDato), Chr(34)) + UBicaDato
                        'Obtiene la Segunda Comilla
                        Comillas2 = InStr(Right(Datos, Len(Datos) - Comillas1), Chr(34)) + UBicaDato
                        'Calcula la longitud de la Variable
                        Longitud = Comillas2 - Comillas1
                        ' Si el Longitud Es mayor  a 0 Valida que haya Letras
                        If Longitud > 0 Then
                            r(X) = Mid(Datos, Comillas1 + 1, Longitud)
                        Else
                            ' Two adjacent quotes ("") give Longitud 0 and store an empty string.
                            r(X) = ""
                        End If

                        Separador = InStr(Right(Datos, Len(Datos) - UBicaDato), Chr(34) & "," & Chr(34))
                        If Separador > 0 Then
                            Separador = Separador + 1

                        End If

                        'Actualiza el Incrementador de Lectura
                        If Separador = 0 Then
                            UBicaDato = Len(Datos)
                        Else
                            UBicaDato = Separador + UBicaDato
                        End If

                        X += 1
                    End While

                    ' A blank line never enters the field loop, yet it still adds a row whose
                    ' columns are all DBNull. A parsing exception skips the Add, so that line is
                    ' silently left out of the table.
                    Tabla.Rows.Add(r)
                Catch

                End Try
            Catch
                ' Only errors from reading or trimming the line reach this handler, which sends
                ' the user to the error page with code 1106.
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=1106&error=" + QuitarCambioDeLinea(Err.Description, ""))
            End Try
        End While

        'obtiene el total de registros importados y muestra las filas que no se pudieron leer
        LEmpresas.Text = Tabla.Rows.Count.ToString() & " Empresas para Importar"

        If lineas > 0 Then
            LEmpresas.Text = LEmpresas.Text & "<br />y " & lineas.ToString & " que no se pudieron leer del archivo"
        End If

        'Close the StreamReader object and release all resources.
        sr.Close()

        'construye el DataView a regresar.
        ' The DataView is returned as ICollection so it can be bound directly as the grid's
        ' DataSource.
        CreateDataSource = New DataView(Tabla)

    End Function


End Class
