Imports System.Drawing

Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Public Class manualmente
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

    ''' <summary>
    ''' Runs on every request, postbacks included, so the session identifiers, the permission check
    ''' and the user labels are all refreshed before any grid event handler runs. The grid itself is
    ''' filled here only on the first request.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Introducir aquí el código de usuario para inicializar la página

        Try
            ' The value returned for the client's remote address is stored in session; nothing
            ' else in this page reads CadenaLID.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The previous session value and the idenvalidar2 request value are both passed in,
            ' and the result replaces Session("idenvalidar"). It is then copied into the
            ' idenvalidar control so the page carries it forward.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")

        Catch
            ' Any failure while getting the identifiers sends the user to the configured error
            ' page with err=1100. The error text first goes through Codificar.QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The adaptador session value is the Identificador that both DoDataBind and the edit
            ' handler use to find the workstation row in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim UsrPermisos As New ClassSelvoto
        ' Permission 65 is checked for the current user. A result of 0 goes to the error page with
        ' the database and server names, -1 and 2 go to selvoto.asp with three session messages,
        ' and 1 lets the page continue. Any other value matches no case, so the page goes on
        ' without setting the user labels.
        Select Case UsrPermisos.Permiso(Application("Conexion"), Session("idenvalidar"), 65)
            Case 0
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))

            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Finalización Manual de Venta"
                Session("mensaje3") = "Opcion: Finalización Manual de Venta"

                Response.Redirect("/privivan/selvoto.asp?mensaje=1")

            ' CNumUsuario set here is later written as NumUsuario in the TBitacora log entry when
            ' a sale is finalized.
            Case 1
                LUsuario.Text = UsrPermisos.SobreNombre
                CNumUsuario.Text = UsrPermisos.NumUsuario

            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"

                Response.Redirect("/privivan/selvoto.asp?mensaje=1")

        End Select


        ' Later requests keep the grid from view state. The paging and edit handlers call
        ' DoDataBind themselves when the rows must be reloaded.
        If Not Page.IsPostBack Then
            DoDataBind()
        End If


    End Sub


    ''' <summary>
    ''' Finds the station through the session's workstation, then binds that station's pending sales
    ''' to the grid. Rows whose sale is too recent to finalize are left with Cells(6) disabled.
    ''' </summary>
    Protected Sub DoDataBind()

        Dim Cn As SqlConnection = Nothing
        Dim Cm As New SqlCommand
        Dim Da As SqlDataAdapter = Nothing
        Dim Ds As DataSet
        Dim FilaActual As Integer
        Dim Dr As SqlDataReader = Nothing
        Dim StrSql As String
        Dim NumEs As Integer

        Dim Cadena As String = Application("Conexion")


        StrSql = ""

        Try
            Cn = New SqlConnection(Cadena)
            Cn.Open()
            Cm.Connection = Cn

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))

        End Try


        Try


            StrSql = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"

            Cm.CommandTimeout = TimeOutCommand
            Cm.CommandText = StrSql
            Cm.Parameters.Clear()
            Cm.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
            Dr = Cm.ExecuteReader()

            ' The result of Read isn't checked. If no workstation matches, reading NumEs throws
            ' and the catch below redirects with err=19 and the adaptador value as ref.
            Dr.Read()

            NumEs = Dr("NumEs")
            CRazonSocialES.Text = Trim(Dr("RazonSocial"))

            Dr.Close()

        Catch

            Cn.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, StrSql))

        End Try


        Try

            ' Only positions of this station in EstadoActual 7 or 14 are listed. Totalizador is
            ' the reading of the TMovs row with the highest NumMov for the same position and
            ' product, or 0 when there is none.
            StrSql = "Select NumPosCarga, NumEs, " _
            & "Descripcion, FechaMov, Precio, Siglas = (Select Siglas From TEmpresas Where NumEmpresa = TPosCarga.NumEmpresa), " _
            & "SobreNombre = (Select SobreNombre From TDespachadores Where NumDesp = TPosCarga.NumDespachador), " _
            & "Totalizador=isnull((Select top 1 Totalizador From TMovs Where NumPosCarga=TPosCarga.NumPosCarga and Producto=TPosCarga.Producto Order by NumMov Desc),0), " _
            & "NumCentro " _
            & "From TPosCarga Where NumEs = " & NumEs.ToString & " and EstadoActual in (7, 14) "


            Da = New SqlDataAdapter(StrSql, Cn)
            Ds = New DataSet()

            Da.Fill(Ds, "TPosCarga")


            DatosPosCarga.DataSource = Ds.Tables("TPosCarga").DefaultView
            DatosPosCarga.DataBind()

            ' Cells(10) picks the waiting time and Cells(7) is the start time. DateDiff with "N"
            ' counts whole minutes from that start time to Now.
            For FilaActual = 0 To DatosPosCarga.Items.Count - 1

                ' When Cells(10) is "0" the row needs 5 minutes. For example, a start time 3
                ' minutes ago gives 3, which is below 5, so Cells(6) is disabled. At 5 or more
                ' minutes the row turns green with white text.
                If DatosPosCarga.Items(FilaActual).Cells(10).Text = "0" Then

                    If DateDiff("N", DatosPosCarga.Items(FilaActual).Cells(7).Text, Now) >= 5 Then
                        DatosPosCarga.Items(FilaActual).BackColor = Color.Green
                        DatosPosCarga.Items(FilaActual).ForeColor = Color.White
                    Else
                        DatosPosCarga.Items(FilaActual).Cells(6).Enabled = False
                    End If

                End If

                ' When Cells(10) is above zero the row needs 10 minutes and turns blue once
                ' eligible. A negative value matches neither branch, so that row stays enabled and
                ' uncoloured. Text that isn't numeric makes CInt throw, and the catch redirects
                ' with back=-2.
                If CInt(DatosPosCarga.Items(FilaActual).Cells(10).Text) > 0 Then

                    If DateDiff("N", DatosPosCarga.Items(FilaActual).Cells(7).Text, Now) >= 10 Then
                        DatosPosCarga.Items(FilaActual).BackColor = Color.Blue
                        DatosPosCarga.Items(FilaActual).ForeColor = Color.White


                    Else
                        DatosPosCarga.Items(FilaActual).Cells(6).Enabled = False
                    End If

                End If

            Next


        Catch

            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, StrSql))

        Finally
            Cn.Close()
            Cn = Nothing
        End Try


    End Sub

    Private Sub DatosPosCarga_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosPosCarga.PageIndexChanged

        ' Page_Load does not rebind on postback, so the grid is reloaded here for the new page.
        DatosPosCarga.CurrentPageIndex = e.NewPageIndex
        DoDataBind()


    End Sub

    ''' <summary>
    ''' The grid's Edit command finalizes one sale. The typed Cantidad is turned into litres and a
    ''' new totalizer reading. The station is read again and the sale is checked to be still
    ''' pending, then the procedure runs and a log row is added, all in one transaction.
    ''' </summary>
    Private Sub DatosPosCarga_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosPosCarga.EditCommand


        Dim NumEs As Integer


        ' This is a string comparison, not a numeric one. A cell reading "0" or empty skips the
        ' whole handler, including the rebind at Actualizar.
        If e.Item.Cells(0).Text > "0" Then

            Dim Cn As SqlConnection = Nothing
            Dim Cm As New SqlCommand
            Dim Dr As SqlDataReader = Nothing
            Dim StrSql As String
            Dim Cadena As String = Application("Conexion")
            Dim Tr As SqlTransaction = Nothing
            Dim LitrosEntregados As Double
            Dim Totalizador As Double

            StrSql = ""

            ' A value in Cantidad that isn't numeric only shows an alert. Control then reaches
            ' Actualizar and the grid is rebound.
            If Not IsNumeric(CType(e.Item.FindControl("Cantidad"), TextBox).Text) Then

                Mensaje.alert("Debe Asignar una Cantidad para Finalizar la Venta")

            Else


                ' Cantidad is divided by the value in Cells(8) and the result added to the reading
                ' in Cells(9). For example, 500 / 20 gives 25 litres, and a reading of 1000
                ' becomes 1025.
                LitrosEntregados = CType(e.Item.FindControl("Cantidad"), TextBox).Text / e.Item.Cells(8).Text
                Totalizador = e.Item.Cells(9).Text + LitrosEntregados

                Try
                    Cn = New SqlConnection(Cadena)
                    Cn.Open()
                    ' Every statement on Cm from here to the commit is enlisted in this
                    ' transaction. Each failure path rolls it back and closes the connection
                    ' before redirecting.
                    Tr = Cn.BeginTransaction()

                    Cm.Connection = Cn
                    Cm.Transaction = Tr

                Catch
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))

                End Try


                Try

                    ' NumEs is read again from the workstation rather than taken from the grid
                    ' row, so the finalization is scoped to the session's own station.
                    StrSql = "Select NumEs, Descripcion From TEstacionesTrabajo Where Identificador = @Identificador"

                    Cm.CommandTimeout = TimeOutCommand
                    Cm.CommandText = StrSql
                    Cm.Parameters.Clear()
                    Cm.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
                    Dr = Cm.ExecuteReader()

                    Dr.Read()

                    NumEs = Dr("NumEs")


                    Dr.Close()

                Catch ex As Exception
                    If Dr IsNot Nothing Then Dr.Close()
                    Tr.Rollback()
                    Cn.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, StrSql))

                End Try


                Try

                    ' The state is read again inside the transaction, because the sale may have
                    ' changed since the grid was drawn.
                    StrSql = "Select EstadoActual From TPosCarga Where NumEs = " & NumEs.ToString & " and NumPosCarga = @NumPosCarga"


                    Cm.CommandTimeout = TimeOutCommand
                    Cm.CommandText = StrSql
                    Cm.Parameters.Clear()
                    Cm.Parameters.AddWithValue("@NumPosCarga", e.Item.Cells(0).Text)
                    Dr = Cm.ExecuteReader()

                    Dr.Read()

                    ' Only states 7 and 14 may be finalized, the same states DoDataBind lists. Any
                    ' other state rolls back and jumps to Actualizar so the grid shows the current
                    ' rows.
                    If Dr("EstadoActual") <> "7" AndAlso Dr("EstadoActual") <> "14" Then

                        Mensaje.alert("Esta Venta no esta pendiente o ya fue Finalizada")
                        Dr.Close()
                        Tr.Rollback()
                        Cn.Close()
                        GoTo Actualizar

                    End If

                    Dr.Close()

                Catch ex As Exception
                    If Dr IsNot Nothing Then Dr.Close()
                    Tr.Rollback()
                    Cn.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & Codificar.QuitarCambioDeLinea(Err.Description, StrSql))
                End Try

                ' The Cells(10) test matches the colouring rule in DoDataBind. Rows above zero
                ' call FinalizaVentaCentro with two extra literal zero arguments, and all others
                ' call FinalizaVenta.
                If CInt(e.Item.Cells(10).Text) > 0 Then
                    StrSql = "Exec FinalizaVentaCentro @NumEs, @NumPosCarga, @Cantidad, @LitrosEntregados, @Totalizador, 0, 0"

                Else

                    StrSql = "Exec FinalizaVenta @NumEs,@NumPosCarga,@Cantidad,@LitrosEntregados,@Totalizador"

                End If


                Try
                    Cm.CommandTimeout = TimeOutCommand
                    Cm.CommandText = StrSql
                    Cm.Parameters.Clear()
                    Cm.Parameters.AddWithValue("@NumEs", NumEs)
                    Cm.Parameters.AddWithValue("@NumPosCarga", e.Item.Cells(0).Text)
                    Cm.Parameters.AddWithValue("@Cantidad", CDbl(CType(e.Item.FindControl("Cantidad"), TextBox).Text))
                    Cm.Parameters.AddWithValue("@LitrosEntregados", LitrosEntregados)
                    Cm.Parameters.AddWithValue("@Totalizador", Totalizador)
                    Cm.ExecuteNonQuery()

                Catch ex As Exception

                    Tr.Rollback()
                    Cn.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, StrSql))

                End Try

                Try
                    StrSql = "Insert Into TBitacora (NumUsuario, NumPosCarga, Descripcion) Values (@NumUsuario,@NumPosCarga,@Descripcion)"

                    Cm.CommandTimeout = TimeOutCommand
                    Cm.CommandText = StrSql
                    Cm.Parameters.Clear()
                    ' If the permission result in Page_Load wasn't 1, CNumUsuario keeps whatever
                    ' text it already had.
                    Cm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                    Cm.Parameters.AddWithValue("@NumPosCarga", e.Item.Cells(0).Text)
                    Cm.Parameters.AddWithValue("@Descripcion", "Finalizo Venta Manual: " & CType(e.Item.FindControl("Cantidad"), TextBox).Text)
                    Cm.ExecuteNonQuery()

                Catch
                    Tr.Rollback()
                    Cn.Close()
                    Response.Redirect(Application("PaginaError") & "?back=-1&err=118&ref=Finalizo Venta Manual: " & CType(e.Item.FindControl("Cantidad"), TextBox).Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, StrSql))

                End Try

                Try
                    ' The commit runs only after both the procedure and the log insert succeed.
                    ' The Finally closes the connection whether or not the commit succeeds.
                    Tr.Commit()

                Catch

                    Tr.Rollback()

                    Response.Redirect(Application("PaginaError") & "?back=-1&err=380&error=" & Codificar.QuitarCambioDeLinea(Err.Description, StrSql))


                Finally

                    Cn.Close()
                    Cn = Nothing

                End Try

            End If
' Reached after a commit, after a failed state check and after a non-numeric amount. In each case
' the grid is reloaded from the database.
Actualizar:
            DoDataBind()

        End If


    End Sub

End Class
