' Starts a work shift at the current work station. Page_Load checks the session identifier and the
' CorteTurnoE permission. On the first load it reads the station number, the attendant's name and
' the station's DespachoPorZonas flag. When that flag is 0, every number in the comma-separated
' NumDespachador request value gets a TCortesTurno row and EstadoOper = 1 at once, and the page
' redirects. Otherwise DoDataBindSelvoto draws up to ten of the station's zones as images across
' the labels Zonas1 to Zonas5, and BtnIniciarTurno_Click assigns the chosen zones in one
' transaction. The text boxes keep CNumEs, CNumDespachador and the paging values across postbacks,
' because the lookups run only on the first load.
Imports System.Data
Imports System.Data.SqlClient

Imports System.Web.UI

Public Class iniciar_turno
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Written in Page_Load with the identifier that ObtenerIdentificador returns, so the rendered
    ''' page carries it.
    ''' </summary>
    Protected WithEvents idenvalidar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents idenvalidar2 As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Holds the session's IDSession value, which also serves as the key used to find this
    ''' station's row in TEstacionesTrabajo.
    ''' </summary>
    Protected WithEvents adaptador As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents opcion As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Titulo As System.Web.UI.WebControls.Label
    Protected WithEvents CNumDespachador As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumEs As System.Web.UI.WebControls.TextBox
    Protected WithEvents CNumUsuario As System.Web.UI.WebControls.TextBox
    Protected WithEvents LUsuario As System.Web.UI.WebControls.Label
    Protected WithEvents CNumZonaGasolinera As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Zone number of the eleventh row found by the last DoDataBindSelvoto call;
    ''' BtnMasPosiciones_Click copies it into ZonaPendiente to show the next batch.
    ''' </summary>
    Protected WithEvents ZonaPendienteAux As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Lowest NumZonaGasolinera that DoDataBindSelvoto lists; its text is sent as an Int parameter,
    ''' so it must hold a number when that method runs.
    ''' </summary>
    Protected WithEvents ZonaPendiente As System.Web.UI.WebControls.TextBox
    Protected WithEvents ZonaExhibidor As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Comma-separated zone numbers posted back as the selection; DoDataBindSelvoto marks these as
    ''' selected and BtnIniciarTurno_Click assigns all of them.
    ''' </summary>
    Protected WithEvents Zonas As System.Web.UI.WebControls.TextBox
    Protected WithEvents LNombre As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Zonas1 to Zonas5 receive raw HTML table markup, one label per display column, built row by
    ''' row in DoDataBindSelvoto.
    ''' </summary>
    Protected WithEvents Zonas1 As System.Web.UI.WebControls.Label
    Protected WithEvents Zonas2 As System.Web.UI.WebControls.Label
    Protected WithEvents Zonas3 As System.Web.UI.WebControls.Label
    Protected WithEvents Zonas4 As System.Web.UI.WebControls.Label
    Protected WithEvents Zonas5 As System.Web.UI.WebControls.Label
    Protected WithEvents BtnIniciarTurno As System.Web.UI.WebControls.Button
    Protected WithEvents BtnMasPosiciones As System.Web.UI.WebControls.Button
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs the security and permission checks on every request, including postbacks. The database
    ''' loading below runs only on the first GET. Each Response.Redirect ends the request, so a
    ''' failed check stops all later steps.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '------------------------------------------
        'Revisar Seguridad
        '------------------------------------------

        Try
            ' Any exception from either identifier call sends the user to the error page with
            ' err=1100 and the error text stripped of line breaks.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The stored session identifier and the posted idenvalidar2 value are passed in
            ' together, and the result replaces Session("idenvalidar").
            Session("idenvalidar") = Identificador.ObtenerIdentificador( _
            Application("Conexion"), _
            Session("IDSession"), _
            Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        '------------------------------------------
        'Revisar el Adaptador por seguridad
        '------------------------------------------

        Try

            ' The adaptador value is simply IDSession; the station lookup below depends on it
            ' matching TEstacionesTrabajo.Identificador.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        '------------------------------------------
        'Revisar los permisos del usuario
        '------------------------------------------ 

        Dim ClaseSelvoto As New ClassSelvoto
        ' Stays empty on postbacks; only the first-load branch sets and tests it.
        Dim DespachoPorZonas As String = ""
        ' Permiso returns a status code for the CorteTurnoE permission; only case 1 lets the page
        ' continue, and it also fills SobreNombre and NumUsuario on the ClassSelvoto instance.
        Select Case ClaseSelvoto.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0

                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))

            ' For -1 and 2, the three session messages are shown by selvoto_operacion.aspx after
            ' the redirect.
            Case -1

                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Iniciar Turno Despachador"
                Session("mensaje3") = "Opcion: Corte Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")

            ' Only in this case does the page continue, showing the user's nickname and number.
            Case 1

                LUsuario.Text = ClaseSelvoto.SobreNombre
                CNumUsuario.Text = CStr(ClaseSelvoto.NumUsuario)

            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")

        End Select


        'Cargar informacion 

        If Not Page.IsPostBack Then
            ' May hold one attendant number or a comma-separated list; the list form is used only
            ' when the station does not dispatch by zones.
            CNumDespachador.Text = Request("NumDespachador")
            '------------------------------------------ 
            'Declarar conexiones
            '------------------------------------------ 
            Dim Comm As New SqlCommand
            Dim Conn As SqlConnection = Nothing
            Dim Reader As SqlDataReader = Nothing
            Dim Sql As String

            Dim sConexion As String = Application("Conexion")
            Sql = ""

            '------------------------------------------ 
            'abrir la conexion
            '------------------------------------------ 
            Try
                Conn = New SqlConnection(sConexion)
                Conn.Open()
                Comm.Connection = Conn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0")
            End Try

            '------------------------------------------
            'Cargar Numero de Estacion
            '------------------------------------------ 
            Try
                ' Reads the station number of the work station tied to this session; a missing row
                ' makes Reader("NumEs") throw, which leads to err=19.
                Sql = "Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador"
                Comm.Parameters.Clear()
                Comm.Parameters.AddWithValue("@Identificador", adaptador.Value.ToString())
                Comm.CommandTimeout = Variables.TimeOutCommand
                Comm.CommandText = Sql
                Reader = Comm.ExecuteReader()
                ' Read's result is not checked, so an empty result surfaces as an exception when
                ' the column is read.
                Reader.Read()
                CNumEs.Text = CStr(Reader("NumEs"))
                Reader.Close()
            Catch
                Conn.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
            End Try

            '------------------------------------------ 
            'Cargar Nombre de Despachador
            '------------------------------------------ 
            Try
                ' When CNumDespachador holds a list or no row exists, the conversion or read
                ' fails; the empty Catch ignores it and LNombre keeps its previous text.
                Sql = "Select Nombre From TDespachadores Where NumDesp = @NumDesp"
                Comm.Parameters.Clear()
                Comm.Parameters.Add("@NumDesp", SqlDbType.Int).Value = CNumDespachador.Text
                Comm.CommandTimeout = Variables.TimeOutCommand
                Comm.CommandText = Sql
                Reader = Comm.ExecuteReader()
                Reader.Read()
                LNombre.Text = CStr(Reader("Nombre"))
                Reader.Close()
            Catch
            End Try

            '------------------------------------------
            ' Cargar si le estacion esta configurada para despachar todas las zonas
            '------------------------------------------ 

            Try
                ' Reads the station's DespachoPorZonas flag; 0 means the whole station is served
                ' without choosing zones.
                Sql = "Select DespachoPorZonas From TEstaciones Where NumEs = @NumEs"
                Comm.Parameters.Clear()
                Comm.Parameters.Add("@NumEs", SqlDbType.Int).Value = CNumEs.Text
                Comm.CommandTimeout = Variables.TimeOutCommand
                Comm.CommandText = Sql
                Reader = Comm.ExecuteReader()
                Reader.Read()
                DespachoPorZonas = CStr(Reader("DespachoPorZonas"))
                Reader.Close()

                'si desapacha toda la gasolinera
                If CInt(DespachoPorZonas) = 0 Then
                    ' Example: NumDespachador "4,7" gives two iterations, each inserting a
                    ' TCortesTurno row for the station and setting EstadoOper = 1 for that
                    ' attendant. No transaction is used, so rows written before a failure stay.
                    Dim Despachadores As Array
                    Dim i As Integer

                    'recorrer la lista de despachadores
                    Despachadores = Split(CNumDespachador.Text, ",", -1)
                    For i = 0 To UBound(Despachadores)

                        ' One batch holds two statements: the insert of the shift row and the
                        ' update of the attendant's EstadoOper, both using the same
                        ' @NumDespachador parameter.
                        Sql = "Insert Into TCortesTurno (NumEs, Descripcion, NumDespachador) Values (@NumEs, '', @NumDespachador) Update TDespachadores Set EstadoOper = 1 Where NumDesp = @NumDespachador"
                        Comm.Parameters.Clear()
                        Comm.Parameters.Add("@NumEs", SqlDbType.Int).Value = CNumEs.Text
                        Comm.Parameters.Add("@NumDespachador", SqlDbType.Int).Value = Despachadores(i).ToString
                        Comm.CommandTimeout = Variables.TimeOutCommand
                        Comm.CommandText = Sql
                        Comm.ExecuteNonQuery()

                    Next

                    ' These messages are read by selvoto_operacion.aspx after the redirect that
                    ' follows this block.
                    Session("mensaje") = "1"
                    Session("mensaje1") = "Inicio de Turno"
                    Session("mensaje2") = "se han enviado a despachar"
                    Session("mensaje3") = "los despachadores seleccionados"
                End If
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&Error=" & Err.Description & "&Sql=" & Sql)
            Finally
                ' Runs after success or failure, so the connection opened above is released before
                ' the redirect or before DoDataBindSelvoto opens its own.
                Conn.Close()
                Conn = Nothing
            End Try

            'saltar ala pagina de inicio de selvoto: seleciona estacion
            If CInt(DespachoPorZonas) = "0" Then
                ' Stations with DespachoPorZonas 0 never reach the zone display; the attendants
                ' were already sent out in the loop above.
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            End If
            ' A ZonaPendiente request value lets the caller start the list at a given zone;
            ' otherwise the text box keeps its value from the markup.
            If Request("ZonaPendiente") <> "" Then
                ZonaPendiente.Text = Request("ZonaPendiente")
            End If

            'Cargar las zonas de la gasolinera
            DoDataBindSelvoto()

        End If

    End Sub

    ''' <summary>
    ''' Redraws the zone grid and is called from both Page_Load and BtnMasPosiciones_Click. It opens
    ''' its own connection, refuses an attendant who already holds a zone, then builds the five
    ''' column labels from the station's zones, beginning at ZonaPendiente.
    ''' </summary>
    Protected Sub DoDataBindSelvoto()

        Dim ArrayZona As Array
        Dim ArrayExhibidor As Array
        Dim x As Integer
        Dim Linea As Integer

        '------------------------------------------ 
        'Declarar conexiones
        '------------------------------------------ 
        Dim Comm As New SqlCommand
        Dim Conn As SqlConnection = Nothing
        Dim Reader As SqlDataReader = Nothing
        Dim Sql As String
        Dim sConexion As String = Application("Conexion")
        Dim Columna As Integer = 1
        ' Columnas is set again when an eleventh row appears but is never read in this method.
        Dim Columnas = 2
        Sql = ""


        '------------------------------------------ 
        'abrir la conexion
        '------------------------------------------ 
        Try
            Conn = New SqlConnection(sConexion)
            Conn.Open()
            Comm.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0")
        End Try

        '------------------------------------------ 
        'Revisar si el despachador ya esta asignado a una zona de gasolinera
        '------------------------------------------ 
        Try
            ' Checks whether this attendant already holds a zone. NumZonaGasolinera greater than 0
            ' sends the user to the error page with the message in ref.
            Sql = "Select NumZonaGasolinera From TDespachadores Where NumDesp = @NumDesp"
            Comm.Parameters.Clear()
            Comm.Parameters.Add("@NumDesp", SqlDbType.Int).Value = CNumDespachador.Text
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Reader = Comm.ExecuteReader()
            Reader.Read()
            If CInt(Reader("NumZonaGasolinera")) > 0 Then
                Reader.Close()
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&ref=Este Despachador ya esta Asignado a una Zona de Gasolinera")
            Else
                Reader.Close()
            End If
        Catch
            Conn.Close()
            ' Closes the connection and passes the exception on to the caller. That also happens
            ' when the Response.Redirect above ends the request by throwing.
            Throw
        End Try

        ' Each column opens its own table here and is closed after the loop, even when the query
        ' fails and redirects.
        Zonas1.Text = "<table>"
        Zonas2.Text = "<table>"
        Zonas3.Text = "<table>"
        Zonas4.Text = "<table>"
        Zonas5.Text = "<table>"

        Try
            Dim Nombre As String
            '------------------------------------------ 
            'leer informacion de zonas de la estacion de trabajo
            '------------------------------------------ 
            Sql = "Select Despachador = isnull((Select SobreNombre From TDespachadores Where NumZonaGasolinera = TZonasGasolinera.NumZonaGasolinera), 0), *, NumExhibidorProductos  From TZonasGasolinera Where NumEs = @NumEs and NumZonaGasolinera >= @ZonaPendiente Order By NumZonaGasolinera"
            ' Despachador is the SobreNombre of the attendant holding the zone, or 0 when none
            ' does. Rows come in zone order starting at ZonaPendiente.
            Comm.Parameters.Clear()
            Comm.Parameters.Add("@NumEs", SqlDbType.Int).Value = CNumEs.Text
            Comm.Parameters.Add("@ZonaPendiente", SqlDbType.Int).Value = ZonaPendiente.Text
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Reader = Comm.ExecuteReader()
            ' Example with zones 1 to 14 and ZonaPendiente 0: rows 1 to 10 are drawn. Row 11
            ' stores zone 11 in ZonaPendienteAux and shows BtnMasPosiciones. Rows 12 to 14 fall
            ' into the empty ElseIf branch and are skipped.
            While (Reader.Read())
                Nombre = ""
                'se utiliza para controlar la cantidad de zonas que se muestran en pantalla
                Linea += 1
                If Linea = 11 Then
                    ZonaPendienteAux.Text = Reader("NumZonaGasolinera").ToString
                    BtnMasPosiciones.Visible = True
                    Columnas = 1
                ElseIf Linea > 10 Then
                Else
                    ' A Despachador value of "0" means the zone is free and is drawn as a
                    ' clickable image; taken zones are drawn without a link.
                    If Trim(Reader("Despachador")) = "0" Then

                        ' Zones with NumExhibidorProductos above 0 use the exhibitor images. There
                        ' are three states: exhibitor selected, selected but not first in
                        ' ZonaExhibidor, and not selected.
                        If CInt(Reader("NumExhibidorProductos")) > 0 Then

                            'buscar si hay una zona seleccionada  
                            ArrayZona = Split(Zonas.Text, ",")
                            ' Both sides are trimmed, so spaces around the commas in Zonas do not
                            ' prevent a match.
                            For x = 0 To ArrayZona.Length - 1
                                If Trim(ArrayZona(x)) = Trim(Reader("NumZonaGasolinera")) Then

                                    'zona exhibidor seleccionada
                                    ArrayExhibidor = Split(ZonaExhibidor.Text, ",")
                                    ' Only the first entry of ZonaExhibidor counts as the chosen
                                    ' exhibitor zone, matching how BtnIniciarTurno_Click picks
                                    ' CNumZonaGasolinera.
                                    If Trim(ArrayExhibidor(0)) = Trim(Reader("NumZonaGasolinera")) Then

                                        ' The onclick calls the page's proceso script with the
                                        ' image element named Zona plus the zone number and with
                                        ' the number itself. The description is HTML-encoded; the
                                        ' zone number is inserted as is.
                                        Nombre = "<a onclick=""proceso(document.forma.Zona" & Reader("NumZonaGasolinera").ToString & ", '" & Reader("NumZonaGasolinera").ToString & "')""><IMG id='Zona" & Reader("NumZonaGasolinera").ToString & "' src='/privivan/design/turnos/Zona_Exhibidor_Sel1.gif' name='Zona" & Reader("NumZonaGasolinera").ToString & "'></a><b><br />" & Server.HtmlEncode(Reader("Descripcion").ToString())

                                        'zona exhibidor no seleccionada
                                    Else

                                        Nombre = "<a onclick=""proceso(document.forma.Zona" & Reader("NumZonaGasolinera").ToString & ", '" & Reader("NumZonaGasolinera").ToString & "')""><IMG id='Zona" & Reader("NumZonaGasolinera").ToString & "' src='/privivan/design/turnos/Zona_ExhibidorSell1.gif' name='Zona" & Reader("NumZonaGasolinera").ToString & "'></a><b><br />" & Server.HtmlEncode(Reader("Descripcion").ToString())

                                    End If

                                End If
                            Next

                            'zona de exhibidor normal
                            If Nombre = "" Then
                                ' Used when the exhibitor zone is not in the Zonas selection.
                                Nombre = "<a onclick=""proceso(document.forma.Zona" & Reader("NumZonaGasolinera").ToString & ", '" & Reader("NumZonaGasolinera").ToString & "')""><IMG id='Zona" & Reader("NumZonaGasolinera").ToString & "' src='/privivan/design/turnos/Zona_Exhibidor1.gif' name='Zona" & Reader("NumZonaGasolinera").ToString & "'></a><b><br />" & Server.HtmlEncode(Reader("Descripcion").ToString())
                            End If
                        Else


                            'zona de trabaja libre
                            'buscar si hay una zona seleccionada  
                            ArrayZona = Split(Zonas.Text, ",")
                            For x = 0 To ArrayZona.Length - 1
                                If Trim(ArrayZona(x)) = Trim(Reader("NumZonaGasolinera")) Then
                                    ' Free ordinary zone that appears in the Zonas selection.
                                    Nombre = "<a onclick=""proceso(document.forma.Zona" & Reader("NumZonaGasolinera").ToString & ", '" & Reader("NumZonaGasolinera").ToString & "')""><IMG id='Zona" & Reader("NumZonaGasolinera").ToString & "' src='/privivan/design/turnos/ZonaSel1.gif' name='Zona" & Reader("NumZonaGasolinera").ToString & "'></a><b><br />" & Server.HtmlEncode(Reader("Descripcion").ToString())
                                End If
                            Next

                            'mostrar sin seleccionar
                            If Nombre = "" Then
                                ' Free ordinary zone not in the selection.
                                Nombre = "<a onclick=""proceso(document.forma.Zona" & Reader("NumZonaGasolinera").ToString & ", '" & Reader("NumZonaGasolinera").ToString & "')""><IMG id='Zona" & Reader("NumZonaGasolinera").ToString & "' src='/privivan/design/turnos/Zona1.gif' name='Zona" & Reader("NumZonaGasolinera").ToString & "'></a><b><br />" & Server.HtmlEncode(Reader("Descripcion").ToString())
                            End If

                        End If
                    Else
                        ' Taken zone: the image has no link, and the holder's nickname is
                        ' HTML-encoded under the description.
                        Nombre = "<IMG id='Zona" & Reader("NumZonaGasolinera").ToString & "' src='/privivan/design/turnos/Zona2.GIF' name='Zona" & Reader("NumZonaGasolinera").ToString & "'>" & "<b><br />" & Server.HtmlEncode(Reader("Descripcion").ToString()) & "<br />" & Server.HtmlEncode(Reader("Despachador").ToString()) & "</b>"
                    End If
                    ' Drawn rows go to the columns in turn: rows 1 and 6 go to Zonas1, rows 2 and
                    ' 7 to Zonas2, and so on, so ten rows give two per column.
                    Select Case Columna
                        Case 1
                            Zonas1.Text = Zonas1.Text & "<tr><td valign=top align=center height='250'>" & Nombre & "</td></tr>"
                            Columna = 2
                        Case 2
                            Zonas2.Text = Zonas2.Text & "<tr><td valign=top align=center height='250'>" & Nombre & "</td></tr>"
                            Columna = 3
                        Case 3
                            Zonas3.Text = Zonas3.Text & "<tr><td valign=top align=center height='250'>" & Nombre & "</td></tr>"
                            Columna = 4
                        Case 4
                            Zonas4.Text = Zonas4.Text & "<tr><td valign=top align=center height='250'>" & Nombre & "</td></tr>"
                            Columna = 5
                        Case 5
                            Zonas5.Text = Zonas5.Text & "<tr><td valign=top align=center height='250'>" & Nombre & "</td></tr>"
                            Columna = 1
                    End Select
                End If
            End While

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&Error=" & Err.Description & "&Sql=" & Sql)
        Finally
            Conn.Close()
            Conn = Nothing
        End Try


        ' The tables are closed after the Try, so each label gets its closing tag whether or not
        ' the loop completed.
        Zonas1.Text = Zonas1.Text & "</table>"
        Zonas2.Text = Zonas2.Text & "</table>"
        Zonas3.Text = Zonas3.Text & "</table>"
        Zonas4.Text = Zonas4.Text & "</table>"
        Zonas5.Text = Zonas5.Text & "</table>"

    End Sub

    ''' <summary>
    ''' Assigns the selected zones to the attendant and starts the shift. The zone updates, the
    ''' attendant update and the TCortesTurno insert share one transaction. Every step that fails
    ''' rolls back, closes the connection and redirects, which ends the request before later steps.
    ''' </summary>
    Private Sub BtnIniciarTurno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIniciarTurno.Click
        Dim ArrayZona As Array

        '------------------------------------------ 
        'Declarar conexiones
        '------------------------------------------ 
        Dim Comm As New SqlCommand
        Dim Conn As SqlConnection = Nothing
        Dim Reader As SqlDataReader = Nothing
        Dim Sql As String
        Dim sConexion As String = Application("Conexion")
        Dim trans As SqlTransaction = Nothing
        Sql = ""

        '------------------------------------------ 
        'revisar si se selecciono zona de exhibidor
        '------------------------------------------ 
        ArrayZona = Split(ZonaExhibidor.Text, ",")
        ' The attendant's own zone is the first ZonaExhibidor entry. If that is empty, the first
        ' entry of Zonas is used instead. For example, ZonaExhibidor "" and Zonas "3,5" give 3.
        CNumZonaGasolinera.Text = ArrayZona(0)


        If CNumZonaGasolinera.Text = "" Then
            ArrayZona = Split(Zonas.Text, ",")
            CNumZonaGasolinera.Text = ArrayZona(0)
        End If

        '------------------------------------------ 
        'abrir la conexion
        '------------------------------------------ 
        Try
            Conn = New SqlConnection(sConexion)
            Conn.Open()
            ' All writes below are made on this transaction and become permanent only at Commit.
            trans = Conn.BeginTransaction()
            Comm.Connection = Conn
            Comm.Transaction = trans

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0")
        End Try

        '------------------------------------------ 
        'marcar zonas de gasolinera como usadas
        '------------------------------------------
        Try
            ' One parameter is built per zone so the IN list stays parameterized. For example,
            ' Zonas "3,5" gives "in (@Zona0, @Zona1)" with values 3 and 5. Each entry must convert
            ' to Int, or the update fails and rolls back.
            Dim ListaZonas() As String = Split(Zonas.Text, ",")
            Dim ParametrosZonas As String = ""
            Comm.Parameters.Clear()
            For z As Integer = 0 To ListaZonas.Length - 1
                If z > 0 Then ParametrosZonas &= ", "
                ParametrosZonas &= "@Zona" & z
                Comm.Parameters.Add("@Zona" & z, SqlDbType.Int).Value = ListaZonas(z)
            Next
            Sql = "Update TZonasGasolinera Set NumDespachador = @NumDespachador Where NumZonaGasolinera in (" & ParametrosZonas & ")"
            Comm.Parameters.Add("@NumDespachador", SqlDbType.Int).Value = CNumDespachador.Text
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Comm.ExecuteNonQuery()
        Catch
            trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Err.Description & "&Sql=" & Sql)
        End Try

        '------------------------------------------ 
        'marcar zonas de despachado como usadas
        '------------------------------------------ 
        Try
            ' Records on the attendant which zone he holds. DoDataBindSelvoto checks this value to
            ' refuse a second assignment.
            Sql = "Update TDespachadores Set NumZonaGasolinera = @NumZonaGasolinera Where NumDesp = @NumDesp"
            Comm.Parameters.Clear()
            Comm.Parameters.Add("@NumZonaGasolinera", SqlDbType.Int).Value = CNumZonaGasolinera.Text
            Comm.Parameters.Add("@NumDesp", SqlDbType.Int).Value = CNumDespachador.Text
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Comm.ExecuteNonQuery()
        Catch
            trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Err.Description & "&Sql=" & Sql)
        End Try

        '------------------------------------------ 
        'enviar a despachar
        '------------------------------------------ 
        Try
            ' Same two-statement batch as the first-load loop, now inside the transaction and for
            ' the single attendant in CNumDespachador.
            Sql = "Insert Into TCortesTurno (NumEs, Descripcion, NumDespachador) Values (@NumEs, '', @NumDespachador) Update TDespachadores Set EstadoOper = 1 Where NumDesp = @NumDespachador"
            Comm.Parameters.Clear()
            Comm.Parameters.Add("@NumEs", SqlDbType.Int).Value = CNumEs.Text
            Comm.Parameters.Add("@NumDespachador", SqlDbType.Int).Value = CNumDespachador.Text
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = Sql
            Comm.ExecuteNonQuery()
        Catch
            trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        '------------------------------------------
        'obtener numero de ultimo identity
        '------------------------------------------
        Dim Folio As Integer
        ' Reuses the command with the transaction still attached and its parameters unchanged;
        ' @@IDENTITY gives the most recent identity value produced on this connection.
        Try
            Comm.CommandTimeout = Variables.TimeOutCommand
            Comm.CommandText = "Select @@IDENTITY as ident"
            Reader = Comm.ExecuteReader()
            Reader.Read()
            Folio = CInt(Reader("ident"))
            Reader.Close()
        Catch
            trans.Rollback()
            Conn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        '------------------------------------------ 
        'termimar transacion
        '------------------------------------------
        Try
            ' Commit makes all three writes permanent together; a failure here rolls back and
            ' redirects before the messages are set.
            trans.Commit()
        Catch
            trans.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Err.Description & "&Sql=" & Sql)
        Finally
            Conn.Close()
            Conn = Nothing
        End Try

        ' The Finally always closes the connection; once the commit succeeds, the confirmation
        ' messages are set and the page redirects to the attendant list.
        Session("mensaje") = "1"
        Session("mensaje1") = "Inicio de Turno"
        Session("mensaje2") = "El Despachador " & LNombre.Text
        Session("mensaje3") = "a sido enviado a despachar"
        ' The session messages set just above carry the attendant's name to the next page.
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/listar_despachadores_iniciar_corte.aspx")
    End Sub

    '------------------------------------------ 
    'botones de mas posiciones
    '------------------------------------------ 
    Private Sub BtnMasPosiciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMasPosiciones.Click
        ' Example: the first page stored 11 in ZonaPendienteAux, so the first click sets
        ' ZonaPendiente to 11. With fewer than eleven zones on that page, ZonaPendienteAux stays
        ' 11, so the next click finds them equal and resets the list to start from zone 0.
        If ZonaPendiente.Text = ZonaPendienteAux.Text Then
            ZonaPendiente.Text = "0"
        Else
            ZonaPendiente.Text = ZonaPendienteAux.Text
        End If
        ' Rebuilds the grid with the new starting zone; Page_Load skips its loading on this
        ' postback.
        DoDataBindSelvoto()
    End Sub


End Class
