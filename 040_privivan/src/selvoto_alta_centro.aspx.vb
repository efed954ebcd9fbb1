Imports System.Data.SqlClient

''' <summary>
''' Web Forms page that registers a new Selvoto center together with a matching log entry. Page_Load
''' runs on every request: it refreshes the session identifier, checks permission code 112 through
''' ClassSelvoto, and sends denied or suspended users back to the configuration page. On the first
''' visit only, it fills the company list. BtnAceptar_Click inserts the center row and the log row
''' inside one SQL transaction and commits only after both succeed. On success it stores summary
''' messages in the session and redirects to the configuration page.
''' </summary>
Public Class alta_centro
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

        'Se obtiene el Identificador y se realiza la validacion con la base de datos
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The previous session value and the posted idenvalidar2 value both feed the new
            ' identifier. The result is written back to the session and to the idenvalidar field,
            ' so the next request can send it back.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim objUser As New ClassSelvoto

        ' Each branch except case 1 ends in Response.Redirect, which stops the request. So only a
        ' privileged user, case 1, reaches the list loading and the button handlers. Case 1 fills
        ' CNumUsuario on every request, including postbacks, and BtnAceptar_Click later writes
        ' that value into the log table.
        Select Case objUser.Permiso(Application("Conexion"), Session("idenvalidar"), 112)
            Case 0
                'Error General
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))

            Case -1                     'Usuario no Privilegiado 
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Alta Centro Selvoto"
                Session("mensaje3") = "Opcion: Editar Centro"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = objUser.SobreNombre
                CNumUsuario.Text = objUser.NumUsuario
            Case 2                      'Usuario Suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' The list is bound only on the first visit. Rebinding on a postback would reset the list
        ' and lose the company the user picked before pressing Aceptar.
        If Not (Page.IsPostBack) Then

            'Definición de Varaibles
            Dim objConn As SqlConnection = Nothing
            Dim objCmd As New SqlCommand
            Dim objDR As SqlDataReader = Nothing
            Dim strSql As String = ""
            Dim sConn As String = Application("Conexion")

            'Abre Conexión con la Base de Datos
            Try
                objConn = New SqlConnection(sConn)
                objConn.Open()
                objCmd.Connection = objConn
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try

            Try
                'Carga las Empresas
                strSql = "Select NumEmpresa, RazonSocial " & _
                        "From TEmpresas " & _
                        "Where NumEmpresa > 0 " & _
                        "and RazonSocial <> 'BORRADO.' " & _
                        "and TipoEmpresa = 2 " & _
                        "Order By RazonSocial"
                objCmd.CommandTimeout = TimeOutCommand
                objCmd.CommandText = strSql
                ' The reader is bound straight to the list. DataBind must run before the
                ' connection is closed in the Finally block, because the reader needs an open
                ' connection while it is read.
                objDR = objCmd.ExecuteReader

                CNumEmpresa.DataTextField = "RazonSocial"
                CNumEmpresa.DataValueField = "NumEmpresa"

                CNumEmpresa.DataSource = objDR
                CNumEmpresa.DataBind()
            Catch
                Response.Redirect(Application("PaginaError") & "?back=-1&err=20&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strSql))
            Finally
                objConn.Close()
                objConn = Nothing
            End Try

        End If
    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        'Manda a la Pagina de Configuración
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub

    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        Dim objConn As SqlConnection = Nothing
        Dim objDR As SqlDataReader = Nothing
        Dim objCmd As New SqlCommand
        Dim strSql As String = ""
        Dim sConn As String = Application("Conexion")

        Dim Transaccion As SqlTransaction = Nothing

        'Se Abre la conexión y se comienza la transacción
        objConn = New SqlConnection(sConn)
        objConn.Open()
        ' Both inserts share one command and this transaction, so either both rows are stored or
        ' neither is.
        Transaccion = objConn.BeginTransaction
        objCmd.Connection = objConn
        objCmd.Transaction = Transaccion

        'Inserta en la Base de Datos el Centro
        Try
            strSql = "Insert Into TCentrosSelvoto " & _
                    "(NumCentro, Descripcion, Puerto, IP, NumEmpresa, IPClientes, IPPrincipal, IPSecundaria, Prioridad) " & _
                    "Values (@NumCentro, @Descripcion, @Puerto, @IP, @NumEmpresa, @IPClientes, @IPPrincipal, @IPSecundaria, @Prioridad)"

            objCmd.Parameters.Clear()
            objCmd.Parameters.AddWithValue("@NumCentro", CNumCentro.Text)
            objCmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            objCmd.Parameters.AddWithValue("@Puerto", CPuerto.Text)
            objCmd.Parameters.AddWithValue("@IP", CIP.Text)
            ' If the company list is empty, SelectedItem is Nothing and reading Value throws. The
            ' Catch block then rolls back and redirects with error 101.
            objCmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.SelectedItem.Value)
            objCmd.Parameters.AddWithValue("@IPClientes", CIpClientes.Text)
            objCmd.Parameters.AddWithValue("@IPPrincipal", CIPPrincipal.Text)
            objCmd.Parameters.AddWithValue("@IPSecundaria", CIPSecundaria.Text)
            objCmd.Parameters.AddWithValue("@Prioridad", CPrioridad.Text)

            objCmd.CommandTimeout = TimeOutCommand
            objCmd.CommandText = strSql
            objCmd.ExecuteNonQuery()

        Catch
            ' The redirect inside this Catch ends the request. That keeps execution from reaching
            ' the log insert or the commit after a rollback.
            Transaccion.Rollback()
            objConn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=101&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        'Se Inserta Registro en la Bitacora
        Try
            strSql = "Insert Into TBitacora " & _
            "(NumUsuario, NumCentro, Descripcion) " & _
            "Values (@NumUsuario, @NumCentro, @Descripcion)"

            ' The parameters from the center insert are cleared first. Otherwise @NumCentro and
            ' @Descripcion would be added to the collection a second time.
            objCmd.Parameters.Clear()
            objCmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            objCmd.Parameters.AddWithValue("@NumCentro", CNumCentro.Text)
            ' The log text is capped at 43 characters of the description. Adding the 16-character
            ' prefix "Alta de Centro: " gives at most 59 characters.
            objCmd.Parameters.AddWithValue("@Descripcion", "Alta de Centro: " & Left(CDescripcion.Text, 43))

            objCmd.CommandTimeout = TimeOutCommand
            objCmd.CommandText = strSql
            objCmd.ExecuteNonQuery()

        Catch
            Transaccion.Rollback()
            objConn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Alta de Centro Selvoto: " & CDescripcion.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        End Try

        'Si todas Las Operaciones fueron exitosas se Hace un Commit

        Try
            ' This is reached only when both inserts succeeded, because each failure path above
            ' redirects first.
            Transaccion.Commit()
        Catch
            Transaccion.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=140&error=" & Codificar.QuitarCambioDeLinea(Err.Description, strSql))
        Finally
            objConn.Close()
            objConn = Nothing
        End Try

        ' These messages go into the session before the redirect with mensaje=1, the same pattern
        ' the denied and suspended branches in Page_Load use.
        Session("mensaje1") = "Alta de Centro Selvoto"
        Session("mensaje2") = "Descripcion: " & CDescripcion.Text
        'Manda a la Pagina de Configuración
        Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")

    End Sub
End Class
