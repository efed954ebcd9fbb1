' Lets the user pick the invoice series for the current workstation, then sends them back to the
' page stored in Session("Regresar"). Page_Load refreshes the form-validation identifiers and the
' workstation key in Session("adaptador"). On the first request it calls DoDataBind, which shows
' the station's business name and fills the DatosSeries grid. When exactly one series qualifies,
' DoDataBind chooses it without showing the grid. A grid edit command stores the chosen series,
' and BtnCerrar leaves without choosing one.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Class selecciona_impresora
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere la presente llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '***************************************************************************************************************************************
        '*** Llena los Datos Generales de la Forma ***
        'Calcula los Identificadores Necesarios para validar la Forma y detectar Doble Click
        Try
            ' The identifier is built from the client's remote address, and the next one from the
            ' previous session value and the posted idenvalidar2. Both are copied into the hidden
            ' field so the following post carries them.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), Tipo.PaginaPrincipal)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Obtiene el Id de la Terminal que genero la Compra y lo coloca en Invisible
        Try
            ' The session ID serves as the workstation identifier in every query in DoDataBind.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ' Runs only on the first request. Later queries happen only through paging, which reloads
        ' everything.
        If Not Page.IsPostBack Then Call DoDataBind()
    End Sub

    Protected Sub DoDataBind()
        Dim Conexion As String = Application("Conexion")
        Dim myConnection As SqlConnection = Nothing
        Dim Comando As New SqlCommand
        Dim m_da As SqlDataAdapter = Nothing
        Dim ds As DataSet
        Dim NumEs As Integer
        Dim rc As SqlDataReader = Nothing
        Dim cadena As String = ""
        Try
            myConnection = New SqlConnection(Conexion)
            myConnection.Open()
            Comando.Connection = myConnection
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try
            cadena = "Select NumEs, RazonSocial From TEstaciones " _
                   & "Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
            Comando.CommandTimeout = TimeOutCommand
            Comando.CommandText = cadena
            Comando.Parameters.AddWithValue("@Identificador", Convert.ToString(Session("adaptador")))
            rc = Comando.ExecuteReader()
            ' The Read result is ignored. If no workstation matches, reading NumEs throws and the
            ' catch redirects with err=19.
            rc.Read()
            NumEs = rc("NumEs")
            CRazonSocialES.Text = Trim(rc("RazonSocial"))
            rc.Close()
        Catch
            ' The destination is built first. The reader and connection are then closed, because
            ' Redirect ends the response and nothing after it runs.
            Dim destino As String = Application("PaginaError") + "?back=-1&err=19&ref=" + Session("adaptador") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, cadena)
            If rc IsNot Nothing Then rc.Close()
            If myConnection IsNot Nothing Then myConnection.Close()
            Response.Redirect(destino)
        End Try

        Try
            ' The query keeps either of the workstation's two series, excluding zero or negative
            ' numbers. It accepts a series if it is non-electronic, or if it is electronic,
            ' matches the session flag and its method contains the session method as a substring.
            cadena = "Select NumSerie, Descripcion, NumFacturaSerie, SerieElectronica From TSeriesFact " _
                 & "Where 	(NumSerie = (Select NumSerie1 From TEstacionesTrabajo Where Identificador = @Identificador) or " _
                 & "NumSerie = (Select NumSerie2 From TEstacionesTrabajo Where Identificador = @Identificador))" _
                 & "and NumSerie > 0 and " _
                 & "(SerieElectronica = 0 or (SerieElectronica = @FacturacionElectronica and MetodoFacturacionE like '%' + @MetodoFacturacionE + '%'))"
            m_da = New SqlDataAdapter(cadena, myConnection)
            m_da.SelectCommand.Parameters.AddWithValue("@Identificador", Convert.ToString(Session("adaptador")))
            m_da.SelectCommand.Parameters.AddWithValue("@FacturacionElectronica", Session("FacturacionElectronica").ToString())
            m_da.SelectCommand.Parameters.AddWithValue("@MetodoFacturacionE", Convert.ToString(Session("MetodoFacturacionE")))
            ds = New DataSet
            m_da.Fill(ds, "TSeriesFact")
            DatosSeries.DataSource = ds.Tables("TSeriesFact").DefaultView
            DatosSeries.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, cadena))
        Finally
            ' The connection is closed here on both success and failure, so the grid checks below
            ' run without it.
            myConnection.Close()
            myConnection = Nothing
        End Try
        ' A single qualifying series is chosen automatically. NumSerie2 becomes "-1" here, while a
        ' manual choice sets "1".
        If DatosSeries.Items.Count = 1 Then
            Session("NumSerie1") = DatosSeries.Items.Item(0).Cells(0).Text
            Session("NumSerie2") = "-1"
            If DatosSeries.Items.Item(0).Cells(4).Text = "1" And Session("FacturacionElectronica") = "0" Then
                Session("mensaje1") = "PROGRAMA NO ACTIVADO"
                Session("mensaje2") = "NO SE PUEDEN EFECTUAR"
                Session("mensaje3") = "FACTURAS ELECTRONICAS"
                Session("mensaje4") = ""
                Session("NumSerie1") = ""
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            End If
            Response.Redirect(Session("Regresar"))
        End If
    End Sub

    ''' <summary>
    ''' Changing the page reruns both queries. If only one series then qualifies, DoDataBind
    ''' redirects instead of showing the page.
    ''' </summary>
    Private Sub DatosSeries_PageIndexChanged(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosSeries.PageIndexChanged
        DatosSeries.CurrentPageIndex = e.NewPageIndex
        Call DoDataBind()
    End Sub

    Private Sub DatosSeries_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosSeries.EditCommand
        ' This is a string comparison. For example, "5" passes, while "0" and "-1" fail because
        ' '-' sorts before '0', so the user stays on the page.
        If e.Item.Cells(0).Text > "0" Then
            Session("NumSerie1") = e.Item.Cells(0).Text
            Session("NumSerie2") = "1"
            Response.Redirect(Session("Regresar"))
        End If
    End Sub

    ''' <summary>
    ''' Leaves without changing NumSerie1 or NumSerie2.
    ''' </summary>
    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCerrar.Click
        Response.Redirect("/privivan/selvoto_operacion.aspx")
    End Sub
End Class
