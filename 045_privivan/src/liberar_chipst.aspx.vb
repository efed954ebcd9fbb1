Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing

Partial Class liberar_chipst
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request before the grid events: it refreshes the session identifier, copies it
    ''' into the idenvalidar hidden field, and checks permission 91 via ClassSelvoto. Any failure
    ''' while getting the identifier redirects to the error page with code 1100.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Obtencion y verificacion del identificador
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)

            'Para guardar datos en el hidden idenvalidar
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ' Permiso returns one of four codes, and each Case below handles one. 0 is a failed check,
        ' -1 is no privilege, 1 is granted, and 2 is a suspended user. Any other value matches no
        ' branch, so the page keeps loading without filling LUsuario or CNumUsuario.
        Dim Selvoto As New ClassSelvoto

        'Verificacion de permisos
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            ' Err.Description here holds whatever error Permiso left behind, so the error page
            ' receives that text.
            Case 0 'Permiso denegado por error
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 'Privilegio denegado
                ' The four session messages are set before redirecting with mensaje=1. The
                ' suspended case below uses the same route.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Liberar Identificadores"
                Session("mensaje3") = "Opcion: Configuracion de Estacion"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1 'Permiso concedido
                LUsuario.Text = Selvoto.SobreNombre
                ' CNumUsuario keeps the user number so LiberarChips can write it to TBitacora.
                CNumUsuario.Text = Selvoto.NumUsuario

            Case 2 'usuario suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select

        'Verificar si es postback para llamar a la funcion de buscar datos en la BD
        If Not Page.IsPostBack Then
            ' Only the first load binds here. On postbacks the paging, search and edit handlers
            ' run after Page_Load and rebind with the page index they need.
            DoDataBind(Me.txtMesesSinConsumir.Text)
        End If

    End Sub

    'Actualiza los datos cargados para cada pagina (paginando)
    Protected Sub DoDataBind(ByVal Meses As String)
        Dim MesesAtras As Integer
        Try
            ' Implicit String to Integer conversion. "6" gives 6, and "2.5" rounds to 2. Empty or
            ' non-numeric text throws, which shows the alert and leaves the grid as it was.
            MesesAtras = Meses
        Catch
            Mensaje.alert("NUMERO DE MESES NO VALIDO")
            Exit Sub
        End Try
        ' The label shows the cutoff: today minus MesesAtras months, so 6 gives the date six
        ' months ago. The same expression is the cutoff compared below.
        lblResultados.Text = "Resultados: Identificadores inactivos hasta la fecha " & DateAdd(DateInterval.Month, -MesesAtras, Now).ToShortDateString

        Dim dtaAd As SqlDataAdapter
        Dim Conexion As SqlConnection = Nothing
        dtaAd = Nothing
        Dim DatSet As DataSet
        Dim Query As String = Nothing
        Dim StConnection As String = Application("Conexion")

        Try 'Creando la conexion
            Conexion = New SqlConnection(StConnection)
            Conexion.Open()
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try 'Ejecutando la consulta
            ' MesesAtras is an Integer, so only digits and a sign reach the SQL text. For
            ' conductors or vehicles, the WHERE keeps companies with at least one row whose
            ' identificador differs from the all-zero string, and none of those rows sold after
            ' @FechaAtras. Cond and Vehi are built as Str(count), which is 10 characters
            ' right-justified, plus a label, a comma and the latest FechaUltVenta as yyyy-mm-dd. A
            ' missing FechaUltVenta counts as 1900-01-01.
            Query = "Declare @MesesAtras int, @FechaAtras datetime " & _
                    "Set @MesesAtras = " & MesesAtras.ToString & " " & _
                    "Set @FechaAtras = DATEADD(month, -@MesesAtras, getdate()) " & _
                    "Select NumEmpresa, Siglas, RazonSocial, RFC, Direccion=Left(Direccion,12), EstadoOper, " & _
                    " TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa), " & _
                    "Cond = (Select Str(COUNT(*))+' Conductor(es), '+CONVERT(char(10),MAX(IsNull(FechaUltVenta, '1900-01-01')), 21) From TConductores Where NumEmpresa = TEmpresas.NumEmpresa and identificador <> '0000000000000000'), " & _
                    "Vehi = (Select Str(COUNT(*))+' Vehiculo(s), '+CONVERT(char(10),MAX(IsNull(FechaUltVenta, '1900-01-01')), 21) From TVehiculos   Where NumEmpresa = TEmpresas.NumEmpresa and identificador <> '0000000000000000') " & _
                    "From TEmpresas  " & _
                    "Where	NumEmpresa > 0 and " & _
                    "((Select COUNT(*) From TConductores Where NumEmpresa = TEmpresas.NumEmpresa and FechaUltVenta > @FechaAtras and identificador <> '0000000000000000') = 0 and  " & _
                    "(Select COUNT(*) From TConductores Where NumEmpresa = TEmpresas.NumEmpresa and identificador <> '0000000000000000') > 0) or " & _
                    "((Select COUNT(*) From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa and FechaUltVenta > @FechaAtras and identificador <> '0000000000000000') = 0 and " & _
                    "(Select COUNT(*) From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa and identificador <> '0000000000000000') > 0)  " & _
                    "Order by Razonsocial "
            ' The adapter uses the connection opened above. It is closed only in the Finally at
            ' the end.
            dtaAd = New SqlDataAdapter(Query, Conexion)

            'Llenando conjunto de datos
            DatSet = New DataSet
            dtaAd.Fill(DatSet, "TEmpresas")

            'Enlazando con grid
            DatosEmpresa.DataSource = DatSet.Tables("TEmpresas").DefaultView
            ' DataBind applies CurrentPageIndex, so Items then holds only the rows of the
            ' displayed page.
            DatosEmpresa.DataBind()

            'Buscando los colores
            Dim i As Integer
            For i = 0 To DatosEmpresa.Items.Count - 1
                ' Cells(1) is compared as text. "0" gets white on red and "2" gets red on white.
                ' Other values keep the grid's style.
                If DatosEmpresa.Items(i).Cells(1).Text = "0" Then
                    DatosEmpresa.Items(i).BackColor = Color.Red
                    DatosEmpresa.Items(i).ForeColor = Color.White
                ElseIf DatosEmpresa.Items(i).Cells(1).Text = "2" Then
                    DatosEmpresa.Items(i).BackColor = Color.White
                    DatosEmpresa.Items(i).ForeColor = Color.Red
                End If

                Dim FechaHastaCond As Date
                Dim FechaHastaVehi As Date
                Dim Fechas As Array
                Dim FechasVehi As Array
                Dim CadenaFecha As String
                Dim CadenaFechaVehi As String
                Try
                    ' This parsing expects text like "         3 Conductor(es), YYYY-MM-DD".
                    ' Splitting on the comma gives the date part, and splitting that on "-" gives
                    ' year, month and day. The leading space in the year is tolerated by the
                    ' implicit integer conversion.
                    CadenaFecha = DatosEmpresa.Items(i).Cells(5).Text
                    Fechas = CadenaFecha.Split(",")(1).Split("-")
                    FechaHastaCond = New Date(Fechas(0), Fechas(1), Fechas(2))

                    'Si la fecha hasta conserva la fecha buscada, se determinan los conductores que se pueden liberar
                    If FechaHastaCond > DateAdd(DateInterval.Month, -MesesAtras, Now) Then
                        ' A latest sale after the cutoff means the conductors are still in use.
                        ' Gray marks the cell as not releasable. A 1900-01-01 default is never
                        ' after the cutoff, so it stays releasable.
                        DatosEmpresa.Items(i).Cells(5).ForeColor = Color.Gray
                    End If
                Catch exc As Exception
                    ' With zero matching rows, the SQL MAX is NULL, which makes the whole Cond
                    ' expression NULL. The cell then has no comma, so indexing (1) throws and
                    ' lands here. Gray here also stops EditCommand from releasing this side.
                    DatosEmpresa.Items(i).Cells(5).Text = "SIN CONDUCTORES"
                    DatosEmpresa.Items(i).Cells(5).ForeColor = Color.Gray
                End Try

                Try
                    CadenaFechaVehi = DatosEmpresa.Items(i).Cells(6).Text
                    FechasVehi = CadenaFechaVehi.Split(",")(1).Split("-")
                    FechaHastaVehi = New Date(FechasVehi(0), FechasVehi(1), FechasVehi(2))

                    'Si la fecha hasta conserva la fecha buscada, se determinan los vehiculos que se pueden liberar
                    If FechaHastaVehi > DateAdd(DateInterval.Month, -MesesAtras, Now) Then
                        ' Same test as the conductor cell, applied to the vehicle column.
                        DatosEmpresa.Items(i).Cells(6).ForeColor = Color.Gray
                    End If
                Catch exc As Exception
                    ' Reached for the same reason as "SIN CONDUCTORES": there is no
                    ' comma-separated date to parse.
                    DatosEmpresa.Items(i).Cells(6).Text = "SIN VEHICULOS"
                    DatosEmpresa.Items(i).Cells(6).ForeColor = Color.Gray
                End Try
            Next
        Catch
            ' Redirects with back=-2. Query is also handed to QuitarCambioDeLinea along with the
            ' error text.
            Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, Query))
        Finally
            ' Runs after success or failure of the query. It assumes the connection was created
            ' above.
            Conexion.Close()
            Conexion = Nothing
        End Try
    End Sub

    Private Sub DatosEmpresa_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEmpresa.PageIndexChanged
        ' The new index must be set before DoDataBind, which binds whatever CurrentPageIndex
        ' holds.
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        'Actualiza los datos cargados para cada pagina (paginando)
        DoDataBind(Me.txtMesesSinConsumir.Text)
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        ' A new search can return fewer pages. Resetting to 0 keeps the DataGrid from rejecting a
        ' page index at or beyond the new PageCount.
        DatosEmpresa.CurrentPageIndex = 0
        'Actualiza los datos cargados para cada pagina (paginando)
        DoDataBind(Me.txtMesesSinConsumir.Text)
    End Sub

    ''' <summary>
    ''' The grid's Edit command is used as the release action for one company row. It collects which
    ''' sides can be released, then calls LiberarChips.
    ''' </summary>
    Private Sub DatosEmpresa_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.EditCommand
        'Variables
        Dim Titulo As String
        Dim FechaCadena As String
        ' These stay empty for a side that is gray, and an empty value means that side is skipped.
        Dim TextoConductores As String = ""
        Dim TextoVehiculos As String = ""


        'Validando si se puede gestionar la fila actual
        If e.Item.Cells(0).Text > "0" Then
            'Se obtienen: numero de empresa, numero de usuario y cadena de titulo
            CCond.Text = ""
            ' Both hidden values are cleared first so counts from a previously clicked row cannot
            ' carry over. LiberarChips acts only on the non-empty ones.
            CVehi.Text = ""
            ' LiberarChips reads the company number from CNumEmpresa when building its parameters.
            CNumEmpresa.Text = e.Item.Cells(0).Text
            Titulo = "Seguro de liberar los "

            'Verificando si alguna cadena de los conductores o vehiculos esta activa
            If e.Item.Cells(5).ForeColor <> Color.Gray Then 'Conductores
                ' Only a side not marked gray by DoDataBind is taken, so "SIN CONDUCTORES" and
                ' recently used conductors are skipped.
                FechaCadena = e.Item.Cells(5).Text
                ' Keeps the text before the comma. For example, "         3 Conductor(es),
                ' YYYY-MM-DD" becomes "3 Conductor(es)", which is later logged in TBitacora.
                TextoConductores = FechaCadena.Split(",")(0).Trim
                CCond.Text = TextoConductores
            End If

            If e.Item.Cells(6).ForeColor <> Color.Gray Then 'Vehiculos
                ' Same extraction for the vehicle cell.
                FechaCadena = e.Item.Cells(6).Text
                TextoVehiculos = FechaCadena.Split(",")(0).Trim
                CVehi.Text = TextoVehiculos
            End If

            'Creando el titulo del Mensaje
            If TextoConductores <> "" Then
                Titulo &= "\n" & TextoConductores
            End If

            If TextoVehiculos <> "" Then
                If TextoConductores <> "" Then
                    Titulo &= " y \n" & TextoVehiculos
                Else
                    Titulo &= "\n" & TextoVehiculos
                End If
            End If
            ' The cell text is converted implicitly to the Integer Key.
            LiberarChips(e.Item.Cells(0).Text)
        End If

    End Sub

    ''' <summary>
    ''' Releases a company's identifiers inside one transaction. For each side flagged in CCond or
    ''' CVehi, it frees the identifiers in TIdentificadores, sets the owners' identificador to the
    ''' all-zero string, and logs the action. It then commits and rebinds the grid.
    ''' </summary>
    Protected Sub LiberarChips(ByVal Key As Integer)
        Dim Comando As SqlCommand
        Dim Query As String
        Dim Conexion As SqlConnection = Nothing
        Comando = New SqlCommand
        Dim Transaccion As SqlTransaction = Nothing
        Dim StConnection As String = Application("Conexion")
        Query = ""

        Try
            Conexion = New SqlConnection(StConnection)
            Conexion.Open()
            ' One command object is reused for every statement, so each one shares the same
            ' connection and transaction.
            Comando.Connection = Conexion
            'Si algun paso falla, Conexion.Close() deshace la transaccion pendiente
            Transaccion = Conexion.BeginTransaction()
            Comando.Transaction = Transaccion
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Liberar Conductores
        If CCond.Text <> "" Then
            Try
                Query = "Update TIdentificadores " & _
                        "Set TLocalizacionId = 1, NumProp = 0 " & _
                        "Where Identificador in (" & _
                            "Select Identificador From TConductores " & _
                            "Where Identificador <> '0000000000000000' and NumEmpresa = @NumEmpresa)"
                ' Clearing is needed because the command is reused, and the previous statement's
                ' parameters would otherwise remain.
                Comando.Parameters.Clear()
                ' The value is passed as text, and SQL Server converts it to NumEmpresa's type
                ' when comparing.
                Comando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Query
                ' This must run before TConductores is cleared. The subquery finds the identifiers
                ' through TConductores, so running it afterwards would match nothing.
                Comando.ExecuteNonQuery()
            Catch Exc As Exception
                Conexion.Close()
                ' Redirect ends the request, so no later statement or the Commit runs.
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Exc.Message, Query))
            End Try

            Try 'Actualizar tarjeta de conductores
                ' After this, those rows match the all-zero string, which every filter on this
                ' page excludes. The company can therefore drop out of the next search.
                Query = "Update TConductores Set Identificador = '0000000000000000' " & _
                        "Where Identificador <> '0000000000000000' and NumEmpresa = @NumEmpresa"
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Query
                Comando.ExecuteNonQuery()
            Catch Exc As Exception
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Exc.Message, Query))
            End Try

            Try 'Registrar movimiento en bitacora
                Query = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) " & "Values (@NumUsuario, @NumEmpresa, @Descripcion)"
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                Comando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                ' The description joins a fixed prefix with the count text, for example "Lib Iden
                ' Cond, 3 Conductor(es)".
                Comando.Parameters.AddWithValue("@Descripcion", "Lib Iden Cond, " & CCond.Text)
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Query
                Comando.ExecuteNonQuery()
            Catch Exc As Exception
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Exc.Message, Query))
            End Try
        End If

        'Liberar Vehiculos
        If CVehi.Text <> "" Then
            Try 'Liberar los identificadores de los Vehiculos
                ' As with conductors, this must precede clearing TVehiculos, because the subquery
                ' reads identifiers from that table.
                Query = "Update TIdentificadores " & _
                        "Set TLocalizacionId = 1, NumProp = 0 " & _
                        "Where Identificador in (" & _
                            "Select Identificador From TVehiculos " & _
                            "Where Identificador <> '0000000000000000' and NumEmpresa = @NumEmpresa)"
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Query
                Comando.ExecuteNonQuery()
            Catch Exc As Exception
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Exc.Message, Query))
            End Try

            Try 'Actualizar tarjeta de vehiculos
                ' Vehicle rows get the same all-zero value as the conductor rows.
                Query = "Update TVehiculos Set Identificador = '0000000000000000' " & _
                        "Where Identificador <> '0000000000000000' and NumEmpresa = @NumEmpresa"
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Query
                Comando.ExecuteNonQuery()
            Catch Exc As Exception
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Exc.Message, Query))
            End Try

            Try 'Registrar movimiento en bitacora
                Query = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) " & "Values (@NumUsuario, @NumEmpresa, @Descripcion)"
                Comando.Parameters.Clear()
                Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
                Comando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
                ' The logged text uses the vehicle count taken from the grid.
                Comando.Parameters.AddWithValue("@Descripcion", "Lib Iden Vehi, " & CVehi.Text)
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = Query
                Comando.ExecuteNonQuery()
            Catch Exc As Exception
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-2&err=-1&error=" & Codificar.QuitarCambioDeLinea(Exc.Message, Query))
            End Try
        End If

        'Informar del proceso terminado y quitar el registro
        Transaccion.Commit()
        ' Closing happens only after Commit, so the released changes are kept.
        Conexion.Close()
        ' The alert is queued before the grid is rebound below.
        Mensaje.alert("PROCESO REALIZADO CORRECTAMENTE")
        Dim Indice As Integer = DatosEmpresa.CurrentPageIndex
        Dim TotalIndices As Integer = DatosEmpresa.PageCount
        ' These values are read before rebinding, so they describe the grid as it was when the
        ' user clicked.
        Dim ItemsActual As Integer = DatosEmpresa.Items.Count

        'Para verificar problemas con el regresion de pagina
        If ItemsActual = 1 And Indice + 1 = TotalIndices And Indice > 0 Then
            ' The released company may stop matching the search. If it was the only row on the
            ' last page, for example index 2 of 3 pages, the index moves to 1 (PageCount - 2).
            ' This keeps the rebind from asking for a page that no longer exists.
            DatosEmpresa.CurrentPageIndex = DatosEmpresa.PageCount - 2
        End If
        ' Rebinding recomputes the list and colours with the same month count.
        DoDataBind(Me.txtMesesSinConsumir.Text)
    End Sub

End Class
