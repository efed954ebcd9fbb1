' Shows one centro's details read-only, after checking that the current user may view centros.
' Every request, postbacks included, first refreshes the session's validation identifier and then
' checks the permission result, and either can redirect away before anything else runs. Only on
' the first load is the centro row read by the NumCentro request value and shown, and each field
' is HTML-encoded before display. The cancel button returns to the centro listing.
Imports System
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Web.UI.WebControls

Partial Public Class consulta_centro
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
		Try
			'INICIO--------------------Cadena LID--------------------
			Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
               ' The new identifier is built from the connection, the session ID, the previous
               ' session value and the request's idenvalidar2 value. It replaces the session value
               ' and is copied into the idenvalidar control so the page carries the current value.
               Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
               Me.idenvalidar.Value = Session("idenvalidar")
               'FIN-----------------------------------------------------
           Catch
               Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
           End Try

           Dim ObjetoPermiso As ClassSelvoto = New ClassSelvoto
           ' The permission result picks the outcome. 0 sends the user to the error page with the
           ' database and server names. -1 (no privilege) and 2 (suspended) put three message
           ' lines in the session and redirect to the configuration page. 1 shows the user's
           ' nickname. Any other value lets the page continue.
           Select Case ObjetoPermiso.Permiso(Application("Conexion"), Session("idenvalidar"), OpcionesSelvoto.DC_Consulta)
               Case 0
                   Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
               Case -1
                   Session("mensaje1") = "Usuario no tiene Privilegios"
                   Session("mensaje2") = "Privilegio Denegado: Consultar Centro Selvoto"
                   Session("mensaje3") = "Opcion: Consultar Centros"
                   Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
               Case 1
                   Me.LUsuario.Text = ObjetoPermiso.SobreNombre
               Case 2
                   Session("mensaje1") = "Usuario Suspendido"
                   Session("mensaje2") = "Pongase en Contacto con"
                   Session("mensaje3") = "el Administrador del Sistema"
                   Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
           End Select
           ' Postbacks, such as the cancel click, skip the query because the labels already hold
           ' their values.
           If Not IsPostBack Then
               Dim numCentro As String = Request("NumCentro")
               CNumCentro.Text = Server.HtmlEncode(numCentro)

               Dim Comando As System.Data.SqlClient.SqlCommand
               Dim conexion As System.Data.SqlClient.SqlConnection = Nothing
               Comando = New System.Data.SqlClient.SqlCommand
               Dim dataLector As System.Data.SqlClient.SqlDataReader = Nothing

               Dim consulta As String = ""
               Dim cn As String = Application("Conexion")
               Try
                   conexion = New System.Data.SqlClient.SqlConnection(cn)
                   conexion.Open()
                   Comando.Connection = conexion
               Catch
                   Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
               End Try
               Try
                   Comando.Connection = conexion
                   consulta = "Select Descripcion, Puerto, IP, RazonSocial=(Select RazonSocial From TEmpresas Where NumEmpresa = TCentrosSelvoto.NumEmpresa) From TCentrosSelvoto Where NumCentro = @NumCentro"
                   Comando.CommandTimeout = Variables.TimeOutCommand
                   Comando.CommandText = consulta
                   ' NumCentro is sent as a parameter, so the request value never becomes part of
                   ' the SQL text.
                   Comando.Parameters.AddWithValue("@NumCentro", numCentro)
                   dataLector = Comando.ExecuteReader
                   ' The result of Read is not checked. If no centro matches, reading the columns
                   ' throws, and the Catch below redirects with error code 160.
                   dataLector.Read()

                   CDescripcion.Text = Server.HtmlEncode(Trim(dataLector("Descripcion")))
                   CPuerto.Text = Server.HtmlEncode(Trim(dataLector("Puerto")))
                   CIP.Text = Server.HtmlEncode(Trim(dataLector("IP")))
                   ' RazonSocial comes from a subquery on TEmpresas through the centro's
                   ' NumEmpresa. Unlike the other three fields, it is not trimmed.
                   CRazonSocial.Text = Server.HtmlEncode(dataLector("RazonSocial"))
                   ' Returning here still runs the Finally block, which closes the reader before
                   ' its connection.
                   Return
               Catch
                   Response.Redirect(Application("PaginaError") + "?back=-1&err=160&ref=" + numCentro + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, consulta))
                   Return
               Finally
                   If dataLector IsNot Nothing Then dataLector.Close()
                   If conexion IsNot Nothing Then conexion.Close()
                   conexion = Nothing
               End Try
           End If
	End Sub

	Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
		' The fixed opcion=114 is passed to the listing page.
		Response.Redirect("/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114")
	End Sub
End Class
