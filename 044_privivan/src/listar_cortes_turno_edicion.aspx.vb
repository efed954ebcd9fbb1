' Lists shift cuts (TCortesTurno rows) within a date range in a paged grid, and lets the user open
' one for editing or open its initial report. Page_Load resolves the session identifier, copies it
' into hidden fields and checks the CorteTurnoE permission, redirecting away on every handled
' result except 1. On the first request it restores the date range and grid page kept in session,
' or sets both dates to today, then calls DoDataBind. DoDataBind looks up the station number for
' the session's workstation, fills the grid and turns one cell of each row into a report link. On
' postbacks the paging, edit and search handlers run after Page_Load and rebind through the same
' method.
Imports System
Imports BunnyBear
Imports BunnyBear.Codificar
Imports BunnyBear.Identificador
Imports ClassSelvoto
Imports Variables
Imports System.Web.UI.WebControls
Imports System.Web.UI.Page
Imports Microsoft.VisualBasic
Imports System.Web.UI
Partial Public Class listar_cortes_turno_edicion
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "
    
    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub
#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Put user code to initialize the page here

        ' OBTENEMOS EL IDENTIFICADOR DE LA SESION
        Buscar_Identificador:
        ' A failure while resolving the identifier sends the user to the error page.
        ' Response.Redirect ends the request there, so no later step runs without an identifier.
        Try
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=1100" + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' OBTENEMOS EL IDENTIFICADOR DE LA SESION

        ' PARA  LA CONEXION CON EL DISPOSITIVO
        Buscar_Dispositivo:
        Try
            ' The adapter key is the same session ID. DoDataBind later uses it to find the
            ' workstation row and its station.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=1100" + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' PARA  LA CONEXION CON EL DISPOSITIVO

        ' VALIDAMOS EL PERMISO DE ENTRADA
        Dim Permiso As New ClassSelvoto
        ' Permiso's results are handled as the cases below. Only 1 lets the page go on, and that
        ' case fills the user labels from the same object.
        Select Case Permiso.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0 ' La base de datos no reconoce el identificador de la session
                Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Edicion Cortes de Turno"
                Session("mensaje3") = "Opcion: Corte de Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = Permiso.SobreNombre
                CNumUsuario.Text = Permiso.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select
        ' VALIDAMOS EL PERMISO DE ENTRADA


        Dim Directorio As String
        Directorio = ""

        ' Postbacks skip this block, so the grid keeps its view state and the handlers below do
        ' any rebinding.
        If Not Page.IsPostBack Then
            ' An unset session value also compares equal to an empty string here. The first visit
            ' in a session therefore takes this branch, storing today as both ends of the range
            ' and page 0 for the grid.
            If Session("FechaInicialCorte") = "" Then
                CFechaInicial.Text = FormatDateTime(Now(), DateFormat.ShortDate) ' Formato de Fecha Corta dd/MM/aaaa)
                CFechaFinal.Text = FormatDateTime(Now(), DateFormat.ShortDate) ' Formato de Fecha Corta dd/MM/aaaa)
                Session("FechaInicialCorte") = CFechaInicial.Text
                Session("FechaFinalCorte") = CFechaFinal.Text
                Session("PaginaCortes") = 0
            Else
                ' Later first-time loads restore the last stored range and grid page. The stored
                ' dates are written only in the branch above, and apart from that initial 0 only
                ' the paging handler changes the stored page.
                CFechaInicial.Text = Session("FechaInicialCorte")
                CFechaFinal.Text = Session("FechaFinalCorte")
                DatosCortes.CurrentPageIndex = Session("PaginaCortes")
            End If
            ' * * * DEFINICION DEL DATAGRID * * * 
            DoDataBind()
            ' * * * DEFINICION DEL DATAGRID * * * 
        End If

    End Sub

    ''' <summary>
    ''' Opens one connection for both queries, first the station number and then the cut list, and
    ''' closes it in the last Finally before rewriting the report links. Each failure redirects to
    ''' the error page with its own err code: 0 for the connection, 19 for the station and -1 for
    ''' the list.
    ''' </summary>
    Protected Sub DoDataBind()
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Dim ComandSQL As New SqlClient.SqlCommand
        Dim Lector As SqlClient.SqlDataReader = Nothing
        Dim AdaptadorDatos As SqlClient.SqlDataAdapter = Nothing
        Dim DataSet As DataSet
        Dim Item As Integer
        Dim SQLQuery As String = ""
        Dim Cadena As String = Application("Conexion")
        Try
            Conexion = New SqlClient.SqlConnection(Cadena)
            Conexion.Open()
            ComandSQL.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, SQLQuery))
        End Try

        Try
            SQLQuery = "Select NumEs  " & _
                       "From TEstaciones " & _
                       "Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
            ComandSQL.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString())
            ComandSQL.CommandTimeout = TimeOutCommand
            ComandSQL.CommandText = SQLQuery
            ' If no workstation matches the identifier, Read finds no row and reading NumEs
            ' throws. The Catch then closes the connection and redirects with err=19 and the
            ' identifier as ref.
            Lector = ComandSQL.ExecuteReader
            Lector.Read()
            CNumEs.Text = Lector("NumEs")
        Catch
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1" + "&err=19" + "&ref=" + Session("adaptador") + "&error=" + QuitarCambioDeLinea(Err.Description, SQLQuery))
        Finally
            If Lector IsNot Nothing Then Lector.Close()
        End Try

        Try
            ' DateFormat dmy makes SQL Server read the day-first text from the date boxes. Each
            ' date is sent as text, so the range runs from 00:00 of the first day to the end of
            ' the last.
            SQLQuery = "Set DateFormat dmy " & _
                       "Select NumCorteTurno, NumDespachador, FechaIni=Convert(Char(16), FechaIni, 20), Fecha=Convert(Char(16), Fecha, 20), " & _
                       "SobreNombre=(Select SobreNombre From TDespachadores Where NumDesp = TCortesTurno.NumDespachador), " & _
                       "Nombre=(Select Nombre From TDespachadores Where NumDesp = TCortesTurno.NumDespachador) " & _
                       "From TCortesTurno " & _
                       "Where Fecha >= @FechaInicial + ' 00:00' and Fecha < DateAdd(day, 1, @FechaFinal) " & _
                       "Order By Fecha desc, Nombre"
            ' The adapter reuses the open connection. The DataTable is named TDespachadores,
            ' though its rows come from TCortesTurno, and the binding below looks it up by that
            ' same name.
            AdaptadorDatos = New SqlClient.SqlDataAdapter(SQLQuery, Conexion)
            ' Both dates are passed as the text in the boxes, so a value SQL Server cannot read as
            ' dmy raises an error that lands in this Catch.
            AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@FechaInicial", CFechaInicial.Text)
            AdaptadorDatos.SelectCommand.Parameters.AddWithValue("@FechaFinal", CFechaFinal.Text)
            DataSet = New DataSet
            AdaptadorDatos.Fill(DataSet, "TDespachadores")

            ' Se especifica el origen de datos del control DataGrid
            DatosCortes.DataSource = DataSet.Tables("TDespachadores").DefaultView()

            ' Se realiza el enlace de los datos definidos
            DatosCortes.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2" + "&err=-1" + "&error=" + QuitarCambioDeLinea(Err.Description, SQLQuery))
        Finally
            ' Closing here, before the link loop, is fine because the loop reads only grid cells
            ' and CNumEs.
            Conexion.Close()
            Conexion = Nothing
        End Try
       
        ' Items holds only the rows of the current grid page, so the links are rebuilt on every
        ' bind. Cell 6 becomes an RI anchor that opens reporte_inicial_ed.asp in a popup. It
        ' passes the station number plus the texts of cells 1, 4 and 5 as Despachadores,
        ' FechaInicial and FechaFinal.
        For Item = 0 To DatosCortes.Items.Count - 1
            DatosCortes.Items(Item).Cells(6).Text = "<a onclick=""window.open('/privivan/gasolinera/administracion/corteturno/reporte_inicial_ed.asp?NumEs=" & _
                                                    CNumEs.Text & "&Despachadores=" & DatosCortes.Items(Item).Cells(1).Text & _
                                                    "&FechaInicial=" & DatosCortes.Items(Item).Cells(4).Text & _
                                                    "&FechaFinal=" & DatosCortes.Items(Item).Cells(5).Text & _
                                                    "','ReporteCorteInicial','resizable=no,width=1023,height=690,left=0,top=0');"" href=""#"">RI</a>"
        Next
    End Sub

    ''' <summary>
    ''' Stores the new page in session as well as on the grid, so a later first visit reopens that
    ''' page. It then rebinds with the dates currently in the boxes.
    ''' </summary>
    Private Sub DatosCortes_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosCortes.PageIndexChanged

        DatosCortes.CurrentPageIndex = e.NewPageIndex
        Session("PaginaCortes") = e.NewPageIndex
        DoDataBind()

    End Sub

    ''' <summary>
    ''' The check compares text, not numbers: "12" &gt; "0" passes, while an empty cell or "0" does
    ''' not, and then no redirect happens. The edit page receives the cut number from cell 0 and the
    ''' dispatcher number from cell 1.
    ''' </summary>
    Private Sub DatosCortes_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosCortes.EditCommand

        If e.Item.Cells(0).Text > "0" Then
            Response.Redirect("/privivan/gasolinera/administracion/corteturno/ed_corte_turno.aspx?NumCorteTurno=" & e.Item.Cells(0).Text & _
                                                                                                "&NumDespachador=" & e.Item.Cells(1).Text)
        End If

    End Sub

    ''' <summary>
    ''' Passes the current identifier from the hidden field to alta_despachador.aspx in the query
    ''' string.
    ''' </summary>
    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/despachadores/alta_despachador.aspx?idenvalidar=" & idenvalidar.Value)
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        ' Rebinds with the dates now in the boxes from the first grid page; the session range
        ' and page are not updated here.
        DatosCortes.CurrentPageIndex = 0
        DoDataBind()
    End Sub

End Class
