Imports System.Data.SqlClient

Public Class movil_depto
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Filled on first load with the departments of the session's company, showing Descripcion and
    ''' submitting NumDepto; BtnAceptar_Click reads its posted value by name.
    ''' </summary>
    Protected WithEvents CDepto As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CCodAccesoRemDepto As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator2 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents NumEs As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BtnAceptar As System.Web.UI.WebControls.ImageButton
    Protected WithEvents forma As System.Web.UI.HtmlControls.HtmlForm

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CÓDIGO DE USUARIO AQUÍ
        'No introduzca ningún código de usuario con el método InitializeComponent.
        InitializeComponent()
    End Sub
#End Region

    ''' <summary>
    ''' The list is bound only on the first request; postbacks from BtnAceptar skip this block and
    ''' leave the list unbound here.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        'Introducir aquí el Código de Usuario para inicializar la página
        Dim Tabla As DataSet
        Dim ConexionA As SqlConnection
        Dim Adaptador As SqlDataAdapter

        Dim Query As String
        Query = ""

        'Si es la primera vez que carga la página
        If Not Page.IsPostBack Then
            ConexionA = Nothing
            Adaptador = Nothing

            Dim Conexion As String

            ' The same Application("Conexion") connection string is later passed to
            ' Remoto.ValidarDepto.
            Conexion = CType(Application("Conexion"), String)

            Try
                ConexionA = New SqlConnection(Conexion)
                ConexionA.Open()
            Catch
                ' If the connection cannot be opened, the user is sent to the error page with the
                ' database, server and error text in the query string, after the text goes through
                ' Codificar.QuitarCambioDeLinea.
                Response.Redirect(CType(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""), String))
            End Try

            Try
                Query = "Select * From TDeptos Where NumEmpresa = @NumEmpresa"

                Adaptador = New SqlDataAdapter(Query, ConexionA)
                ' If Session("Empresa_Remoto") is Nothing, ToString throws here; the Catch below
                ' then redirects with err=20.
                Adaptador.SelectCommand.Parameters.AddWithValue("@NumEmpresa", Session("Empresa_Remoto").ToString)
                Tabla = New DataSet()

                Adaptador.Fill(Tabla, "TDeptos")

                CDepto.DataTextField = "Descripcion"
                CDepto.DataValueField = "NumDepto"
                CDepto.DataSource = Tabla.Tables("TDeptos").DefaultView
                CDepto.DataBind()

            Catch
                Response.Redirect(CType(Application("PaginaError") + "?back=-2&err=20&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Query), String))
            Finally
                ' Runs whether or not the fill succeeded, so the connection is closed on both
                ' paths.
                ConexionA.Close()
                ConexionA = Nothing
            End Try
        End If
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles BtnAceptar.Click
        Dim Remoto_ As New Remoto

        ' The department and access code are read from the raw posted form by control name, not
        ' through the control properties.
        Session("Depto_Remoto") = Remoto_.ValidarDepto(CType(Application("Conexion"), String), Request("CDepto"), Request("CCodAccesoRemDepto"))

        ' Only a positive result redirects to the page stored in Session("Action"); otherwise the
        ' page is simply shown again.
        If Session("Depto_Remoto") > 0 Then
            Response.Redirect(CType(Session("Action"), String))
        End If

    End Sub
End Class
