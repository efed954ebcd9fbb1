Imports System.Data.SqlClient 'para acceder a la base de datos 

Public Class modifica_usuario
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Carries the first session token from Page_Load to the browser, so that the next request can
    ''' post it back as Request("idenvalidar").
    ''' </summary>
    Protected WithEvents idenvalidar As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Carries the second session token from Page_Load, so that the next request can post it back
    ''' as Request("idenvalidar2") for Page_Load and BtnLeer_Click.
    ''' </summary>
    Protected WithEvents idenvalidar2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents adaptador As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CNumUsuario As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Holds the user's Identificador as it was read on the first load.
    ''' </summary>
    Protected WithEvents CIdentificadorAnt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Supplies the TLocalizacionId that BtnAceptar_Click writes onto the released old identifier.
    ''' No shown code sets it, so its value comes from the posted form.
    ''' </summary>
    Protected WithEvents CLocalizacion As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Holds the NumUsuario of the user doing the edit, as returned by the permission check.
    ''' Queries use it to limit which options can be offered and granted, and it is recorded as the
    ''' author in TBitacora.
    ''' </summary>
    Protected WithEvents CNumUsuarioMaster As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Holds the Clave value as stored in TUsuarios. BtnAceptar_Click compares it with the
    ''' encrypted new key to decide whether Clave is written.
    ''' </summary>
    Protected WithEvents CClaveAnt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CIdentificador As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VIdentificador As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents REIdentificador As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents BtnLeer As Global.System.Web.UI.WebControls.Button
    Protected WithEvents CEstadoOper As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CNombre As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VNombre As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RENombre As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents CSobreNombre As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VSobreNombre As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RESobreNombre As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents CDias As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VCDias As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RangeValidator2 As Global.System.Web.UI.WebControls.RangeValidator
    Protected WithEvents CTipoPantalla As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CHoras As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VHoras As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents REHoraInicial As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents CClave As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents COpciones As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents BtnOpcionesAutorizadas As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnTipoProdAutorizados As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnAceptar As Global.System.Web.UI.WebControls.Button
    Protected WithEvents OpcionesDisp As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents OpcionesAut As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents ProductosDisp As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents ProductosAut As Global.System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents forma As Global.System.Web.UI.HtmlControls.HtmlForm

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs on every request, postbacks included. Tokens are refreshed and permission is checked
    ''' each time, but the form is filled from the database only on the first request, so posted
    ''' edits survive until BtnAceptar_Click reads them.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The first token is derived from the one already in the session plus the posted
            ' second token, with step argument 1. The result is stored back in the session and in
            ' the hidden field. Any failure sends the browser to the error page, and
            ' Response.Redirect with one argument ends the request.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The second token is computed from the posted first token rather than the session
            ' one, with step argument 2, and is round-tripped the same way.
            Session("idenvalidar2") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
            idenvalidar2.Value = Session("idenvalidar2")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' The user being edited comes from the query string or form on every request. On a
        ' postback this overwrites whatever the textbox posted.
        CNumUsuario.Text = Request("NumUsuario")


        Dim Selvoto As New ClassSelvoto
        ' Permiso returns a status code for option 42. 0 means the check itself failed, -1 means
        ' no privilege, 1 means allowed and 2 means suspended. Only case 1 fills in the acting
        ' user's name and number, and the other cases leave the page by redirect. Any other return
        ' value falls through with CNumUsuarioMaster left empty.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 42)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Modificar Usuario"
                Session("mensaje3") = "Opcion: Editar Usuario"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuarioMaster.Text = Selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        ' Everything below is the initial fill. It shares one open connection and one SqlCommand
        ' whose two parameters stay in place for every query that follows.
        If Not Page.IsPostBack Then
            Dim conn As SqlConnection = Nothing
            Dim cm As New SqlCommand
            Dim da As SqlDataAdapter = Nothing
            Dim ds As System.Data.DataSet = New DataSet
            Dim dr As SqlDataReader = Nothing
            Dim strSQL As String = ""
            Dim Bd As String = CStr(Application("Conexion"))

            ' Both parameters are added once and reused by the later queries on this command.
            ' Queries that do not name a parameter simply ignore it.
            cm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cm.Parameters.AddWithValue("@NumUsuarioMaster", CNumUsuarioMaster.Text)

            Try
                conn = New SqlConnection(Bd)
                conn.Open()
                cm.Connection = conn
            Catch
                If conn IsNot Nothing Then conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            '***************************************************
            '**** LLENA EL COMBO DE  ESTADOS DE OPERACION ******
            '***************************************************
            Try
                ' Fills the state dropdown with every operating state except state 2, so a user
                ' can't be set to it from this page.
                strSQL = "Select * From TTEstadoOper Where EstadoOper not in (2)"
                da = New SqlDataAdapter(strSQL, conn)
                da.Fill(ds, "TTEstadoOper")
                Me.CEstadoOper.DataSource = ds.Tables("TTEstadoOper").DefaultView
                Me.CEstadoOper.DataBind()
            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=22&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
            End Try

            ' ********** DATOS DEL USUARIO *****************
            Dim lHoras As String
            Dim lMinutos As String
            Try
                ' Reads the single row of the edited user. If no row exists, dr.Read() returns
                ' False, the column access throws, and the Catch redirects with error 164.
                strSQL = "Select	Identificador, Nombre, SobreNombre, EstadoOper, FechaCadMovs, TiposProductos," _
                       & " TipoPantalla, Clave, Opciones From TUsuarios Where NumUsuario = @NumUsuario"
                cm.CommandTimeout = TimeOutCommand
                cm.CommandText = strSQL
                dr = cm.ExecuteReader

                dr.Read()

                CIdentificador.Text = Trim(dr("Identificador"))
                CIdentificadorAnt.Value = Trim(dr("Identificador"))

                CNombre.Text = Trim(dr("Nombre"))
                CSobreNombre.Text = Trim(dr("SobreNombre"))

                ' Selects the dropdown entry whose value matches the stored state. If no entry
                ' matches, FindByValue returns Nothing, IndexOf gives -1, and that clears the
                ' selection.
                CEstadoOper.SelectedIndex = CEstadoOper.Items.IndexOf(CEstadoOper.Items.FindByValue(dr("EstadoOper")))
                CClave.Text = Trim(dr("Clave"))
                CClaveAnt.Text = Trim(dr("Clave"))

                CTipoPantalla.SelectedIndex = CTipoPantalla.Items.IndexOf(CTipoPantalla.Items.FindByValue(dr("TipoPantalla")))
                COpciones.Text = Trim(dr("Opciones"))

                ' FechaCadMovs is stored as an absolute date but shown as days plus an HHMM count
                ' measured from the fixed base date. CDias gets the whole days between the two
                ' dates.
                CDias.Text = DateDiff(DateInterval.Day, CDate("28-01-1979"), CDate(dr("FechaCadMovs")))
                lMinutos = CStr(DateDiff(DateInterval.Minute, CDate("28-01-1979"), CDate(dr("FechaCadMovs"))))
                lHoras = CStr(DateDiff(DateInterval.Hour, CDate("28-01-1979"), CDate(dr("FechaCadMovs"))))

                ' The total hours and minutes since the base date are reduced to the part left
                ' after whole days and hours. Example: base plus 10 days 5 hours 7 minutes gives
                ' 245 total hours, so 245 - 10*24 = 5; then 14707 total minutes, so 14707 - 5*60 -
                ' 10*1440 = 7.
                lHoras = CStr(CDbl(lHoras) - CDbl(CDias.Text) * 24)
                lMinutos = CStr(CDbl(lMinutos) - CDbl(lHoras) * 60 - CDbl(CDias.Text) * 24 * 60)

                ' Pads each part to two digits, so the example gives CHoras "0507".
                ' BtnAceptar_Click relies on this layout, because it takes the first two
                ' characters as hours and the last two as minutes.
                If Len(lHoras) = 1 Then lHoras = "0" + lHoras
                If Len(lMinutos) = 1 Then lMinutos = "0" + lMinutos
                CHoras.Text = lHoras & "" & lMinutos

                ProductosAut.DataTextField = "Descripcion"
                ProductosAut.DataValueField = "Value"
                ' The same flag string fills both lists. Passing True lists the granted product
                ' types and False lists the ones not granted, so each type lands in exactly one
                ' box when its flag is "0" or "1".
                ProductosAut.DataSource = TiposProductos(CStr(dr("TiposProductos")), True)
                ProductosAut.DataBind()

                ProductosDisp.DataTextField = "Descripcion"
                ProductosDisp.DataValueField = "Value"
                ProductosDisp.DataSource = TiposProductos(CStr(dr("TiposProductos")), False)
                ProductosDisp.DataBind()

                ' The reader has to be closed before the next ExecuteReader on this connection, or
                ' that call fails.
                dr.Close()
            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=164&ref=" + CNumUsuario.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
            End Try

            '**************************************
            '****OPCIONES A QUE TIENE AUTORIZADO
            '**************************************

            Try
                ' Lists the options the edited user already holds. Each option is joined to
                ' TOpciones for its description and level.
                strSQL = "Select Descripcion, Nivel, Opcion From TOpciones Where Opcion in (Select Opcion From TOpcionesAut Where NumUsuario = @NumUsuario )"
                cm.CommandTimeout = TimeOutCommand
                cm.CommandText = strSQL
                dr = cm.ExecuteReader

                While dr.Read()
                    Dim Descripcion As String = ""
                    Dim li As System.Web.UI.WebControls.ListItem
                    Dim i As Integer

                    ' Prefixes one dot per Nivel to show the option's depth. For example, Nivel 2
                    ' with Descripcion "Altas" becomes "..Altas". The value of the list item is
                    ' the Opcion code.
                    For i = 1 To dr("Nivel")
                        Descripcion = Descripcion & "."
                    Next
                    Descripcion = Descripcion + dr("Descripcion")
                    li = New System.Web.UI.WebControls.ListItem(Descripcion, dr("Opcion"))
                    OpcionesAut.Items.Add(li)
                End While

            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-2&err=172&ref=Opciones Autorizadas del Usuario Modificado&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
            Finally
                ' Closing in Finally frees the connection for the next query. A failed
                ' ExecuteReader leaves dr pointing at the reader already closed at the end of the
                ' previous block.
                dr.Close()
            End Try


            '*************************************************
            '*** OPCIONES AUTORIZADAS DEL USUARIO MAESTRO ****
            '*************************************************
            Try
                ' Offers only the options the acting user holds that the edited user does not yet
                ' have. The two lists are therefore disjoint, and the page can never offer an
                ' option the editor lacks.
                strSQL = "Select * From TOpciones Where Opcion not in (Select Opcion From TOpcionesAut Where NumUsuario = @NumUsuario)" & _
                         " and Opcion in (Select Opcion From TOpcionesAut Where NumUsuario = @NumUsuarioMaster)"
                cm.CommandTimeout = TimeOutCommand
                cm.CommandText = strSQL
                dr = cm.ExecuteReader

                While dr.Read()
                    Dim Descripcion As String = ""
                    Dim li As System.Web.UI.WebControls.ListItem
                    Dim i As Integer

                    For i = 1 To dr("Nivel")
                        Descripcion = Descripcion & "."
                    Next
                    Descripcion = Descripcion + dr("Descripcion")
                    li = New System.Web.UI.WebControls.ListItem(Descripcion, dr("Opcion"))
                    OpcionesDisp.Items.Add(li)
                End While
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-2&err=172&ref=Opciones Autorizadas del Usuario que esta Modificando&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
            Finally
                dr.Close()
                conn.Close()
                conn = Nothing
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Turns a positional flag string into a two-column view (Value, Descripcion) for binding.
    ''' Positions 1 to 4 map to values 0 to 3: Productos, Combustibles, Vales and Servicios.
    ''' </summary>
    Protected Function TiposProductos(ByVal TipoProducto As String, ByVal Bandera As Boolean) As ICollection
        Dim aRow As DataRow
        ' Creates a new table.
        Dim myTable As DataTable = New DataTable
        myTable.Columns.Add(New DataColumn("Value", GetType(String)))
        myTable.Columns.Add(New DataColumn("Descripcion", GetType(String)))

        ' Bandera chooses which flag value is listed: True lists positions holding "1" and False
        ' lists positions holding "0". Example: "1010" with True gives Productos and Vales, and
        ' with False gives Combustibles and Servicios. A position that is missing or holds any
        ' other character appears in neither list, because Mid returns "" past the end.
        If Mid(TipoProducto, 1, 1) = "1" And Bandera = True Then
            aRow = myTable.NewRow()
            aRow(0) = "0"
            aRow(1) = "Productos"
            myTable.Rows.Add(aRow)
        End If
        If Mid(TipoProducto, 1, 1) = "0" And Bandera = False Then
            aRow = myTable.NewRow()
            aRow(0) = "0"
            aRow(1) = "Productos"
            myTable.Rows.Add(aRow)
        End If

        If Mid(TipoProducto, 2, 1) = "1" And Bandera = True Then
            aRow = myTable.NewRow()
            aRow(0) = "1"
            aRow(1) = "Combustibles"
            myTable.Rows.Add(aRow)
        End If
        If Mid(TipoProducto, 2, 1) = "0" And Bandera = False Then
            aRow = myTable.NewRow()
            aRow(0) = "1"
            aRow(1) = "Combustibles"
            myTable.Rows.Add(aRow)
        End If


        If Mid(TipoProducto, 3, 1) = "1" And Bandera = True Then
            aRow = myTable.NewRow()
            aRow(0) = "2"
            aRow(1) = "Vales"
            myTable.Rows.Add(aRow)
        End If
        If Mid(TipoProducto, 3, 1) = "0" And Bandera = False Then
            aRow = myTable.NewRow()
            aRow(0) = "2"
            aRow(1) = "Vales"
            myTable.Rows.Add(aRow)
        End If

        If Mid(TipoProducto, 4, 1) = "1" And Bandera = True Then
            aRow = myTable.NewRow()
            aRow(0) = "3"
            aRow(1) = "Servicios"
            myTable.Rows.Add(aRow)
        End If
        If Mid(TipoProducto, 4, 1) = "0" And Bandera = False Then
            aRow = myTable.NewRow()
            aRow(0) = "3"
            aRow(1) = "Servicios"
            myTable.Rows.Add(aRow)
        End If

        ' Creates a new DataView based on the table.
        Return New DataView(myTable)
    End Function

    ''' <summary>
    ''' Saves the edit in one transaction, in this order: read the stored identifier, swap
    ''' identifiers if it changed, update TUsuarios, reconcile the granted options, then write a log
    ''' row. Every failure rolls back and redirects, and the one-argument redirect stops the rest of
    ''' the method from running.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        'xxxxxxxxxxxxxxxxxxxxxxxx VARIABLES xxxxxxxxxxxxxxxxxxxxxxxxx
        Dim conn As SqlConnection = Nothing
        Dim cm As SqlCommand = New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim tra As SqlTransaction = Nothing

        Dim strSQL As String = ""
        Dim Bd As String = CStr(Application("Conexion"))
        Dim IdentificadorAnt As String = ""
        Dim FechaCadMovs As String = ""
        Dim tProductosAut As String = ""

        Dim OpcionesNuevas As Array
        Dim lRenglon As Integer



        '*** TIPOS DE PRODUCTOS AUTORIZADOS
        Dim uRangoTipoProductos As Array = Split(Request("ProductosAut"), ",")
        Dim lP As Boolean = False
        Dim lC As Boolean = False
        Dim lV As Boolean = False
        Dim lS As Boolean = False

        ' The posted ProductosAut values are the codes 0 to 3 from TiposProductos, and each one
        ' sets its flag. Duplicates are harmless. An empty post splits into one empty element, so
        ' no flag is set.
        For lRenglon = 0 To UBound(uRangoTipoProductos)
            If uRangoTipoProductos(lRenglon) = "0" Then lP = True
            If uRangoTipoProductos(lRenglon) = "1" Then lC = True
            If uRangoTipoProductos(lRenglon) = "2" Then lV = True
            If uRangoTipoProductos(lRenglon) = "3" Then lS = True
        Next

        ' Rebuilds the four-character flag string in the same order TiposProductos reads it.
        ' Example: posted "0,2" gives "1010".
        If lP Then
            tProductosAut = tProductosAut & "1"
        Else
            tProductosAut = tProductosAut & "0"
        End If
        If lC Then
            tProductosAut = tProductosAut & "1"
        Else
            tProductosAut = tProductosAut & "0"
        End If
        If lV Then
            tProductosAut = tProductosAut & "1"
        Else
            tProductosAut = tProductosAut & "0"
        End If
        If lS Then
            tProductosAut = tProductosAut & "1"
        Else
            tProductosAut = tProductosAut & "0"
        End If

        '*************** Calcula Fecha de Caducidad *************************
        FechaCadMovs = CStr(DateAdd(DateInterval.Day, CDbl(Me.CDias.Text), CDate("28-01-1979")))
        ' Rebuilds the expiry date from the base date by adding the days, then the first two
        ' characters of CHoras as hours, then the last two as minutes. Example: "10" and "0507"
        ' give base plus 10 days 5 hours 7 minutes, the inverse of the load computation.
        FechaCadMovs = CStr(DateAdd(DateInterval.Hour, CDbl(Microsoft.VisualBasic.Left(CHoras.Text, 2)), CDate(FechaCadMovs)))
        FechaCadMovs = CStr(DateAdd(DateInterval.Minute, CDbl(Microsoft.VisualBasic.Right(CHoras.Text, 2)), CDate(FechaCadMovs)))
        FechaCadMovs = Fechas.FechaHora(FechaCadMovs)

        ' All parameters go onto one command that is reused for every statement in the
        ' transaction. Parameters are only ever added, so later statements see the earlier values
        ' too.
        cm.Parameters.AddWithValue("@NumUsuario", Me.CNumUsuario.Text)
        cm.Parameters.AddWithValue("@NumUsuarioMaster", Me.CNumUsuarioMaster.Text)
        cm.Parameters.AddWithValue("@Identificador", Me.CIdentificador.Text)
        cm.Parameters.AddWithValue("@IdentificadorAnt", Me.CIdentificadorAnt.Value)
        cm.Parameters.AddWithValue("@Localizacion", Me.CLocalizacion.Value)
        '******************   Acepta Compromisos   **************************

        Try
            conn = New SqlConnection(Bd)
            conn.Open()
            ' The command is enlisted in the transaction, which SqlClient requires for every
            ' command run on a connection that has an open transaction.
            tra = conn.BeginTransaction()
            cm.Connection = conn
            cm.Transaction = tra
        Catch
            If conn IsNot Nothing Then conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            '******************************************************************************************************
            '*****************   SELECCIONA EL IDENTIFICADOR DE LA BASE DE DATOS ANTERIOR   *************************
            '******************************************************************************************************
            strSQL = "Select Identificador From TUsuarios Where NumUsuario = @NumUsuario"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = strSQL
            dr = cm.ExecuteReader
            dr.Read()

            ' The stored identifier is read again here, not taken from CIdentificadorAnt, to
            ' decide whether an identifier swap is needed. A missing user row throws on the column
            ' access and redirects with error 164.
            IdentificadorAnt = dr("Identificador") 'Se guardan en la variable el identificador anterior

        Catch
            If dr IsNot Nothing Then dr.Close()
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=164&ref=" + CNumUsuario.Text + "&ref2=Probablemente haya sido Borrado&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
        End Try

        dr.Close()

        ' The identifier tables are touched only when the identifier actually changed.
        If IdentificadorAnt <> CIdentificador.Text Then
            '**********************************************************************
            '*** AFECTA EL IDENTIFICADOR DE LA NUEVA BASE DE DATOS DEL USUARIO ****
            '**********************************************************************
            Try
                ' The new identifier must exist in TIdentificadores with TLocalizacionId of 1 or
                ' less. If no row matches, the column access throws and the Catch redirects with
                ' error 359 before anything is written.
                strSQL = "Select * From TIdentificadores Where TLocalizacionId<=1 and Identificador=@Identificador"
                cm.CommandTimeout = TimeOutCommand
                cm.CommandText = strSQL
                dr = cm.ExecuteReader()
                dr.Read()
                strSQL = dr("Identificador")
                dr.Close()

            Catch
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=359&ref=" + Me.CIdentificador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
            End Try

            Try
                cm.CommandTimeout = TimeOutCommand
                ' Assigns the new identifier to this user and sets its location to 7. The extra
                ' condition on Identificador keeps one fixed identifier value out of the update.
                cm.CommandText = "Update TIdentificadores set NumProp = @NumUsuario, TLocalizacionId = 7 Where Identificador = @Identificador and Identificador <> '0000000000000000'"
                cm.ExecuteNonQuery()
            Catch
                tra.Rollback()
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=373&ref=" + Me.CIdentificador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
            End Try
            '********************************************************************************************
            '*** DESCARGA EL IDENTIFICADOR DE USUARIO DE LA BASE DE DATOS DEL USUARIO ANTERIOR ****
            '********************************************************************************************
            Try
                cm.CommandTimeout = TimeOutCommand
                ' Releases the previous identifier by clearing NumProp and moving it to the posted
                ' location. It matches on CIdentificadorAnt as it was when the form was first
                ' loaded.
                cm.CommandText = "Update TIdentificadores set NumProp = 0, TLocalizacionId = @Localizacion Where Identificador = @IdentificadorAnt and Identificador <> '0000000000000000'"
                cm.ExecuteNonQuery()
            Catch
                tra.Rollback()
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=374&ref=" + Me.CIdentificadorAnt.Value + "&ref2=" + Me.CLocalizacion.Value + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
            End Try
        End If

        '****************************
        '*** MODIFICA USUARIO *******
        '****************************
        cm.Parameters.AddWithValue("@Nombre", Me.CNombre.Text)
        cm.Parameters.AddWithValue("@SobreNombre", Me.CSobreNombre.Text)
        ' SelectedItem is read directly. This throws if the dropdown has no selected item, and the
        ' exception is not caught here.
        cm.Parameters.AddWithValue("@EstadoOper", Me.CEstadoOper.SelectedItem.Value.ToString)
        cm.Parameters.AddWithValue("@FechaCadMovs", FechaCadMovs)
        cm.Parameters.AddWithValue("@TiposProductos", tProductosAut)
        cm.Parameters.AddWithValue("@TipoPantalla", Me.CTipoPantalla.SelectedItem.Value.ToString)
        cm.Parameters.AddWithValue("@Opciones", Me.COpciones.Text.Trim)
        strSQL = "Set Dateformat dmy Update TUsuarios set " & _
                 " Identificador = @Identificador" & _
                 ", Nombre = @Nombre" & _
                 ", SobreNombre = @SobreNombre" & _
                 ", EstadoOper = @EstadoOper" & _
                 ", FechaCadMovs = @FechaCadMovs" & _
                 ", TiposProductos = @TiposProductos" & _
                 ", TipoPantalla = @TipoPantalla" & _
                 ", Opciones = @Opciones "
        ' Clave is added to the update only when a non-blank key was typed and its encrypted form
        ' differs from the stored value kept in CClaveAnt. Otherwise the existing key is left as
        ' it is.
        If Not (Me.CClave.Text.Trim = "") And Not (encripta.encriptar(Me.CClave.Text) = Me.CClaveAnt.Text) Then
            cm.Parameters.AddWithValue("@Clave", encripta.encriptar(Me.CClave.Text))
            strSQL = strSQL & ", Clave = @Clave "
        End If

        ' "Set Dateformat dmy" at the start of the batch makes SQL Server read the @FechaCadMovs
        ' string as day-month-year.
        strSQL = strSQL & " Where NumUsuario = @NumUsuario"

        cm.CommandTimeout = TimeOutCommand
        cm.CommandText = strSQL
        Try
            cm.ExecuteNonQuery()
        Catch
            tra.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=244&ref=" + Me.CNumUsuario.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
        End Try


        '*********************************************************************
        '*********** BORRAR LOS PRIVILEGIOS *************************
        '*********************************************************************
        Dim cadena1 As String = New String("")
        Dim OpcionesActuales As String = New String("")
        Dim listaOpciones As String = ""

        ' OpcionesAut arrives as a comma-separated list of option codes. An empty post becomes a
        ' zero-length array, which selects the delete-all branch below.
        If Request.Item("OpcionesAut") <> "" Then
            OpcionesNuevas = Split(Request.Item("OpcionesAut"), ",")
        Else
            OpcionesNuevas = Array.CreateInstance(GetType(Integer), 0)
        End If


        strSQL = "Select Opcion From TOpcionesAut Where NumUsuario = @NumUsuario"

        cm.CommandTimeout = TimeOutCommand
        cm.CommandText = strSQL
        dr = cm.ExecuteReader
        While dr.Read()
            OpcionesActuales = OpcionesActuales & dr("Opcion").ToString & ","
        End While
        ' The current options become a string wrapped in commas, for example ",5,7,". The
        ' exact-token search below then can't match 5 inside 15.
        OpcionesActuales = "," & OpcionesActuales
        dr.Close()

        If OpcionesNuevas.Length <> 0 Then
            For lRenglon = 0 To OpcionesNuevas.Length - 1
                cm.Parameters.AddWithValue("@Opcion" & lRenglon, OpcionesNuevas.GetValue(lRenglon).ToString)
                ' Each new option gets its own @OpcionN parameter whether or not it is inserted,
                ' because the Not In list below names all of them. Only options missing from the
                ' current set are inserted.
                If InStr(OpcionesActuales, "," & OpcionesNuevas(lRenglon).ToString & ",") = 0 Then
                    Try
                        cm.CommandTimeout = TimeOutCommand
                        ' The row is copied from the acting user's own grant. An option the acting
                        ' user does not hold inserts nothing, so nobody can receive options beyond
                        ' the editor's own.
                        cm.CommandText = "Insert Into TOpcionesAut Select @NumUsuario, Opcion From TOpcionesAut Where NumUsuario = @NumUsuarioMaster and Opcion = @Opcion" & lRenglon
                        cm.ExecuteNonQuery()
                    Catch
                        tra.Rollback()
                        conn.Close()
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=11900&ref=" + OpcionesNuevas.GetValue(lRenglon).ToString + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
                    End Try
                End If
                ' cadena1 keeps the raw codes for the error message, and listaOpciones keeps the
                ' matching parameter names for the delete.
                If cadena1 <> "" Then cadena1 = cadena1 & ","
                cadena1 = cadena1 & OpcionesNuevas.GetValue(lRenglon).ToString
                If listaOpciones <> "" Then listaOpciones = listaOpciones & ","
                listaOpciones = listaOpciones & "@Opcion" & lRenglon
            Next
        End If


        ' With nothing posted, every grant of the user is deleted.
        If OpcionesNuevas.Length = 0 Then
            Try
                cm.CommandTimeout = TimeOutCommand
                cm.CommandText = "Delete TOpcionesAut Where NumUsuario = @NumUsuario"
                cm.ExecuteNonQuery()
            Catch
                tra.Rollback()
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=211&ref=11&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
            End Try
        Else
            Try
                cm.CommandTimeout = TimeOutCommand
                ' Removes grants not in the posted list. Example: current ",5,7," with posted
                ' "5,9" inserts 9 if the master holds it, then deletes 7, leaving 5 and 9.
                cm.CommandText = "Delete TOpcionesAut Where Opcion Not In (" & listaOpciones & ") and NumUsuario = @NumUsuario"
                cm.ExecuteNonQuery()
            Catch
                tra.Rollback()
                conn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=211&ref=" + cadena1 + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
            End Try
        End If

        dr.Close()
        '*********************************************************************
        '*********** FIN BORRAR LOS PRIVILEGIOS **********
        '*********************************************************************



        '*****************************************
        '**** CODIGO PARA ALTA DE BITACORA *******
        '*****************************************

        Try
            ' The log text is cut to 42 characters of the name. The acting user is written as
            ' NumUsuario and the edited user as NumUsu.
            cm.Parameters.AddWithValue("@Descripcion", "Modif de Usuario: " & Microsoft.VisualBasic.Left(CNombre.Text, 42))
            strSQL = "Insert Into TBitacora (NumUsuario, NumUsu, Descripcion) Values (@NumUsuarioMaster,@NumUsuario,@Descripcion)"
            cm.CommandTimeout = TimeOutCommand
            cm.CommandText = strSQL
            cm.ExecuteNonQuery()
        Catch
            tra.Rollback()
            conn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=Modificar Usuario: " + CNombre.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
        End Try
        '*****************************************
        ' cierra la conexion
        '*****************************************
        Try
            ' Nothing is permanent until this commit. If the commit fails, the code tries a
            ' rollback, and Finally always closes the connection.
            tra.Commit()
        Catch
            tra.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=149&error=" + Codificar.QuitarCambioDeLinea(Err.Description, strSQL))
        Finally
            conn.Close()
            conn = Nothing
        End Try


        Dim tipo As String = Request("tipo")

        ' The Request value is a string compared with the number 3 through late binding, so "3"
        ' takes the first branch. Any other value, or none at all, sets the three session messages
        ' and returns to the user list for option 42.
        Select Case tipo
            Case 3
                Response.Redirect("/privivan/gasolinera/consultas/identificadores/identificadores.aspx")
            Case Else
                Session("mensaje1") = "Modificacion de Usuario"
                Session("mensaje2") = "Nombre: " & CNombre.Text
                Session("mensaje3") = "Nombre Corto: " & CSobreNombre.Text
                Response.Redirect("/privivan/usuarios/listar_usuarios.aspx?opcion=42&idenvalidar=" & Me.idenvalidar.Value & "&NumUsuario=" & Me.CNumUsuario.Text)

        End Select

    End Sub

    ''' <summary>
    ''' Refills CIdentificador by calling ObtenerIdentificador with step 2 and the tokens posted
    ''' with this click. It uses the same arguments as Page_Load's second call.
    ''' </summary>
    Private Sub BtnLeer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLeer.Click
        Try
            CIdentificador.Text = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Request("idenvalidar"), Request("idenvalidar2"), 2)
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
    End Sub
End Class
