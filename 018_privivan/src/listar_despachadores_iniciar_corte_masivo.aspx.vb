' Web Forms page that checks the caller's session identifier and Corte de Turno permission, then
' fills two lists of despachadores whose EstadoOper is 2 and whose SobreNombre is not 'BORRADO.'.
' DespAut holds the despachadores named in the DespAutBack request value, and DespDisp holds the
' remaining eligible ones. ListaNumerica reduces DespAutBack to integers before it is joined into
' the SQL text. The lists are only filled on the first request. BtnSiguiente then sends the
' submitted DespAut value on to iniciar_turno.aspx.
Imports System.Data.SqlClient

Public Class listar_despachadores_iniciar_corte_masivo
    Inherits System.Web.UI.Page


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' Builds the identifier from the stored session value and the idenvalidar2 request
            ' value, then copies it into the idenvalidar control so the next postback carries it
            ' back.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim permiso As New ClassSelvoto
        ' Permiso result codes: 0 sends the user to the error page with the database and server
        ' names, -1 means no privilege, 1 shows the user's SobreNombre, and 2 means suspended. Any
        ' other value falls through, and the page keeps loading.
        Select Case permiso.Permiso(Application("Conexion"), Session("idenvalidar"), egPermisos.CorteTurnoE)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Iniciar Turno"
                Session("mensaje3") = "Opcion: Corte de Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = permiso.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        ' The lists are bound only on the first load, so a postback does not rebind or reset them
        ' here.
        If Not (Page.IsPostBack) Then
            Dim dtsDespachadores As DataSet
            Dim adpDespachadores As SqlDataAdapter

            Dim cadenaConexion As String
            Dim consulta As String = ""

            Dim SqlConn As SqlConnection = Nothing
            adpDespachadores = Nothing
            dtsDespachadores = New DataSet

            cadenaConexion = Application("Conexion")

            'Conexion a la BD
            Try
                SqlConn = New SqlConnection(cadenaConexion)
                SqlConn.Open()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try


            ' With no DespAutBack, every eligible despachador is available. Otherwise the returned
            ' ones are excluded here and bound to DespAut below.
            If Request("DespAutBack") = "" Then
                consulta = "Select NumDesp, SobreNombre From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.' and EstadoOper = 2 Order by SobreNombre"
            Else
                '2009-03-12 : se cambio <> por not in
                consulta = "Select NumDesp, SobreNombre From TDespachadores Where NumDesp > 0 and SobreNombre <> 'BORRADO.'  and EstadoOper = 2 and NumDesp not in (" & ListaNumerica(Request("DespAutBack")) & ")Order by SobreNombre"
                Try
                    Dim SqlSeleccionados As String
                    ' For a DespAutBack of "3, x,7" the IN list becomes "3,7", regardless of
                    ' EstadoOper.
                    SqlSeleccionados = "Select NumDesp, SobreNombre From TDespachadores Where NumDesp in (" & ListaNumerica(Request("DespAutBack")) & ")Order by SobreNombre"

                    adpDespachadores = New SqlDataAdapter(SqlSeleccionados, SqlConn)
                    adpDespachadores.Fill(dtsDespachadores, "TDespachadores")
                    DespAut.DataTextField = "SobreNombre"
                    DespAut.DataValueField = "NumDesp"
                    DespAut.DataSource = dtsDespachadores.Tables("TDespachadores").DefaultView
                    DespAut.DataBind()
                Catch
                    ' The connection is closed before the redirect because this Catch is outside
                    ' the Finally block that closes it below.
                    SqlConn.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=39&error=" & Codificar.QuitarCambioDeLinea(Err.Description, consulta))
                End Try
            End If
            Try
                ' The same DataSet and table name are reused, so clearing first keeps the DespAut
                ' rows out of DespDisp.
                dtsDespachadores.Clear()
                adpDespachadores = New SqlDataAdapter(consulta, SqlConn)
                adpDespachadores.Fill(dtsDespachadores, "TDespachadores")
                DespDisp.DataTextField = "SobreNombre"
                DespDisp.DataValueField = "NumDesp"
                DespDisp.DataSource = dtsDespachadores.Tables("TDespachadores").DefaultView
                DespDisp.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=39&error=" & Codificar.QuitarCambioDeLinea(Err.Description, consulta))
            Finally
                ' Runs on success and on failure, so the connection opened above is always
                ' released.
                SqlConn.Close()
                SqlConn = Nothing
            End Try

        End If
    End Sub

    'Deja solo los numeros enteros de una lista separada por comas
    Private Function ListaNumerica(ByVal valor As String) As String
        ' Trims each comma-separated part and keeps only those that parse as Integer, in their
        ' normalized form, so " 007 " becomes "7" and "abc" is dropped.
        Dim numeros As New List(Of String)
        If valor IsNot Nothing Then
            For Each parte As String In valor.Split(","c)
                Dim numero As Integer
                If Integer.TryParse(Trim(parte), numero) Then
                    numeros.Add(numero.ToString())
                End If
            Next
        End If
        ' Null, empty or all-invalid input yields "-1", so the SQL IN list is never empty. Because
        ' the queries also require NumDesp > 0, -1 matches no despachador.
        If numeros.Count = 0 Then
            numeros.Add("-1")
        End If
        Return String.Join(",", numeros)
    End Function

    Private Sub BtnSiguiente_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSiguiente.ServerClick
        'Pagina de Procesamiento
        Response.Redirect("/privivan/gasolinera/administracion/corteturno/iniciar_turno.aspx?NumDespachador=" & Request("DespAut"))
    End Sub

End Class
