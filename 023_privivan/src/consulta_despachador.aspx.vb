' Shows one dispatcher's record on a web form. It refreshes the session identifier, opens one SQL
' connection, checks permission 25 through ClassSelvoto, and then fills labels, hidden fields,
' checkboxes and a product list from the database. The connection in Conexion and the reader in
' objReader are shared by every step, so the connection must be open before the permission check
' and the queries. It is closed either in a branch that redirects away or in the last Finally. The
' cancel button goes back to the dispatcher list, carrying the identifier and the dispatcher
' number.
Imports msgBox.ClassMsg
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class consulta_despachador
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
            ' The identifier is recomputed from the client address and the previous session value
            ' on every load. Any failure here goes to the error page with code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim Comando As New SqlCommand
        Dim Conexion As SqlConnection = Nothing
        Dim objReader As SqlDataReader = Nothing
        Dim Consulta As String = ""
        Dim Conex As String = Application("Conexion")

        ' The dispatcher number comes from the request and drives both parameterized queries and
        ' the cancel link.
        CNumDespachador.Text = Request("NumDespachador")

        '==================================================================
        '	11/06/2003 - Abre Conexión a Base de Datos
        '==================================================================
        Try
            ' This connection stays open through the permission check and the first two queries,
            ' and is closed only in the last Finally or in a redirecting branch.
            Conexion = New SqlConnection(Conex)
            Conexion.Open()
            Comando.Connection = Conexion
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        End Try

        Dim Selvoto As New ClassSelvoto

        '******************************************************************
        '    Verificacion de Permisos de Usuario
        '******************************************************************
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 25)
            ' Permiso result codes: 0 goes to the error page, -1 and 2 store three message lines
            ' in session and send the user to selvoto.asp, and 1 shows the nickname. Any other
            ' value falls through and the page keeps loading.
            Case 0
                Conexion.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Consulta Despachador"
                Session("mensaje3") = "Opcion: Consultar Despachador"
                Conexion.Close()
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
            Case 1
                LUsuario.Text = Selvoto.SobreNombre
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Conexion.Close()
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select


        Try
            ' The two subselects replace the state and sale-type codes with their descriptions, so
            ' those labels show text rather than codes.
            Consulta = "Select	Identificador, Nombre, SobreNombre, CreditoMax, " & _
                               "CargaMax, Saldo, FechaCaducidad, DiasAutSem, DiasAut, HorasAut, OpcionesKiosco," & _
                               "EstadoOper=(Select Descripcion From TTEstadoOper Where EstadoOper = TDespachadores.EstadoOper), " & _
                               "TipoVenta=(Select Descripcion From TTipoVenta Where TipoVenta = TDespachadores.TipoVenta) " & _
                          "From TDespachadores " & _
                          "Where NumDesp = @NumDesp"

            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Consulta
            Comando.Parameters.AddWithValue("@NumDesp", CNumDespachador.Text)
            objReader = Comando.ExecuteReader()

            ' The result of Read is not checked. When no row matches, the first field access
            ' throws, and the Catch sends the user to the error page with code 163 and the
            ' dispatcher number as ref.
            objReader.Read()

            CIdentificador.Text = objReader("Identificador")
            CNombre.Text = objReader("Nombre")
            CSobreNombre.Text = objReader("SobreNombre")
            CCreditoMax.Text = FormatCurrency(objReader("CreditoMax").ToString(), 2)
            CCargaMax.Text = FormatNumber(objReader("CargaMax"), 2) + " Litros"
            CSaldo.Text = FormatNumber(objReader("Saldo"), 2)
            CFechaCaducidad.Text = FormatDateTime(objReader("FechaCaducidad"), DateFormat.ShortDate) ' No poner 4 para que despliegue fecha corta
            CEstadoOper.Text = objReader("EstadoOper")
            CTipoVenta.Text = objReader("TipoVenta")

            ' Character n of OpcionesKiosco sets checkbox n-1, for n from 1 to 10, but only while
            ' the list has at least n items. For example, "1010" with four items checks items 0
            ' and 2. A position past the end of the string gives an empty Mid, so that box is
            ' unchecked.
            Dim cont As Integer = 1
            Do
                If ChkOpcionesKiosco.Items.Count >= cont Then
                    If Mid(objReader("OpcionesKiosco"), cont, 1) = "1" Then
                        ChkOpcionesKiosco.Items(cont - 1).Selected = True
                    Else
                        ChkOpcionesKiosco.Items(cont - 1).Selected = False
                    End If
                End If
                cont = cont + 1
            Loop While cont < 11

            '***********************************************************************
            '      22/02/2006 OpcionesKiosco - Caracter    
            '***********************************************************************
            If objReader("DiasAut") = "0000000000000000000000000000000" Then
                BtnDiasAutorizados.Value = "Días Autorizados Semanal"
                BtnDiasAutorizados.Attributes.Item("onclick") = "ver('T2',3)"
                DiasAutorizados.Text = "7"
                VarDiasAutorizadosSemanal.Value = objReader("DiasAutSem")
                VarDiasAutorizadosMensual.Value = "0000000000000000000000000000000"

            ElseIf objReader("DiasAutSem") = "0000000" Then
                BtnDiasAutorizados.Value = "Días Autorizados Mensual"
                BtnDiasAutorizados.Attributes.Item("onclick") = "ver('T2',4)"
                DiasAutorizados.Text = "31"
                VarDiasAutorizadosMensual.Value = objReader("DiasAut")
                VarDiasAutorizadosSemanal.Value = "0000000"

            Else
                BtnDiasAutorizados.Value = "Días Autorizados Semanal y Mensual"
                BtnDiasAutorizados.Attributes.Item("onclick") = "ver('T2',4);ver('T2',3)"
                DiasAutorizados.Text = "-1"
                VarDiasAutorizadosSemanal.Value = objReader("DiasAutSem")
                VarDiasAutorizadosMensual.Value = objReader("DiasAut")

            End If

            RadioDiasAutorizados1.Visible = False
            RadioDiasAutorizados2.Visible = False

            BtnProductosAutorizados.Attributes.Item("onclick") = "ver('T2',5)"
            BtnHorasAutorizadas.Attributes.Item("onclick") = "ver('T2',6)"

            ' The hours mask is passed raw to the client, where the script behind panel 6 reads
            ' it.
            VarHorasAutorizadas.Value = objReader("HorasAut")


            objReader.Close()

        Catch

            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=163&ref=" + CNumDespachador.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))

        End Try

        Try
            Dim da As SqlDataAdapter
            Dim ds As New DataSet
            da = Nothing
            ' Lists the products authorized for this dispatcher. These are the TProductosAut rows
            ' whose NumRegistro equals the dispatcher number and whose TipoRegistro is 'd'.
            Consulta = "Select Descripcion From TProductos Where Producto in (Select Producto From TProductosAut Where NumRegistro = @NumRegistro and TipoRegistro = 'd')"
            da = New SqlDataAdapter(Consulta, Conexion)
            da.SelectCommand.Parameters.AddWithValue("@NumRegistro", CNumDespachador.Text)
            da.Fill(ds, "Productos")
            ProductosAut.DataTextField = "Descripcion"
            ProductosAut.DataSource = ds.Tables("Productos").DefaultView
            ProductosAut.DataBind()

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=170&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Consulta))
        Finally
            ' objReader was already closed after the first query, so closing it again here has no
            ' effect.
            objReader.Close()
        End Try

        Try
            ' Counts kiosks with NumEs above zero. The kiosk panel becomes visible only if there
            ' is at least one. Errors are swallowed, so the panel keeps its default visibility.
            Consulta = "Select Count(*) as Cuantos From TKioscosSelvoto Where NumEs > 0 "
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Consulta
            objReader = Comando.ExecuteReader()
            objReader.Read()
            If CInt(objReader("Cuantos")) > 0 Then
                PanelKiosco.Visible = True
            End If
        Catch
        Finally
            objReader.Close()
            ' This is the normal point where the shared connection is released, after all three
            ' queries.
            Conexion.Close()
            Conexion = Nothing
        End Try


    End Sub

    Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
        ' Returns to the dispatcher list with option 25, the current identifier and this
        ' dispatcher's number, so the list page can check the user again.
        Response.Redirect("/privivan/despachadores/listar_despachadores.aspx?opcion=25&idenvalidar=" & idenvalidar.Value & "&NumDespachador=" & CNumDespachador.Text)
    End Sub
End Class
