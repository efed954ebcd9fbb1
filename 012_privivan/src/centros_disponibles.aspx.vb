' Builds a page that lists the configured centers and sends the user to a center's sales page. On
' every request, Page_Load refreshes the session identifier, checks permission 13, and redirects
' away unless access is granted. DoDataBind runs only on the first, non-postback load. It fills a
' label with a station number and binds the centers grid. Clicking a grid row sends the user to
' one of two sales pages for that center, chosen by the query value M.
Imports System.Data.SqlClient

Public Class centros_disponibles
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Try
            ' Both session values are rebuilt on each request, before the permission check reads
            ' idenvalidar. Any failure here sends the user to the error page.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application.Item("Conexion"), Session.Item("IDSession"), Session.Item("idenvalidar"), Request.Item("idenvalidar2"), 1)
            Me.idenvalidar.Value = Session.Item("idenvalidar")
        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=1100" & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim Permiso As New ClassSelvoto
        ' The result code picks the branch below: 0 goes to the error page, -1 means no privilege,
        ' 1 grants access and shows the user number, and 2 means the user is suspended. Any other
        ' code falls through without a redirect.
        i = Permiso.Permiso(Application.Item("Conexion"), Session.Item("idenvalidar"), 13)
        If i = 0 Then
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        ElseIf i = -1 Then
            Session.Item("mensaje1") = "Usuario no tiene Privilegios"
            Session.Item("mensaje2") = "Privilegio Denegado: Ventas de Combustibles Manuales"
            Session.Item("mensaje3") = "Opcion: Cargo y Abono a Empresas"
            Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        ElseIf i = 1 Then
            Me.CNumUsuario.Text = Permiso.NumUsuario
        ElseIf i = 2 Then
            Session.Item("mensaje1") = "Usuario Suspendido"
            Session.Item("mensaje2") = "Pongase en Contacto con"
            Session.Item("mensaje3") = "el Administrador del Sistema"
            Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End If

        If Not Page.IsPostBack Then
            ' Binding only on the first load keeps the grid rows in place on postback, so
            ' ItemCommand can still read them.
            DoDataBind()
        End If
    End Sub

    Protected Sub DoDataBind()
        Dim DSDatosE As DataSet
        Dim DatosE As SqlDataAdapter
        Dim Conexion As SqlConnection = Nothing
        Dim cadenaconex As String
        Dim DBConsulta As New SqlCommand
        Dim Sentencia As String
        Dim datareader As SqlDataReader

        cadenaconex = CStr(Application.Item("Conexion"))
        Sentencia = ""

        DatosE = Nothing

        Try
            Conexion = New SqlConnection(cadenaconex)
            Conexion.Open()
            DBConsulta.Connection = Conexion
        Catch
            ' The code below runs only if the connection opened, because Response.Redirect ends
            ' the request here.
            Response.Redirect(Application.Item("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application.Item("BD") & ", Servidor: " & Application.Item("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sentencia = "Select NumEs From TEstaciones Where NumEs > 0 "
            DBConsulta.CommandTimeout = Variables.TimeOutCommand
            DBConsulta.CommandText = Sentencia
            datareader = DBConsulta.ExecuteReader
            ' Only the first row the server returns is read, so the label shows a single station
            ' number even when several match.
            datareader.Read()
            Me.CNumEs.Text = datareader("NumEs")
            datareader.Close()
        Catch ex As Exception
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=ee&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sentencia))
        End Try


        Try
            ' Centers numbered 0 or less and those described as 'BORRADO.' are left out. Siglas is
            ' the abbreviation of each center's company, looked up in a subquery.
            Sentencia = "Select 	NumCentro, Descripcion, IPClientes, Siglas=(Select Siglas From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa) From TCentrosSelvoto Where NumCentro > 0 and Descripcion <> 'BORRADO.' Order By Descripcion"
            DatosE = New SqlDataAdapter(Sentencia, Conexion)
            DSDatosE = New DataSet
            ' Fill and the DataSource line must use the same table name, "TEmpresas", even though
            ' the rows come from TCentrosSelvoto.
            DatosE.Fill(DSDatosE, "TEmpresas")
            Me.DatosEmpresa.DataSource = DSDatosE.Tables("TEmpresas").DefaultView
            DatosEmpresa.DataBind()
        Catch
            Response.Redirect(Application.Item("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Sentencia))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try
        ' If the query returns no rows, the grid stays empty and the title says so.
        If DatosEmpresa.Items.Count = 0 Then
            Titulo.Text = "Ningun Centro Selvoto Configurado"
        End If

    End Sub


    Private Sub DatosEmpresa_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.ItemCommand
        ' When M equals 1, the center sales page opens; any other value opens the ticket-based
        ' sales page. In both cases, the first cell of the clicked row is passed as NumCentro.
        Select Case Request("M")
            Case 1

                Response.Redirect("/privivan/gasolinera/operacion/ventascombustibles/ventas_combustibles_centro_WS.aspx?NumCentro=" & e.Item.Cells(0).Text)

            Case Else

                Response.Redirect("/privivan/gasolinera/operacion/ventascombustibles/ventas_basadas_tickets_centro_WS.aspx?NumCentro=" & e.Item.Cells(0).Text)

        End Select

    End Sub


End Class
