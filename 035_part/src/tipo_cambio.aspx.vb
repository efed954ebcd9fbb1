Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient


Partial Class gasolinera_configuracion_tipocambio_tipo_cambio
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, postbacks included, in three stages: it validates the session
    ''' identifier, checks privilege 91, and looks up the work station tied to the session. Only on
    ''' the first load does it fill the grid, because the grid events below rebind it themselves
    ''' after changing the page or edit index.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'VALIDACION DE SESSION
        Try
            ' The identifier is rebuilt on each request from the stored value, the value posted
            ' back in idenvalidar2 and the connection. The result is written into the idenvalidar
            ' hidden field so that the next postback sends it back.
            Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador( _
                                                    Application("Conexion"), _
                                                    Session("IDSession"), _
                                                    Session("idenvalidar"), _
                                                    Request("idenvalidar2"), _
                                                    1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            ' Any failure while building the identifier sends the user to the application error
            ' page with code 1100. The exception text is passed through
            ' privivan.Codificar.QuitarCambioDeLinea before it goes into the query string.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Try
            ' adaptador mirrors IDSession, both in the session and in a hidden field. Its value is
            ' the Identificador used further down to find this user's work station.
            Session.Item("adaptador") = Session.Item("IDSession")
            adaptador.Value = Session.Item("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'VALIDACION DE PRIVILEGIOS
        Dim SelvotoCls As New privivan.ClassSelvoto
        ' Permiso returns 0, -1, 1 or 2 for this privilege number. Only case 1 fills LUsuario and
        ' CNumUsuario, and CNumUsuario.Text is the user number later written to every TBitacora
        ' row. Any other return value matches no case, so loading continues.
        Select Case SelvotoCls.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0 'error de conexion
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & _
                privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            ' Denied and suspended users get four session messages and are sent to the
            ' configuration menu with mensaje=1, where those messages are read.
            Case -1 'sin privilegio
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Tipo de Cambio"
                Session("mensaje3") = "Opcion: Configuracion de Estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                LUsuario.Text = SelvotoCls.SobreNombre
                CNumUsuario.Text = SelvotoCls.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        ' The command is created apart from the connection and attached only after Open succeeds.
        ' If opening fails, the catch redirects to the error page with the database and server
        ' names.
        Dim conx As SqlConnection = Nothing
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim mySQL, CadenaConexion As String

        CadenaConexion = Application("Conexion")
        mySQL = ""

        Try
            conx = New SqlConnection(CadenaConexion)
            conx.Open()
            cmd.Connection = conx
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        'codigo
        Try

            ' The subquery maps the work station Identificador to its station number, and the
            ' outer query reads that station's number and company name into the header.
            mySQL = "Select " & _
                            "NumEs, " & _
                            "RazonSocial " & _
                            "From TEstaciones " & _
                            "Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
            cmd.Parameters.AddWithValue("@Identificador", Session.Item("adaptador").ToString)
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = mySQL
            dr = cmd.ExecuteReader()
            ' The result of Read is not checked. If no work station matches the identifier,
            ' reading NumEs throws, and the catch sends the user to the work-station registration
            ' page instead of showing this one.
            dr.Read()
            CNumEs.Text = dr.Item("NumEs")
            LRazonSocialES.Text = dr.Item("RazonSocial")
            dr.Close()

        Catch
            conx.Close()
            Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
        End Try

        ' Only the first request binds here. On a postback the grid keeps its rows in view state
        ' until a handler calls DoDataBind.
        If Not Page.IsPostBack Then
            DoDataBind(False, 0)
        End If


        conx.Close()
        conx = Nothing

    End Sub


    ''' <summary>
    ''' Reloads every TTipoCambio row into DatosTipoCambio, newest start date first. It opens and
    ''' closes its own connection, separate from the one Page_Load holds. Editar and NumItemEditar
    ''' are not read in the body; the row shown in edit mode comes from
    ''' DatosTipoCambio.EditItemIndex, which callers set before calling.
    ''' </summary>
    Protected Sub DoDataBind( _
        ByVal Editar As Boolean, _
        ByVal NumItemEditar As Integer)


        Dim conx As SqlConnection = Nothing
        Dim cmd As New SqlCommand
        Dim adp As SqlDataAdapter = Nothing
        Dim DS As DataSet
        Dim dr As SqlDataReader = Nothing
        Dim mySQL, CadenaConexion As String

        CadenaConexion = Application("Conexion")
        mySQL = ""

        Try
            conx = New SqlConnection(CadenaConexion)
            conx.Open()
            cmd.Connection = conx
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Convert with style 21 gives year-month-day followed by the time, and char(10) keeps
            ' only the first ten characters, so the grid shows just the year-month-day part.
            ' Descripcion is trimmed on both sides before display.
            mySQL = "Select NumTipoCambio, Descripcion = LTrim(RTrim(Descripcion)), Valor, FechaInicio = Convert(char(10), FechaInicio, 21), FechaFin    = Convert(char(10), FechaFin   , 21) From TTipoCambio Order By FechaInicio Desc"
            adp = New SqlDataAdapter(mySQL, conx)
            DS = New DataSet
            adp.Fill(DS, "TTipoCambio")
            DatosTipoCambio.DataSource = DS.Tables("TTipoCambio").DefaultView
            DatosTipoCambio.DataBind()
        Catch
            ' Unlike the connection errors, this redirect passes back=-2 and hands the failing SQL
            ' text to QuitarCambioDeLinea along with the error description.
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(Err.Description, mySQL))
        Finally
            conx.Close()
            conx = Nothing
        End Try

    End Sub

    Private Sub DatosTipoCambio_PageIndexChanged( _
        ByVal source As Object, _
        ByVal e As DataGridPageChangedEventArgs) _
        Handles DatosTipoCambio.PageIndexChanged

        ' The grid only records the new page index. The rows must be bound again for that page to
        ' render.
        DatosTipoCambio.CurrentPageIndex = e.NewPageIndex
        Call DoDataBind(False, 0)

    End Sub

    Private Sub DatosTipoCambio_EditCommand( _
        ByVal source As Object, _
        ByVal e As DataGridCommandEventArgs) _
        Handles DatosTipoCambio.EditCommand

        ' Setting EditItemIndex to the clicked row and rebinding renders that row with its edit
        ' template, which provides the CDescripcion, CValor, CFechaInicio and CFechaFin text boxes
        ' read by UpdateCommand.
        DatosTipoCambio.EditItemIndex = e.Item.ItemIndex
        Call DoDataBind(True, e.Item.ItemIndex)

    End Sub

    Private Sub DatosTipoCambio_CancelCommand( _
        ByVal sender As Object, _
        ByVal e As DataGridCommandEventArgs) _
        Handles DatosTipoCambio.CancelCommand


        ' An index of -1 puts every row back in read-only display.
        DatosTipoCambio.EditItemIndex = -1
        Call DoDataBind(False, 0)

    End Sub


    ''' <summary>
    ''' Saves the edited row, writes a log row to TBitacora, then leaves edit mode and rebinds. A
    ''' failure in either statement redirects to the error page, so rebinding happens only after
    ''' both succeed.
    ''' </summary>
    Private Sub DatosTipoCambio_UpdateCommand( _
        ByVal sender As Object, _
        ByVal e As DataGridCommandEventArgs) _
        Handles DatosTipoCambio.UpdateCommand

        Dim conx As SqlConnection = Nothing
        Dim cmd As New SqlCommand
        Dim mySQL, CadenaConexion As String

        CadenaConexion = Application("Conexion")
        mySQL = ""

        Try
            conx = New SqlConnection(CadenaConexion)
            conx.Open()
            cmd.Connection = conx
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            mySQL = "Update TTipoCambio " & _
                    "Set " & _
                        "Descripcion = @Descripcion," & _
                        "Valor           = @Valor," & _
                        "FechaInicio    = @FechaInicio," & _
                        "FechaFin      = @FechaFin " & _
                    "Where NumTipoCambio = @NumTipoCambio"
            ' Each value is read from the edited row's text boxes and trimmed. Every value is sent
            ' as a string, so SQL Server converts Valor and both dates to the column types. No Set
            ' Dateformat precedes this statement, unlike the insert in BtnAlta_Click.
            cmd.Parameters.AddWithValue("@Descripcion", Trim(CType(e.Item.FindControl("CDescripcion"), System.Web.UI.WebControls.TextBox).Text))
            cmd.Parameters.AddWithValue("@Valor", Trim(CType(e.Item.FindControl("CValor"), System.Web.UI.WebControls.TextBox).Text))
            cmd.Parameters.AddWithValue("@FechaInicio", Trim(CType(e.Item.FindControl("CFechaInicio"), System.Web.UI.WebControls.TextBox).Text))
            cmd.Parameters.AddWithValue("@FechaFin", Trim(CType(e.Item.FindControl("CFechaFin"), System.Web.UI.WebControls.TextBox).Text))
            ' The key is taken from the first cell's text, so the grid's first column must display
            ' NumTipoCambio.
            cmd.Parameters.AddWithValue("@NumTipoCambio", e.Item.Cells(0).Text)

            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = mySQL
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            conx.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(ex.Message, mySQL))
        End Try


        Try
            mySQL = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            ' The same command object is reused. Clearing removes the update's five parameters,
            ' including its own @Descripcion, before the log parameters are added.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The log text uses the untrimmed box values joined with no separator. For example,
            ' description "Dolar" and value "17.5" are logged as "Actualizacion de Tipo Cambio:
            ' Dolar17.5".
            cmd.Parameters.AddWithValue("@Descripcion", "Actualizacion de Tipo Cambio: " & CType(e.Item.FindControl("CDescripcion"), System.Web.UI.WebControls.TextBox).Text & CType(e.Item.FindControl("CValor"), System.Web.UI.WebControls.TextBox).Text)
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = mySQL
            cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(Err.Description, mySQL))
        Finally
            conx.Close()
            conx = Nothing
        End Try

        DatosTipoCambio.EditItemIndex = -1
        Call DoDataBind(False, 0)

    End Sub

    Private Sub DatosTipoCambio_DeleteCommand( _
        ByVal sender As Object, _
        ByVal e As DataGridCommandEventArgs) _
        Handles DatosTipoCambio.DeleteCommand

        ' The label is filled from the row's display labels before the delete runs, because
        ' EliminarTipoCambio uses CTipoCambio.Text both in the log entry and in its error
        ' reference. For example, "Dolar" and "17.5" become "Dolar (17.5)".
        CTipoCambio.Text = CType(e.Item.FindControl("LDescripcion"), System.Web.UI.WebControls.Label).Text & " (" & CType(e.Item.FindControl("LValor"), System.Web.UI.WebControls.Label).Text & ")"
        Call EliminarTipoCambio(CInt(e.Item.Cells(0).Text))

    End Sub

    ''' <summary>
    ''' Deletes one exchange-rate row by key, logs the deletion, and rebinds the grid out of edit
    ''' mode. It depends on CTipoCambio.Text having been set by the caller.
    ''' </summary>
    Protected Sub EliminarTipoCambio(ByVal key As Integer)


        Dim conx As SqlConnection = Nothing
        Dim cmd As New SqlCommand
        Dim mySQL, CadenaConexion As String

        CadenaConexion = Application("Conexion")
        mySQL = ""

        Try
            conx = New SqlConnection(CadenaConexion)
            conx.Open()
            cmd.Connection = conx
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The key is an Integer, so the text appended to the statement is its decimal digits,
            ' with a sign if it is negative.
            mySQL = "Delete TTipoCambio Where NumTipoCambio = " & key.ToString
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = mySQL
            cmd.ExecuteNonQuery()
        Catch
            conx.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(Err.Description, mySQL))
        End Try


        Try
            mySQL = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            ' Clearing is kept for symmetry with the other log inserts. The delete itself added no
            ' parameters.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            cmd.Parameters.AddWithValue("@Descripcion", "Eliminacion de Tipo Cambio: " & CTipoCambio.Text)
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = mySQL
            cmd.ExecuteNonQuery()
        Catch
            ' Here the error reference repeats the description of the deleted row, so the error
            ' page can show which rate was affected.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=Eliminacion de TipoCambio: " & CTipoCambio.Text & "&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(Err.Description, mySQL))
        Finally
            conx.Close()
            conx = Nothing
        End Try

        DatosTipoCambio.EditItemIndex = -1
        Call DoDataBind(False, 0)

    End Sub

    ''' <summary>
    ''' Inserts a new rate from the add form, logs it, and rebinds the grid with no row in edit
    ''' mode.
    ''' </summary>
    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click

        Dim conx As SqlConnection = Nothing
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim mySQL, CadenaConexion As String

        CadenaConexion = Application("Conexion")
        mySQL = ""

        Try
            conx = New SqlConnection(CadenaConexion)
            conx.Open()
            cmd.Connection = conx
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' Set Dateformat dmy runs in the same batch as the insert, so the date strings from
            ' CFechaInicial and CFechaFinal are read day first, then month, then year.
            ' NumTipoCambio is not supplied by this statement.
            mySQL = "Set Dateformat dmy " & _
                    "Insert Into TTipoCambio (Descripcion, Valor, FechaInicio, FechaFin) Values (@Descripcion, @Valor, @FechaInicio, @FechaFin)"
            ' Description and value are sent untrimmed as strings. The dates come from .Value
            ' rather than .Text.
            cmd.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            cmd.Parameters.AddWithValue("@Valor", CValor.Text)
            cmd.Parameters.AddWithValue("@FechaInicio", CFechaInicial.Value)
            cmd.Parameters.AddWithValue("@FechaFin", CFechaFinal.Value)
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = mySQL
            cmd.ExecuteNonQuery()
        Catch
            conx.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(Err.Description, mySQL))
        End Try

        Try
            mySQL = "Insert Into TBitacora (NumUsuario, Descripcion) Values (@NumUsuario, @Descripcion)"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The log entry follows the deletion format, description then value in parentheses,
            ' for example "Alta de Tipo Cambio: Dolar (17.5)".
            cmd.Parameters.AddWithValue("@Descripcion", "Alta de Tipo Cambio: " & CDescripcion.Text & " (" & CValor.Text & ")")
            cmd.CommandTimeout = Variables.TimeOutCommand
            cmd.CommandText = mySQL
            cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=Alta de Tipo Cambio: " & CDescripcion.Text & " (" & CValor.Text & ")&error=" & _
            privivan.Codificar.QuitarCambioDeLinea(Err.Description, mySQL))
        Finally
            conx.Close()
            conx = Nothing
        End Try

        DatosTipoCambio.EditItemIndex = -1
        Call DoDataBind(False, 0)

    End Sub

    ''' <summary>
    ''' Returns to the configuration menu, the same page the privilege checks redirect to, but
    ''' without the mensaje flag.
    ''' </summary>
    Private Sub BtnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/selvoto_configuracion.aspx")
    End Sub

End Class
