Imports System.Data.SqlClient
''' <summary>
''' Shows a Spanish-language error page chosen by the numeric code in the err request value, with up
''' to three reference values (ref, ref2, ref3) that identify the record involved. Page_Load runs
''' one Select Case on that code. Most branches set a fixed message in Label1 and echo the
''' HTML-encoded references in Label2 to Label4. Branches about companies, drivers, vehicles,
''' dispatchers, users, products and options open their own SQL Server connection, look the
''' referenced row up and show its name fields instead. ListaParametros and AgregarLista work as a
''' pair: they turn a comma-separated reference into one bound parameter per item, so IN lists never
''' carry caller text inside the SQL.
''' </summary>
Public Class _error
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs at the Init stage, before Load, so anything InitializeComponent sets up is in place
    ''' before Page_Load fills the labels.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region
    ''' <summary>
    ''' Every path goes through the single Select Case on er and no branch returns early, so labels
    ''' that the matching branch does not set keep the text they had before Load. A code that
    ''' matches no Case changes no label inside the Select. Querying branches follow one pattern:
    ''' open a new SqlConnection, bind the parameters, execute a reader, copy fields into labels
    ''' through HtmlEncode, then close the connection and reset Con. Only case 359 catches database
    ''' exceptions; in every other branch a failure escapes this method.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The session read is wrapped so that any exception, such as session state being
        ' unavailable for the page, is swallowed and IDSession keeps its prior text instead of
        ' stopping the error page.
        Try
            IDSession.Text = Session("IDSession")
        Catch ex As Exception

        End Try


        ' Con starts as Nothing so that the Catch blocks in case 359 can test it before closing.
        ' Each querying branch creates its own connection and sets Con back to Nothing after
        ' closing it.
        Dim Com As SqlCommand, Con As SqlConnection = Nothing
        ' sSQL and Registro are reused by whichever branch runs. Because only one Case executes
        ' per request, nothing carries over between branches.
        Dim sSQL As String = "", Registro As SqlDataReader = Nothing
        ' The connection string comes from application-wide state under the key Conexion and is
        ' shared by every lookup below. If it is Nothing, SqlConnection.Open fails in the querying
        ' branches, while the message-only branches still work.
        Dim strconexion As String = Application.Item("Conexion")
        ' All four values stay strings. er is compared with integer Case labels, so it is
        ' converted to a number for each comparison. param2 is compared the same way in case 374.
        ' Referencia goes to AddWithValue unchanged, which makes it an NVarChar parameter and
        ' leaves any conversion against the column to SQL Server.
        Dim er, Referencia, param2, param3 As String
        ' Request(key) searches the query string, form fields, cookies and server variables in
        ' that order, so these values can arrive by GET or POST. A missing key yields Nothing.
        er = Request("err") 'Identificador del Mensaje de Error
        Referencia = Request("ref") 'Descripcion
        param2 = Request("ref2") 'Descripcion
        param3 = Request("ref3") 'Descripcion
        ' Both request texts are HTML-encoded before they reach the labels, because Label.Text is
        ' written to the page without escaping.
        LError.Text = Server.HtmlEncode(Request("error")) 'No Se Utiliza
        ' LSQL keeps the encoded sql value for every code except 0, whose branch blanks it again
        ' after this assignment.
        LSQL.Text = Server.HtmlEncode(Request("sql"))

        'CONEXION id=0, Descripcion= No se pudo Conectar a la Base de Datos

        '-----------Errores Base de Datos id = 1 al 99-----------------------------------------------
        Select Case er
            ' Code 0 attempts no lookup because the database could not be reached. Clearing LSQL
            ' here overrides the value set before the Select, so the SQL text is hidden for this
            ' code only.
            Case 0 : Label1.Text = "No se pudo Conectar a la Base de Datos" : Label2.Text = Server.HtmlEncode(Referencia) : LSQL.Text = ""
            ' Cases 1 to 4 share one pattern. Referencia is a NumEmpresa, the matching TEmpresas
            ' row is shown across Label2 to Label4, and the label holding the field that collided
            ' is made bold. Case 1 bolds the RazonSocial line in Label2.
            Case 1 'Empresas
                ' The company number goes in as the @ref parameter and is never concatenated, so
                ' the query text stays fixed and the ref value is treated purely as data.
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                ' Open must succeed before the command is built on this connection. If it throws,
                ' nothing in this branch catches it, and the request ends with an unhandled
                ' exception instead of the message.
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                ' AddWithValue infers the parameter type from the .NET String, so the value
                ' reaches SQL Server as text, exactly as received.
                Com.Parameters.AddWithValue("@ref", Referencia)
                ' ExecuteReader returns a forward-only reader tied to Con. All fields must be read
                ' before Con.Close below, because closing the connection also ends the reader.
                Registro = Com.ExecuteReader
                ' The Boolean result of Read is not checked. When no TEmpresas row has that
                ' number, the field access on the following lines throws InvalidOperationException
                ' because the reader holds no row.
                Registro.Read()
                Label1.Text = "Razón Social ya Existe"
                ' ToString turns a DBNull column into an empty string before encoding, so a null
                ' RazonSocial prints only the heading.
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                ' Bolding applies to the whole Label2 control, heading included. Each of cases 1
                ' to 4 bolds exactly one label.
                Label2.Font.Bold = True
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString)
                ' Closing the connection also releases the reader. Con is reset so that the shared
                ' variable never refers to a closed connection after this branch.
                Con.Close() : Con = Nothing
            ' Same query and layout as case 1. Only the message differs, and the bold moves to
            ' Label3, which holds Siglas.
            Case 2 'Empresas
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "Nombre Corto ya Existe"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                ' Label3 is the bold line for this code, while Label2 and Label4 keep normal
                ' weight.
                Label3.Font.Bold = True
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString)
                Con.Close() : Con = Nothing
            ' Third variant of the company duplicate message: the RFC line in Label4 is bolded.
            Case 3 'Empresas
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "RFC ya Existe"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString)
                Label4.Font.Bold = True
                Con.Close() : Con = Nothing
            ' Unlike cases 1 to 3, this query selects IDBandaMagnetica instead of RFC. Label4
            ' shows that field under its own heading, in bold.
            Case 4 'Empresas
                ' Only the selected column list differs from the earlier company queries. The key
                ' is still NumEmpresa bound as @ref.
                sSQL = "Select RazonSocial, Siglas, IDBandaMagnetica From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "IDBanda Magnetica ya Existe"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                Label4.Text = "ID Banda Magnetica: " + Server.HtmlEncode(Registro("IDBandaMagnetica").ToString)
                Label4.Font.Bold = True
                Con.Close() : Con = Nothing

            ' Codes 18 to 70 run no query. Label1 gets a fixed text, and only 18, 19 and 23 also
            ' echo the encoded reference in Label2. Numbers with no Case in this range, such as
            ' 24, 29 or 41, leave every label untouched.
            Case 18 : Label1.Text = "No se Encontraron los Datos de la Estacion de Servicio" : Label2.Text = "NumEs: " & Server.HtmlEncode(Referencia)
            ' Referencia is shown under the heading Adaptador for this code, rather than as a
            ' record number.
            Case 19 : Label1.Text = "No se Encontro un Numero de Estacion asignado a esta Estacion de Trabajo" : Label2.Text = "Adaptador: " & Server.HtmlEncode(Referencia)
            ' The table-read codes differ only in the table named in the message. TProductos
            ' appears under 28 and 56, TTEstadoConfig under 60 and 63, and TTipoIden under 64 and
            ' 69, so each pair gives the same text.
            Case 20 : Label1.Text = "Problema al leer la tabla TEstados"
            Case 21 : Label1.Text = "Problema al leer la tabla TTipoEmpresa"
            Case 22 : Label1.Text = "Problema al leer la tabla TTEstadoOper"
            ' Insert failures 101 to 131 mostly show a fixed message. Codes 102, 106, 112, 118 and
            ' 131 also echo the encoded reference so the user can see which record failed.
            Case 23 : Label1.Text = "Problema al leer la tabla TTSecDespacho" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 25 : Label1.Text = "Problema al leer la tabla TTipoPeriodo"
            Case 26 : Label1.Text = "Problema al leer la tabla TTUnidadDeSaldo"
            Case 27 : Label1.Text = "Problema al leer la tabla TTipoSaldo"
            Case 28 : Label1.Text = "Problema al leer la tabla TProductos"
            Case 30 : Label1.Text = "Problema al leer la tabla TEmpresas"
            Case 31 : Label1.Text = "Problema al leer la tabla TDeptos"
            Case 32 : Label1.Text = "Problema al leer la tabla TConductores"
            Case 33 : Label1.Text = "Problema al leer la tabla TVehiculos"
            Case 34 : Label1.Text = "Problema al leer la tabla TMovs"
            Case 35 : Label1.Text = "Problema al leer la tabla TArticulosFactura"
            Case 36 : Label1.Text = "Problema al leer la tabla TBitacora"
            Case 37 : Label1.Text = "Problema al leer la tabla TCambiosDePrecio"
            Case 38 : Label1.Text = "Problema al leer la tabla TComentarios"
            Case 39 : Label1.Text = "Problema al leer la tabla TDespachadores"
            Case 40 : Label1.Text = "Problema al leer la tabla TDispensarios"
            Case 42 : Label1.Text = "Problema al leer la tabla TEstaciones"
            Case 43 : Label1.Text = "Problema al leer la tabla TEstacionesTrabajo"
            Case 44 : Label1.Text = "Problema al leer la tabla TEstadosImpresion"
            Case 45 : Label1.Text = "Problema al leer la tabla TFacturas"
            Case 46 : Label1.Text = "Problema al leer la tabla TFormatoFactura"
            Case 47 : Label1.Text = "Problema al leer la tabla TFormatosNota"
            Case 48 : Label1.Text = "Problema al leer la tabla TFormatosRepTexto"
            Case 49 : Label1.Text = "Problema al leer la tabla TIdentificadores"
            Case 50 : Label1.Text = "Problema al leer la tabla TImpresionesPend"
            Case 51 : Label1.Text = "Problema al leer la tabla TImpresoras"
            Case 52 : Label1.Text = "Problema al leer la tabla TMovAuxiliar"
            Case 53 : Label1.Text = "Problema al leer la tabla TOpciones"
            Case 54 : Label1.Text = "Problema al leer la tabla TOpcionesAut"
            Case 55 : Label1.Text = "Problema al leer la tabla TPosCarga"
            Case 56 : Label1.Text = "Problema al leer la tabla TProductos"
            Case 57 : Label1.Text = "Problema al leer la tabla TProductosAut"
            Case 58 : Label1.Text = "Problema al leer la tabla TSaldos"
            Case 59 : Label1.Text = "Problema al leer la tabla TSeriesFact"
            Case 60 : Label1.Text = "Problema al leer la tabla TTEstadoConfig"
            Case 61 : Label1.Text = "Problema al leer la tabla TTEstadoPC"
            Case 62 : Label1.Text = "Problema al leer la tabla TTFactura"
            Case 63 : Label1.Text = "Problema al leer la tabla TTEstadoConfig"
            Case 64 : Label1.Text = "Problema al leer la tabla TTipoIden"
            Case 65 : Label1.Text = "Problema al leer la tabla TTipoMov"
            Case 66 : Label1.Text = "Problema al leer la tabla TTLocalizacionID"
            Case 67 : Label1.Text = "Problema al leer la tabla TTModoOperPC"
            Case 68 : Label1.Text = "Problema al leer la tabla TTPago"
            Case 69 : Label1.Text = "Problema al leer la tabla TTipoIden"
            Case 70 : Label1.Text = "Problema al leer la tabla TTFormatoFactura"

                '-----------Errores Insertar 101-199----------------------------------------

            Case 101 : Label1.Text = "No se pudo Insertar la Empresa"
            Case 102 : Label1.Text = "No se pudo Insertar el Conductor" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 103 : Label1.Text = "No se pudo Insertar el Vehiculo"
            Case 104 : Label1.Text = "No se pudo Insertar el Despachador"
            Case 105 : Label1.Text = "No se pudo Insertar el Usuario"
            ' The reference is prefixed with the heading Departamento.
            Case 106 : Label1.Text = "No se pudo Insertar el Departamento" : Label2.Text = "Departamento: " & Server.HtmlEncode(Referencia)

            ' Codes 107 and 108 reuse the TEmpresas lookup by NumEmpresa to name the company whose
            ' Abono (107) or Cargo (108) could not be inserted. No label is bolded.
            Case 107
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Insertar el Abono a Empresa"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString)
                Con.Close() : Con = Nothing
            ' Identical lookup to 107; only the Label1 text differs.
            Case 108
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Insertar el Cargo a Empresa"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString)
                Con.Close() : Con = Nothing

            ' This Case label is a PTmp member rather than a literal, so the branch matches
            ' whatever value that member holds. If that value equals a code listed earlier, the
            ' earlier Case wins, because Select Case stops at the first match. The branch reads
            ' Nombre and SobreNombre from TDespachadores by NumDesp.
            Case PTmp.Abono_Despachador
                sSQL = "Select Nombre, SobreNombre From TDespachadores Where NumDesp = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Insertar el Abono a Despachador"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            ' Same lookup for the Cargo message. It depends on another PTmp member, and the two
            ' members must hold different values for both branches to be reachable.
            Case PTmp.Cargo_Despachador
                sSQL = "Select Nombre, SobreNombre From TDespachadores Where NumDesp = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Insertar el Cargo a Despachador"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing

            ' Code 112 echoes the reference, and 116 shows only its message.
            Case 112 : Label1.Text = "No se pudo Insertar el Producto" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 116 : Label1.Text = "No se pudo Insertar la Serie de Facturación"



            ' Here Referencia is a comma-separated list of product codes. ListaParametros writes
            ' one placeholder per item into the IN clause, and AgregarLista binds the matching
            ' values. Both receive the same string, so the placeholder count and the bound
            ' parameter count agree. Example: ref = "4, 9" gives IN (@p0,@p1) with @p0 = "4" and
            ' @p1 = "9".
            Case 117
                sSQL = "Select Descripcion From TProductos Where Producto in (" & ListaParametros(Referencia) & ")"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                ' This must run before ExecuteReader. Every @pN written into sSQL needs a bound
                ' value, or SQL Server rejects the command for an undeclared variable.
                AgregarLista(Com, Referencia)
                Registro = Com.ExecuteReader
                ' Label2 starts with its prefix, and the loop appends one description per row.
                ' Rows arrive in no guaranteed order because the query has no ORDER BY.
                Label2.Text = "Productos: "
                While Registro.Read
                    ' A comma is added only once the label holds more than the prefix, so the
                    ' first name has no leading separator. Trace with rows A and B: after A the
                    ' text is Productos: A, and after B it is Productos: A,B. With no rows, Label2
                    ' stays at the bare prefix. If a description is empty, the label still equals
                    ' the prefix, so the next name gets no comma.
                    If Label2.Text <> "Productos: " Then Label2.Text = Label2.Text + ","
                    Label2.Text = Label2.Text + Server.HtmlEncode(Registro("Descripcion").ToString)
                End While
                ' Label1 is set only after the loop finishes, so a failure while reading rows
                ' leaves it unset.
                Label1.Text = "No se pudo Insertar Producto Autorizado a la Empresa"
                Con.Close() : Con = Nothing
            Case 118
                ' Code 118 runs no query. The reference text itself is echoed.
                Label1.Text = "No se pudo Insertar el Evento en la Bitacora" : Label2.Text = Server.HtmlEncode(Referencia)

            ' Same product-list display as 117, with the message for Conductor/Vehiculo.
            Case 119
                sSQL = "Select Descripcion From TProductos Where Producto in (" & ListaParametros(Referencia) & ")"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                AgregarLista(Com, Referencia)
                Registro = Com.ExecuteReader
                Label2.Text = "Productos: "
                While Registro.Read
                    If Label2.Text <> "Productos: " Then Label2.Text = Label2.Text + ","
                    Label2.Text = Label2.Text + Server.HtmlEncode(Registro("Descripcion").ToString)
                End While
                ' The message is the only difference between this branch and codes 117 and 1190.
                Label1.Text = "No se pudo Insertar Producto Autorizado al Conductor/Vehiculo"
                Con.Close() : Con = Nothing
            ' Codes 1190 and 11900 sit among lower codes, but Select Case matches on value, not
            ' position, so where they are placed does not affect which branch runs.
            Case 1190
                sSQL = "Select Descripcion From TProductos Where Producto in (" & ListaParametros(Referencia) & ")"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                AgregarLista(Com, Referencia)
                Registro = Com.ExecuteReader
                Label2.Text = "Productos: "
                While Registro.Read
                    If Label2.Text <> "Productos: " Then Label2.Text = Label2.Text + ","
                    Label2.Text = Label2.Text + Server.HtmlEncode(Registro("Descripcion").ToString)
                End While
                ' Third use of the product-list pattern, this time with the Despachador message.
                Label1.Text = "No se pudo Insertar Producto Autorizado al Despachador"
                Con.Close() : Con = Nothing

            ' Same list pattern against TOpciones keyed by Opcion. The prefix Opciones: is used
            ' both as the starting text and in the comma test.
            Case 11900
                ' The IN clause holds only generated placeholder names; the option codes
                ' themselves are bound by AgregarLista on the following lines.
                sSQL = "Select Descripcion From TOpciones Where Opcion in (" & ListaParametros(Referencia) & ")"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                AgregarLista(Com, Referencia)
                Registro = Com.ExecuteReader
                Label2.Text = "Opciones: "
                While Registro.Read
                    If Label2.Text <> "Opciones: " Then Label2.Text = Label2.Text + ","
                    Label2.Text = Label2.Text + Server.HtmlEncode(Registro("Descripcion").ToString)
                End While
                ' As in the product branches, the message is set after the list has been built.
                Label1.Text = "No se pudo Insertar la Opcion Autorizada al Usuario"
                Con.Close() : Con = Nothing

            ' Codes 120 to 131 are fixed messages. Code 129 adds a fixed hint in Label2 instead of
            ' the reference, and 131 echoes the reference.
            Case 120 : Label1.Text = "No se pudo Insertar la Factura de Contado"
            Case 121 : Label1.Text = "No se pudo Insertar la Factura de Debito"
            Case 122 : Label1.Text = "No se pudo Insertar la Factura de Credito"
            Case 123 : Label1.Text = "No se pudo Insertar la Factura Rapida de Contado"
            Case 124 : Label1.Text = "No se pudo Insertar la Factura Rapida de Credito"
            Case 129 : Label1.Text = "No se pudo Insertar el Cambio de Precio" : Label2.Text = "Verifique la Fecha y Hora"
            Case 130 : Label1.Text = "No se pudo Insertar la Estacion de Trabajo"
            Case 131 : Label1.Text = "No se pudo Insertar el Articulo de la Factura" : Label2.Text = Server.HtmlEncode(Referencia)

                '-----------Errores Insertar Todo Terminado 140-199----------------------------------------

            Case 140 : Label1.Text = "No se pudo completar la Transaccion de Insertar la Empresa"
            ' Transaction-completion failures 140 to 149 carry no reference, so Label2 to Label4
            ' stay as they were.
            Case 141 : Label1.Text = "No se pudo completar la Transaccion de Insertar el Conductor"
            Case 142 : Label1.Text = "No se pudo completar la Transaccion de Insertar el Vehiculo"
            Case 143 : Label1.Text = "No se pudo completar la Transaccion de Insertar el Despachador"
            Case 144 : Label1.Text = "No se pudo completar la Transaccion de Insertar el Usuario"
            Case 145 : Label1.Text = "No se pudo completar la Transaccion de Modificar la Empresa"
            Case 146 : Label1.Text = "No se pudo completar la Transaccion de Modificar el Conductor"
            Case 147 : Label1.Text = "No se pudo completar la Transaccion de Modificar el Vehiculo"
            Case 148 : Label1.Text = "No se pudo completar la Transaccion de Modificar el Despachador"
            Case 149 : Label1.Text = "No se pudo completar la Transaccion de Modificar el Usuario"

                '-----------Errores Leer 150-199----------------------------------------

            Case 160 : Label1.Text = "No se Encontraron los Datos de la Empresa" : Label2.Text = "Numero de Empresa: " & Server.HtmlEncode(Referencia)
            ' Read failures 160 to 174 only echo values; nothing is queried. Referencia goes to
            ' Label2, and for 161 to 164, 171 and 172 the second reference param2 also goes to
            ' Label3.
            Case 161 : Label1.Text = "No se Encontraron los Datos del Conductor" : Label2.Text = "Numero de Conductor: " & Server.HtmlEncode(Referencia) : Label3.Text = Server.HtmlEncode(param2)
            Case 162 : Label1.Text = "No se Encontraron los Datos del Vehiculo" : Label2.Text = "Numero de Vehiculo: " & Server.HtmlEncode(Referencia) : Label3.Text = Server.HtmlEncode(param2)
            Case 163 : Label1.Text = "No se Encontraron los Datos del Despachador" : Label2.Text = "Numero de Despachador: " & Server.HtmlEncode(Referencia) : Label3.Text = Server.HtmlEncode(param2)
            Case 164 : Label1.Text = "No se Encontraron los Datos del Usuario" : Label2.Text = "Identificador: " & Server.HtmlEncode(Referencia) : Label3.Text = Server.HtmlEncode(param2)
            Case 165 : Label1.Text = "No se Encontraron los Datos de el Departamento" : Label2.Text = Server.HtmlEncode(Referencia)
            ' Codes 166 to 168 and 170 show only a message.
            Case 166 : Label1.Text = "No se Encontraron los Productos Autorizados de la Empresa"
            Case 167 : Label1.Text = "No se Encontraron los Productos Autorizados del Conductor"
            Case 168 : Label1.Text = "No se Encontraron los Productos Autorizados del Vehiculo"
            ' The reference is echoed without a heading.
            Case 169 : Label1.Text = "No se Encontraron los Datos Predeterminados para Conductores y Vehiculos de esta Empresa" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 170 : Label1.Text = "No se Encontraron los Productos Autorizados del Despachador"
            Case 171 : Label1.Text = "No se Encontraron los Datos de el Producto" : Label2.Text = Server.HtmlEncode(Referencia) : Label3.Text = Server.HtmlEncode(param2)
            Case 172 : Label1.Text = "No se Encontraron las Opciones Autorizadas del Usuario" : Label2.Text = Server.HtmlEncode(Referencia) : Label3.Text = Server.HtmlEncode(param2)
            Case 173 : Label1.Text = "No se Encontraron los Datos del Cambio de Precio" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 174 : Label1.Text = "No se Encontro el Estado del Cambio de Precio" : Label2.Text = Server.HtmlEncode(Referencia)

                '-----------Errores Eliminar 200-219----------------------------------------

            Case 200 'Empresas
                ' Deletion failures 200 to 204 look the record up by its number to name it.
                ' TEmpresas shows RazonSocial, Siglas and RFC. TConductores, TDespachadores and
                ' TUsuarios show Nombre and SobreNombre. TVehiculos shows Descripcion and Placas.
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Eliminar la Empresa"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                ' The break tags and the ERR200 suffix are appended after HtmlEncode, so they
                ' render as real line breaks while the RFC value stays escaped. Encoding the whole
                ' string instead would print the tags as text.
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString) + "<br /><br /><br />Probablemente Tenga Conductores o Vehiculos ERR200"
                Con.Close() : Con = Nothing
            ' TConductores is keyed by NumConductor. SobreNombre is headed Sobre Nombre in the
            ' delete messages but Nombre Corto in the modify and suspend messages.
            Case 201
                sSQL = "Select Nombre, SobreNombre From TConductores Where NumConductor = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Eliminar el Conductor"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Sobre Nombre: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            ' TVehiculos is keyed by NumVehiculo. Here Placas is shown under the heading No.
            ' Economico, while the suspend and activate codes head it Placas.
            Case 202
                sSQL = "Select Descripcion, Placas From TVehiculos Where NumVehiculo = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Eliminar el Vehiculo"
                Label2.Text = "Descripcion: " + Server.HtmlEncode(Registro("Descripcion").ToString)
                Label3.Text = "No. Economico: " + Server.HtmlEncode(Registro("Placas").ToString)
                Con.Close() : Con = Nothing
            ' Dispatcher lookup by NumDesp, the same key used by the Abono and Cargo branches.
            Case 203
                sSQL = "Select Nombre, SobreNombre From TDespachadores Where NumDesp = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Eliminar el Despachador"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Sobre Nombre: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            ' TUsuarios lookup by NumUsuario for the user-deletion message.
            Case 204
                sSQL = "Select Nombre, SobreNombre From TUsuarios Where NumUsuario = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Eliminar el Usuario"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Sobre Nombre: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing

            ' Codes 206 to 209 differ only in the TipoRegistro letter in the subquery and in the
            ' message: e, c, v and d respectively.
            Case 206
                ' The query excludes product 0 and every product in the ref list, and keeps only
                ' products present in TProductosAut for TipoRegistro e with NumRegistro equal to
                ' ref2. The literal 0 comes before the placeholders, so with ref = "5" the clause
                ' reads not in (0,@p0).
                sSQL = "Select Descripcion From TProductos Where Producto not in (0," & ListaParametros(Referencia) & ") and Producto in (Select Producto From TProductosAut Where TipoRegistro = 'e' and NumRegistro = @ref2)"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                AgregarLista(Com, Referencia)
                ' @ref2 is bound after the list parameters. SqlClient matches parameters by name,
                ' so the order of addition does not matter as long as every name is present.
                Com.Parameters.AddWithValue("@ref2", param2)
                Registro = Com.ExecuteReader
                Label2.Text = "Productos: "
                While Registro.Read
                    If Label2.Text <> "Productos: " Then Label2.Text = Label2.Text + ","
                    Label2.Text = Label2.Text + Server.HtmlEncode(Registro("Descripcion").ToString)
                End While
                Label1.Text = "No se pudo Eliminar el Producto Autorizado a Empresa"
                Con.Close() : Con = Nothing

            ' Same as 206, with TipoRegistro c.
            Case 207
                sSQL = "Select Descripcion From TProductos Where Producto not in (0," & ListaParametros(Referencia) & ") and Producto in (Select Producto From TProductosAut Where TipoRegistro = 'c' and NumRegistro = @ref2)"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                AgregarLista(Com, Referencia)
                Com.Parameters.AddWithValue("@ref2", param2)
                Registro = Com.ExecuteReader
                Label2.Text = "Productos: "
                While Registro.Read
                    If Label2.Text <> "Productos: " Then Label2.Text = Label2.Text + ","
                    Label2.Text = Label2.Text + Server.HtmlEncode(Registro("Descripcion").ToString)
                End While
                Label1.Text = "No se pudo Eliminar el Producto Autorizado a Conductor"
                Con.Close() : Con = Nothing
            ' TipoRegistro v variant for the Vehiculo message.
            Case 208
                sSQL = "Select Descripcion From TProductos Where Producto not in (0," & ListaParametros(Referencia) & ") and Producto in (Select Producto From TProductosAut Where TipoRegistro = 'v' and NumRegistro = @ref2)"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                AgregarLista(Com, Referencia)
                Com.Parameters.AddWithValue("@ref2", param2)
                Registro = Com.ExecuteReader
                Label2.Text = "Productos: "
                While Registro.Read
                    If Label2.Text <> "Productos: " Then Label2.Text = Label2.Text + ","
                    Label2.Text = Label2.Text + Server.HtmlEncode(Registro("Descripcion").ToString)
                End While
                Label1.Text = "No se pudo Eliminar el Producto Autorizado a Vehiculo"
                Con.Close() : Con = Nothing
            ' TipoRegistro d variant for the Despachador message.
            Case 209
                sSQL = "Select Descripcion From TProductos Where Producto not in (0," & ListaParametros(Referencia) & ") and Producto in (Select Producto From TProductosAut Where TipoRegistro = 'd' and NumRegistro = @ref2)"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                AgregarLista(Com, Referencia)
                Com.Parameters.AddWithValue("@ref2", param2)
                Registro = Com.ExecuteReader
                Label2.Text = "Productos: "
                While Registro.Read
                    If Label2.Text <> "Productos: " Then Label2.Text = Label2.Text + ","
                    Label2.Text = Label2.Text + Server.HtmlEncode(Registro("Descripcion").ToString)
                End While
                Label1.Text = "No se pudo Eliminar el Producto Autorizado a Despachador"
                Con.Close() : Con = Nothing

            ' Code 210 runs no query; the reference is echoed.
            Case 210 : Label1.Text = "No se pudo Eliminar el Producto" : Label2.Text = Server.HtmlEncode(Referencia)

            ' Option list against TOpciones, like 11900. The prefix tested in the loop must match
            ' the one written to Label2 before it, or a comma would be placed before the first
            ' name.
            Case 211
                sSQL = "Select Descripcion From TOpciones Where Opcion in (" & ListaParametros(Referencia) & ")"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                AgregarLista(Com, Referencia)
                Registro = Com.ExecuteReader
                Label2.Text = "Productos: "
                While Registro.Read
                    If Label2.Text <> "Productos: " Then Label2.Text = Label2.Text + ","
                    Label2.Text = Label2.Text + Server.HtmlEncode(Registro("Descripcion").ToString)
                End While
                Label1.Text = "No se pudo Eliminar la Opcion Autorizada al Usuario"
                Con.Close() : Con = Nothing

            ' Select * fetches every column of the TCambiosDePrecio row, but only
            ' NumCambioDePrecio and FechaDeEjecucion are displayed.
            Case 212
                sSQL = "Select * From TCambiosDePrecio Where NumCambioDePrecio = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label2.Text = "NumCambioDePrecio: " + Registro("NumCambioDePrecio").ToString
                ' The column value is added to a string under late binding, so it is converted to
                ' text as part of the concatenation.
                Label3.Text = "Fecha de Ejecucion: " + Registro("FechaDeEjecucion")
                Label1.Text = "No se pudo Eliminar el Cambio de Precio"
                Con.Close() : Con = Nothing
            ' Transaction failures 220 to 224 repeat the 200 to 204 lookups with Terminar la
            ' Transaccion messages. Code 225 has no lookup.
            Case 220
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Terminar la Transaccion de Eliminar Empresa"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                ' The ERR220 suffix is the only thing that tells this message apart from the one
                ' under code 200. The tags are appended after encoding for the same reason as
                ' there.
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString) + "<br /><br /><br />Probablemente Tenga Conductores o Vehiculos ERR220"
                Con.Close() : Con = Nothing
            ' Same TConductores lookup as 201.
            Case 221
                sSQL = "Select Nombre, SobreNombre From TConductores Where NumConductor = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Terminar la Transaccion de Eliminar Conductor"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Sobre Nombre: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            ' Same TVehiculos lookup as 202, including the No. Economico heading.
            Case 222
                sSQL = "Select Descripcion, Placas From TVehiculos Where NumVehiculo= @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Terminar la Transaccion de Eliminar Vehiculo"
                Label2.Text = "Descripcion: " + Server.HtmlEncode(Registro("Descripcion").ToString)
                Label3.Text = "No. Economico: " + Server.HtmlEncode(Registro("Placas").ToString)
                Con.Close() : Con = Nothing
            ' Same TDespachadores lookup as 203.
            Case 223
                sSQL = "Select Nombre, SobreNombre From TDespachadores Where NumDesp = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Terminar la Transaccion de Eliminar Despachador"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Sobre Nombre: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            ' Same TUsuarios lookup as 204.
            Case 224
                sSQL = "Select Nombre, SobreNombre From TUsuarios Where NumUsuario = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Terminar la Transaccion de Eliminar Usuario"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Sobre Nombre: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            ' Code 225 runs no query and sets only Label1.
            Case 225
                Label1.Text = "No se pudo Terminar la Transaccion de Eliminar Cambio de Precio"

                '-----------Errores Modificar 240-259-----------------------------------------------------
            Case 240
                ' Modify failures 240 to 244 use the same record lookups. They differ from the
                ' delete group only in their messages and in using the Nombre Corto heading for
                ' SobreNombre.
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Modificar la Empresa"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString)
                Con.Close() : Con = Nothing
            Case 241
                sSQL = "Select Nombre, SobreNombre From TConductores Where NumConductor = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Modificar el Conductor"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            ' The vehicle modify message keeps the No. Economico heading for Placas.
            Case 242
                sSQL = "Select Descripcion, Placas From TVehiculos Where NumVehiculo = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Modificar el Vehiculo"
                Label2.Text = "Descripcion: " + Server.HtmlEncode(Registro("Descripcion").ToString)
                Label3.Text = "No. Economico: " + Server.HtmlEncode(Registro("Placas").ToString)
                Con.Close() : Con = Nothing
            Case 243
                sSQL = "Select Nombre, SobreNombre From TDespachadores Where NumDesp = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Modificar el Despachador"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            Case 244
                sSQL = "Select Nombre, SobreNombre From TUsuarios Where NumUsuario= @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Modificar el Usuario"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            ' Codes 245 and 251 echo the reference with a heading. Code 252 shows only its
            ' message.
            Case 245 : Label1.Text = "No se pudo Modificar el Departamento" : Label2.Text = "Departamento: " & Server.HtmlEncode(Referencia)
            Case 251 : Label1.Text = "No se pudo Modificar el Producto" : Label2.Text = "Producto: " & Server.HtmlEncode(Referencia)
            Case 252 : Label1.Text = "No se pudo Modificar el Centro Selvoto"

                '-----------Errores Suspender/Activar 270-299-----------------------------------------------------
            Case 270
                ' Codes 270 to 289 come in blocks of four per table, in the order Suspender,
                ' Activar, transaction of Suspender, transaction of Activar. The blocks are 270 to
                ' 273 TEmpresas, 274 to 277 TConductores, 278 to 281 TVehiculos, 282 to 285
                ' TDespachadores and 286 to 289 TUsuarios. Within a block the lookup is identical
                ' and only Label1 changes.
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Suspender la Empresa"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString)
                Con.Close() : Con = Nothing
            ' Activar variant of the TEmpresas block.
            Case 271
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Activar la Empresa"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString)
                Con.Close() : Con = Nothing
            ' The transaction variants differ from 270 and 271 only in the Label1 text.
            Case 272
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo terminar la Transaccion de Suspender la Empresa"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString)
                Con.Close() : Con = Nothing
            Case 273
                sSQL = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo terminar la Transaccion de Activar la Empresa"
                Label2.Text = "Razón Social: " + Server.HtmlEncode(Registro("RazonSocial").ToString)
                Label3.Text = "Siglas: " + Server.HtmlEncode(Registro("Siglas").ToString)
                Label4.Text = "RFC: " + Server.HtmlEncode(Registro("RFC").ToString)
                Con.Close() : Con = Nothing
            ' Start of the TConductores block. SobreNombre is shown as Nombre Corto throughout
            ' this block.
            Case 274
                sSQL = "Select Nombre, SobreNombre From TConductores Where NumConductor = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Suspender el Conductor"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            Case 275
                sSQL = "Select Nombre, SobreNombre From TConductores Where NumConductor = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Activar el Conductor"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            Case 276
                sSQL = "Select Nombre, SobreNombre From TConductores Where NumConductor = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo terminar la Transaccion de Suspender el Conductor"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            Case 277
                sSQL = "Select Nombre, SobreNombre From TConductores Where NumConductor = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo terminar la Transaccion de Activar el Conductor"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            ' Start of the TVehiculos block. Unlike the delete and modify codes, Placas is shown
            ' under the heading Placas here.
            Case 278
                sSQL = "Select Descripcion, Placas From TVehiculos Where NumVehiculo = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Suspender el Vehiculo"
                Label2.Text = "Descripcion: " + Server.HtmlEncode(Registro("Descripcion").ToString)
                Label3.Text = "Placas: " + Server.HtmlEncode(Registro("Placas").ToString)
                Con.Close() : Con = Nothing
            Case 279
                sSQL = "Select Descripcion, Placas From TVehiculos Where NumVehiculo = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Activar el Vehiculo"
                Label2.Text = "Descripcion: " + Server.HtmlEncode(Registro("Descripcion").ToString)
                Label3.Text = "Placas: " + Server.HtmlEncode(Registro("Placas").ToString)
                Con.Close() : Con = Nothing
            Case 280
                sSQL = "Select Descripcion, Placas From TVehiculos Where NumVehiculo = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo terminar la Transaccion de Suspender el Vehiculo"
                Label2.Text = "Descripcion: " + Server.HtmlEncode(Registro("Descripcion").ToString)
                Label3.Text = "Placas: " + Server.HtmlEncode(Registro("Placas").ToString)
                Con.Close() : Con = Nothing
            Case 281
                sSQL = "Select Descripcion, Placas From TVehiculos Where NumVehiculo = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo terminar la Transaccion de Activar el Vehiculo"
                Label2.Text = "Descripcion: " + Server.HtmlEncode(Registro("Descripcion").ToString)
                Label3.Text = "Placas: " + Server.HtmlEncode(Registro("Placas").ToString)
                Con.Close() : Con = Nothing
            ' Start of the TDespachadores block, keyed by NumDesp.
            Case 282
                sSQL = "Select Nombre, SobreNombre From TDespachadores Where NumDesp = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Suspender el Despachador"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            Case 283
                sSQL = "Select Nombre, SobreNombre From TDespachadores Where NumDesp = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Activar el Despachador"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            Case 284
                sSQL = "Select Nombre, SobreNombre From TDespachadores Where NumDesp = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo terminar la Transaccion de Suspender el Despachador"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            Case 285
                sSQL = "Select Nombre, SobreNombre From TDespachadores Where NumDesp = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo terminar la Transaccion de Activar el Despachador"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            ' Start of the TUsuarios block, keyed by NumUsuario.
            Case 286
                sSQL = "Select Nombre, SobreNombre From TUsuarios Where NumUsuario = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Suspender el Usuario"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            Case 287
                sSQL = "Select Nombre, SobreNombre From TUsuarios Where NumUsuario = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo Activar el Usuario"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            Case 288
                sSQL = "Select Nombre, SobreNombre From TUsuarios Where NumUsuario = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo terminar la Transaccion de Suspender el Usuario"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing
            Case 289
                sSQL = "Select Nombre, SobreNombre From TUsuarios Where NumUsuario = @ref"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                Com.Parameters.AddWithValue("@ref", Referencia)
                Registro = Com.ExecuteReader
                Registro.Read()
                Label1.Text = "No se pudo terminar la Transaccion de Activar el Usuario"
                Label2.Text = "Nombre: " + Server.HtmlEncode(Registro("Nombre").ToString)
                Label3.Text = "Nombre Corto: " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                Con.Close() : Con = Nothing

                '-----------Errores Identificadores----------------------------------------
            Case 359
                ' Code 359 is the only branch that tolerates lookup failures. It tries four tables
                ' in turn for a row whose Identificador equals the reference, each inside its own
                ' Try, so a miss in one table does not stop the others.
                Label1.Text = "No Existe el Identificador o Esta Asignado"
                Label2.Text = "Identificador: " & Server.HtmlEncode(Referencia)
                Try
                    sSQL = "Select Nombre, SobreNombre From TConductores Where Identificador = @ref"
                    Con = New SqlConnection(strconexion) : Con.Open()
                    Com = New SqlCommand(sSQL, Con)
                    Com.Parameters.AddWithValue("@ref", Referencia)
                    Registro = Com.ExecuteReader
                    ' Read is unchecked here on purpose in effect. When no row matches, the field
                    ' access on the next line throws and control jumps to the Catch, which is how
                    ' a miss is detected.
                    Registro.Read()
                    ' Label3 is overwritten by each later successful lookup. With matches in
                    ' several tables, the user sees the last one in the order TConductores,
                    ' TVehiculos, TDespachadores, TUsuarios.
                    Label3.Text = "Nombre Conductor: " + Server.HtmlEncode(Registro("Nombre").ToString) + ", " + Server.HtmlEncode(Registro("SobreNombre").ToString)
                    ' The reader, then the connection, are closed. Con is cleared so it stays
                    ' Nothing unless a later block creates a new connection.
                    Registro.Close() : Con.Close() : Con = Nothing
                Catch
                    ' Only this first block writes the not-found text. The three later Catch
                    ' blocks leave Label3 alone, so this text survives only if none of the later
                    ' tables matches either.
                    Label3.Text = "Identificador No Existe"
                    ' Con may still hold this block's connection, opened or not. Close on a
                    ' connection that never opened does not throw, so the guard only needs the
                    ' Nothing test.
                    If Con IsNot Nothing Then Con.Close()
                End Try
                ' Vehicle lookup. A match replaces Label3 with Descripcion and Placas joined by a
                ' comma.
                Try
                    sSQL = "Select Descripcion, Placas From TVehiculos Where Identificador = @ref"
                    Con = New SqlConnection(strconexion) : Con.Open()
                    Com = New SqlCommand(sSQL, Con)
                    Com.Parameters.AddWithValue("@ref", Referencia)
                    Registro = Com.ExecuteReader
                    Registro.Read()
                    ' Overwrites any conductor text or not-found text written by the previous
                    ' block.
                    Label3.Text = "Vehiculo: " + Server.HtmlEncode(Registro("Descripcion").ToString) + "," + Server.HtmlEncode(Registro("Placas").ToString)
                    Registro.Close() : Con.Close() : Con = Nothing
                Catch
                    If Con IsNot Nothing Then Con.Close()
                End Try
                ' Dispatcher lookup by Identificador in TDespachadores, using the same
                ' catch-on-miss pattern.
                Try
                    sSQL = "Select Nombre, SobreNombre From TDespachadores Where Identificador = @ref"
                    Con = New SqlConnection(strconexion) : Con.Open()
                    Com = New SqlCommand(sSQL, Con)
                    Com.Parameters.AddWithValue("@ref", Referencia)
                    Registro = Com.ExecuteReader
                    Registro.Read()
                    Label3.Text = "Despachador: " + Server.HtmlEncode(Registro("Nombre").ToString) + "," + Server.HtmlEncode(Registro("SobreNombre").ToString)
                    Registro.Close() : Con.Close() : Con = Nothing
                Catch
                    If Con IsNot Nothing Then Con.Close()
                End Try
                ' The user lookup is tried last, so a match in TUsuarios takes precedence on
                ' screen.
                Try
                    sSQL = "Select Nombre, SobreNombre From TUsuarios Where Identificador = @ref"
                    Con = New SqlConnection(strconexion) : Con.Open()
                    Com = New SqlCommand(sSQL, Con)
                    Com.Parameters.AddWithValue("@ref", Referencia)
                    Registro = Com.ExecuteReader
                    Registro.Read()
                    Label3.Text = "Usuario: " + Server.HtmlEncode(Registro("Nombre").ToString) + "," + Server.HtmlEncode(Registro("SobreNombre").ToString)
                    Registro.Close() : Con.Close() : Con = Nothing
                Catch
                    If Con IsNot Nothing Then Con.Close()
                End Try
            ' Assignment failures 370 to 373 echo the identifier under the heading Identificador
            ' and run no query.
            Case 370 : Label1.Text = "No se pudo Asignar el Identificador al Conductor" : Label2.Text = "Identificador: " & Server.HtmlEncode(Referencia)
            Case 371 : Label1.Text = "No se pudo Asignar el Identificador al Vehiculo" : Label2.Text = "Identificador: " & Server.HtmlEncode(Referencia)
            Case 372 : Label1.Text = "No se pudo Asignar el Identificador al Despachador" : Label2.Text = "Identificador: " & Server.HtmlEncode(Referencia)
            Case 373 : Label1.Text = "No se pudo Asignar el Identificador al Usuario" : Label2.Text = "Identificador: " & Server.HtmlEncode(Referencia)
            Case 374
                ' param2 is a string, so each Case converts it to a number for the comparison.
                ' Values other than 1, 2 or 3 set no Label1 text, but Label2 is still filled after
                ' the inner Select.
                Select Case param2
                    Case 1 : Label1.Text = "No se pudo Asignar el Identificador como Devuelto"
                    Case 2 : Label1.Text = "No se pudo Asignar el Identificador como Extraviado"
                    Case 3 : Label1.Text = "No se pudo Asignar el Identificador como Destruido"
                End Select
                Label2.Text = "Identificador: " & Server.HtmlEncode(Referencia)

                '--------------------- Corte 380-399
            Case 380 : Label1.Text = "No se Completo el Movimiento de Corte de Turno al Despachador"
                '-----------------------Errores Facturacion 400-500zz-----------------------------------------------
            Case 400 : Label1.Text = "No se pudo Actualizar la Tabla TMovs" : Label2.Text = Server.HtmlEncode(Referencia)
            ' Codes 400 to 404 echo the reference. Codes 405 and 406 show only their message.
            Case 401 : Label1.Text = "No se pudo Actualizar la Tabla TDeptos" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 402 : Label1.Text = "No se pudo Actualizar la Tabla TConductores" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 403 : Label1.Text = "No se pudo Actualizar la Tabla TVehiculos" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 404 : Label1.Text = "No se pudo Marcar el Movimiento como Facturado" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 405 : Label1.Text = "No se pudo Actualizar la Tabla TSeriesFact"
            Case 406 : Label1.Text = "No se pudo Cambiar la Ultima Fecha de Facturacion de la Empresa"

                '------------------------------ Errores  Procesos Diarios 421-499--------------------------------------------------
            Case 421 : Label1.Text = "No se pudieron Ejecutar los Procesos Diarios"
            ' Codes 421 to 425 are message only.
            Case 422 : Label1.Text = "No se pudieron Actualizar los Presupuestos Mensuales"
            Case 423 : Label1.Text = "No se pudieron Actualizar los Presupuestos Quincenales"
            Case 424 : Label1.Text = "No se pudieron Actualizar los Presupuestos Semanales"
            Case 425 : Label1.Text = "No se pudo Terminar la Transaccion de Procesos Diarios"


                '------------Transacciones--------500-700------------------------------------------
            Case 500 : Label1.Text = "No se pudo Terminar la Transaccion de Transferir Departamento" : Label2.Text = Server.HtmlEncode(Referencia)
            ' Codes 501 and 502 are message only. Code 500 echoes the reference.
            Case 501 : Label1.Text = "No se pudo Terminar la Transaccion de Insertar el Cambio de Precio"
            Case 502 : Label1.Text = "No se pudo Terminar la Transaccion de Insertar la Factura de Contado"

            ' Codes 911 to 913 echo the reference, and 922 and 923 also show param2 in Label3. The
            ' rest are message only.
            Case 911 : Label1.Text = "No se pudo Imprimir la Factura" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 912 : Label1.Text = "Desmasiados Articulos para este Formato de Factura" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 913 : Label1.Text = "Inventario Insuficiente" : Label2.Text = Server.HtmlEncode(Referencia)
            Case 914 : Label1.Text = "No se pudo Actualizar el Inventario"
            Case 915 : Label1.Text = "No se pudo Actualizar el Saldo de la Empresa"
            Case 916 : Label1.Text = "No se Encontro el Saldo de la Empresa"
            Case 917 : Label1.Text = "No se pudo Insertar el Movimiento referente a la Factura"
            Case 918 : Label1.Text = "No se pudo Insertar la Factura Nueva que se Genero por la ReImpresion de Factura"
            Case 919 : Label1.Text = "No se pudo Transferir los Movimientos a la Factura Nueva"
            Case 920 : Label1.Text = "No se pudo Transferir los Articulos a la Factura Nueva"
            Case 921 : Label1.Text = "No se pudieron Encontrar Empresas para el Corte de Facturacion"
            Case 922 : Label1.Text = "No se puede Cancelar la Factura" : Label2.Text = Server.HtmlEncode(Referencia) : Label3.Text = Server.HtmlEncode(param2)
            Case 923 : Label1.Text = "No se pudo Insertar la Venta de Combustible (Manual)" : Label2.Text = Server.HtmlEncode(Referencia) : Label3.Text = Server.HtmlEncode(param2)

                '------------Errores Insertar un NumeroID 1001-1090---------------------------------------------
            Case 1001 : Label1.Text = "No se encontro el Numero de Empresa que se acaba de Insertar"
            ' Codes 1001 to 1008 are message only. Code 1009 puts a fixed instruction in Label2
            ' instead of the reference.
            Case 1002 : Label1.Text = "No se encontro el Numero del Conductor que se acaba de Insertar"
            Case 1003 : Label1.Text = "No se encontro el Numero del Vehiculo que se acaba de Insertar"
            Case 1004 : Label1.Text = "No se encontro el Numero del Usuario que se acaba de Insertar"
            Case 1005 : Label1.Text = "No se encontro el Numero del Despachador que se acaba de Insertar"
            Case 1006 : Label1.Text = "No se encontro el Numero del Producto que se acaba de Insertar"
            Case 1007 : Label1.Text = "No se encontro el Numero del Cambio de Precio que se acaba de Insertar"
            Case 1008 : Label1.Text = "No se encontro el Numero de la Estacion de Trabajo que se acaba de Insertar"
            Case 1009 : Label1.Text = "No se encontro Ningun Departamento de esta Empresa" : Label2.Text = "Agrege un Departamento a esta Empresa para poder Aplicar la Venta"

                '--------------Errores Terminal Vellaro 1100-1199--------------------------------------------------
            Case 1100 : Label1.Text = "Verifique que se este Ejecutando el Programa Terminal Vellaro (LID)" : BtnLID.Visible = True : BtnLID.Attributes("onclick") = "location='/privivan/utilerias/TC.exe'"
            ' Codes 1101 to 1106 are message only. Codes 1104 and 1105 add a fixed hint in Label2.
            Case 1101 : Label1.Text = "No se encontro el Numero de Centro Selvoto que se acaba de Insertar"
            Case 1102 : Label1.Text = "No se pudieron Marcar los Identificadores de los Conductores y Vehiculos con el 00000000000"
            Case 1103 : Label1.Text = "No se pudo Generar el Archivo de Transferencia de Departamentos a Centro Selvoto"
            Case 1104 : Label1.Text = "No se pudo Subir el Archivo de Identificadores de Centro Selvoto a Selvoto Red" : Label2.Text = "Verifique que el Archivo este en la Ubicacion Señalada"
            Case 1105 : Label1.Text = "No se pudo Insertar el Identificador de Centro Selvoto a Selvoto Red" : Label2.Text = "Verifique que el Archivo Tenga el Formato Correcto"
            Case 1106 : Label1.Text = "El Archivo de Identificadores no tiene el Formato Correcto"

                '-------------Errores Tag 1200-1299----------------------------------------------------
            Case 1200 : Label1.Text = "Conecte un Identificador de un Usuario del Sistema"

                '------------Errores LID 1300-1399-----------------------------------------------------
            Case 1300 : Label1.Text = "Codigo de Autorizacion no tiene el Formato Correcto"
            ' Codes 1300 to 1306 show a message only and read no reference.
            Case 1301 : Label1.Text = "Codigo de Registro no es Congruente y a sido cambiado"
            Case 1302 : Label1.Text = "Codigo de Registro de esta Venta No Pertenece a esta Estacion de Servicio"
            Case 1303 : Label1.Text = "No se Encontro la Empresa Relacionada al Centro"
            Case 1304 : Label1.Text = "No se Pudo Terminar de Insertar la Venta Manual de un Centro Selvoto"
            Case 1305 : Label1.Text = "No se Pudo Terminar la Transaccion de Insertar una Venta Manual de un Centro Selvoto"
            Case 1306 : Label1.Text = "Esta Tratando de Insertar una Venta que ya fue Insertada"

            ' This branch fills the dg grid instead of the labels. ref is the TipoVale, and ref2
            ' and ref3 bound the NumVale range inclusively at both ends, as BETWEEN does.
            Case 1400
                ' Comma joins link TVales to TProductos and TTEstadoVale. The vbTab added at the
                ' continuation only inserts whitespace. Rows whose EstadoVale is 3 are excluded.
                ' Example: ref = 2, ref2 = 100, ref3 = 110 returns NumVale 100 to 110 of type 2
                ' outside state 3. If ref2 exceeds ref3, BETWEEN matches nothing and the grid is
                ' empty. The quoted aliases become the field names the grid receives.
                sSQL = "Select NumVale, TProductos.Descripcion as 'Tipo Vale', TTEstadoVale.Descripcion as 'Estado Vale', NumFactura From TVales, TProductos, TTEstadoVale Where " & _
                    vbTab & "TVales.TipoVale = TProductos.Producto and TVales.EstadoVale = TTEstadoVale.EstadoVale and TipoVale = @ref and NumVale Between @ref2 and @ref3 and TVales.EstadoVale <> 3"
                Con = New SqlConnection(strconexion) : Con.Open()
                Com = New SqlCommand(sSQL, Con)
                ' All three range values are bound as strings, so the comparison with the columns
                ' is left to SQL Server.
                Com.Parameters.AddWithValue("@ref", Referencia)
                Com.Parameters.AddWithValue("@ref2", param2)
                Com.Parameters.AddWithValue("@ref3", param3)
                Registro = Com.ExecuteReader
                ' The open reader is used directly as the data source and is read to the end by
                ' DataBind. That is why the connection is closed only afterwards: closing it first
                ' would make the binding fail.
                dg.DataSource = Registro
                dg.DataBind()
                Con.Close() : Con = Nothing
            ' Code -1 is a diagnostic view that echoes all three encoded reference values in
            ' Label2 to Label4.
            Case -1
                Label1.Text = "Pagina Debug"
                Label2.Text = Server.HtmlEncode(Referencia)
                Label3.Text = Server.HtmlEncode(param2)
                Label4.Text = Server.HtmlEncode(param3)
        End Select
    End Sub

    Private Function ListaParametros(ByVal lista As String) As String
        Dim nombres As New List(Of String)
        ' The split must use the same separator as AgregarLista so that both derive the same item
        ' count from the same string.
        Dim valores() As String = lista.Split(","c)
        For n As Integer = 0 To valores.Length - 1
            ' Names are numbered from zero by position, which is the same numbering AgregarLista
            ' uses to bind the values.
            nombres.Add("@p" & n)
        Next
        ' The result is concatenated into SQL text and contains only generated names, never the
        ' caller's values, which AgregarLista binds separately.
        Return String.Join(",", nombres)
    End Function

    Private Sub AgregarLista(ByVal Com As SqlCommand, ByVal lista As String)
        Dim valores() As String = lista.Split(","c)
        For n As Integer = 0 To valores.Length - 1
            ' Trim removes only surrounding whitespace. An empty item is bound as an empty string
            ' rather than skipped, so the parameter count always matches the placeholder count.
            Com.Parameters.AddWithValue("@p" & n, valores(n).Trim())
        Next
    End Sub

End Class
