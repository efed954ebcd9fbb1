Imports System.Data.SqlClient
Partial Public Class abono_cargo_despachador
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Page_Init runs before Page_Load, so InitializeComponent has already run when the session
    ''' identifiers are read.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region
    'Variables de importancia Identificador de usuario, conexion a la base de datos, secuencia de estado, número de página.
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'variables de conexion Globales*****
        '************************************
        Try
            'Obtiene la cadena que identifica al usuario como tal en esta base de datos y se almacena en sesión
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' The identifier returned here replaces the one in session and is written to the
            ' idenvalidar hidden field on every request, postbacks included; Llenar_datos later
            ' checks permissions with this same session value.
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), TipoIdentificador.DeUsoUnico)
            idenvalidar.Value = Session("idenvalidar")

        Catch
            ' Any failure while getting the identifiers goes to the error page with code 1100, and
            ' the error text is first passed through Codificar.QuitarCambioDeLinea before it is
            ' placed in the query string.
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '************************************

        If Not Page.IsPostBack Then
            ' On postbacks the labels keep their view-state values; BtnAceptar_Click reloads them
            ' itself by calling Llenar_datos after the commit.
            Llenar_datos()
        End If

    End Sub
    '************************************************************************************************
    Private Sub Llenar_datos()

        'variables de conexion Local*****
        Dim Comando As Data.SqlClient.SqlCommand
        Dim Conexion As SqlConnection = Nothing
        Comando = New Data.SqlClient.SqlCommand
        Dim Datos As SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim CadenaConexion As String = Application("Conexion")
        Dim NumDespachador As Integer

        ' The request value is converted to Integer implicitly, so a posted "12" becomes 12, and
        ' only digits reach the Where clause built below.
        NumDespachador = Request("NumDespachador")

        '***********************************
        Try
            ' The connection is opened before the permission check so that each Select Case branch
            ' that leaves the page can close it first.
            Conexion = New SqlConnection(CadenaConexion)
            Conexion.Open()
            'Se asigna a la conexion activa al comando**
            Comando.Connection = Conexion

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Info_usuario As New ClassSelvoto
        ' Permiso returns one of four states for this privilege, and only the Autorizado branch
        ' lets the page fill its labels; the NumUsuario it copies into CNumUsuario is later sent
        ' as @NumUsuario by BtnAceptar_Click.
        Select Case Info_usuario.Permiso(Application("Conexion"), Session("idenvalidar"), PRIVILEGIOS.ABONO_CARGO_A_DESPACHADOR)
            Case Variables.Permiso.Denegar        '0
                Conexion.Close()
                ' Response.Redirect ends the response here, so the dispatcher query below runs
                ' only when no branch redirects.
                Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))

            Case Variables.Permiso.NoOtorgado     '-1
                ' NoOtorgado and Suspendido both go to selvoto_operacion.aspx with mensaje=1 and
                ' carry their three lines of text through session.
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Cargo o Abono a Despachador"
                Session("mensaje3") = "Opcion: Cargo y Abono a Despachador"
                Conexion.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")

            Case Variables.Permiso.Autorizado    '1
                LUsuario.Text = Info_usuario.SobreNombre    ' Datos Tomados de la BD
                CNumUsuario.Text = Info_usuario.NumUsuario ' Datos Tomados de la BD

            Case Variables.Permiso.Suspendido      '2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Conexion.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        Try
            ' The result of Datos.Read is not checked, so when no row matches NumDesp, reading the
            ' columns throws and the Catch redirects with code 163 and the dispatcher number as
            ' ref.
            SQL = "Select	NumDesp, Nombre, SobreNombre, Saldo, CreditoMax " & _
                  "From TDespachadores " & _
                  "Where NumDesp= " & NumDespachador.ToString

            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = SQL
            Datos = Comando.ExecuteReader
            Datos.Read()

            '---------- Datos del Despachador -----------
            CNumDespachador.Text = Datos("NumDesp")
            CNombre.Text = Datos("Nombre")
            CSobreNombre.Text = Datos("SobreNombre")

            ' FormatCurrency follows the current culture; for example, 1500 is shown as $1,500.00
            ' under en-US.
            CCreditoMax.Text = FormatCurrency(Datos("CreditoMax"))
            CSaldo.Text = FormatCurrency(Datos("Saldo"))

        Catch
            'Error al abrir datos del Despachador
            Response.Redirect(Application("PaginaError") & "?back=-1&err=163&ref=" & NumDespachador.ToString & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            ' Finally closes the connection on both paths, including after the redirect in the
            ' Catch.
            Conexion.Close()
            Conexion = Nothing
            If Datos IsNot Nothing Then Datos.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs the credit or charge, the optional print request and the optional cut assignment inside
    ''' one transaction. On the first failing step it rolls back, closes the connection and
    ''' redirects; otherwise it commits, clears the inputs and reloads the dispatcher data.
    ''' </summary>
    Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
        ' Failing validators stop the click here, before any connection is opened.
        If Not Page.IsValid Then
            Exit Sub
        End If
        'variables de conexion Local*****
        Dim Comando As Data.SqlClient.SqlCommand
        Dim Conexion As SqlConnection = Nothing
        Comando = New Data.SqlClient.SqlCommand
        Dim Datos As SqlDataReader = Nothing
        Dim SQL As String = ""
        Dim CadenaConexion As String = Application("Conexion")
        Dim Tran As SqlTransaction = Nothing
        Dim Cod_Operacion As Integer
        Dim Id_estacion As Integer
        Dim NumMov As Integer
        Dim NumCorteTurno As Integer
        Dim Descripcion As String = ""
        '***********************************

        'Obtiene el identificador que se envio por medio de la forma

        '************************************
        Try
            ' Session("adaptador") takes the IDSession value and is mirrored into the hidden
            ' field, and that value is then sent as @Identificador to find the workstation.
            Session("adaptador") = Session("IDSession")
            adaptador.Value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '************************************


        '***********************************
        Try
            Conexion = New SqlConnection(CadenaConexion)
            Conexion.Open()
            ' Every later command runs on this transaction through Comando.Transaction, because
            ' SqlCommand throws when it executes on a connection that has a pending transaction
            ' without that transaction assigned.
            Tran = Conexion.BeginTransaction
            'Se asigna a la conexion activa al comando**
            Comando.Connection = Conexion
            Comando.Transaction = Tran

        Catch
            Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Try
            ' Parameters stay in Comando.Parameters for every later statement, so @NumDesp, added
            ' further down, is reused by the cut query and @Monto is reused by the print insert.
            Comando.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString)
            SQL = "Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador"
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = SQL
            Datos = Comando.ExecuteReader
            Datos.Read()
            ' When no workstation matches the identifier, Read returns False and reading NumEs
            ' throws, which leads to rollback and error 19 with the identifier as ref.
            Id_estacion = Datos("NumEs")
            Datos.Close()
        Catch
            'Error al leer el NumEs
            If Datos IsNot Nothing Then Datos.Close()
            Tran.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=19&ref=" & Session("adaptador") & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        '***************
        'Se realiza el abono o el cargo
        '******************
        Select Case TipoMovimiento.SelectedItem.Value
            ' Only these two Tipo_Mov values set SQL and Cod_Operacion. Id_estacion is
            ' concatenated as a number, while the other values go as parameters, and Cod_Operacion
            ' doubles as the error code if the procedure or the commit fails.
            Case Variables.Tipo_Mov.Abono_Despachador
                SQL = "Exec AbonoDespachador " & Id_estacion.ToString & ", @NumDesp, @NumUsuario, @Monto, @Descripcion"
                Cod_Operacion = PTmp.Abono_Despachador
                Descripcion = "Se Completo la Transaccion de Abono a Despachador: " & Trim(CNombre.Text)

            Case Variables.Tipo_Mov.Cargo_Despachador
                SQL = "Exec CargoDespachador " & Id_estacion.ToString & ", @NumDesp, @NumUsuario, @Monto, @Descripcion"
                Cod_Operacion = PTmp.Cargo_Despachador
                Descripcion = "Se Completo la Transaccion de Cargo a Despachador: " & Trim(CNombre.Text)
        End Select

        Try
            ' The values are taken as strings from the text controls, and AddWithValue sends them
            ' as string parameters for SQL Server to convert to the procedure's parameter types.
            Comando.Parameters.AddWithValue("@NumDesp", CNumDespachador.Text)
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            Comando.Parameters.AddWithValue("@Monto", CMonto.Text)
            Comando.Parameters.AddWithValue("@Descripcion", CDescripcion.Text)
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = SQL
            Comando.ExecuteNonQuery()
            ' The success text is passed to Mensaje.alert right after the procedure runs, before
            ' the identity read, the optional steps and the commit.
            Mensaje.alert(Descripcion)
        Catch
            Tran.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=" & Cod_Operacion.ToString & "&ref=" & CNumDespachador.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        'Obtiene el NumMov de la operacion recien ejecutada
        Try
            Comando.CommandTimeout = Variables.TimeOutCommand
            ' @@IDENTITY returns the last identity value generated in this connection's session,
            ' and that value is taken as the NumMov of the movement inserted by the procedure,
            ' since the read runs on the same connection and transaction.
            Comando.CommandText = "Select @@IDENTITY as ident"
            Datos = Comando.ExecuteReader
            Datos.Read()
            NumMov = Datos("ident")
            Datos.Close()
        Catch
            If Datos IsNot Nothing Then Datos.Close()
            Tran.Rollback()
            Conexion.Close()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        ' The print request reuses @Monto from the earlier parameters. @NumImpresora takes
        ' NumImpAutoServicio from the TEstaciones rows with NumEs > 0, and when several rows
        ' match, the variable assignment keeps the value from the last row read.
        If chkImprimir.Checked Then
            Try
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = "Declare @NumImpresora int " & _
                                      "Select @NumImpresora = NumImpAutoServicio " & _
                                      "From TEstaciones " & _
                                      "Where NumEs > 0 " & _
                                      "Insert Into TImpresionesPend (NumEs, NumMov, NumImpresora, Monto) Values (" & _
                                      Id_estacion.ToString & ", " & NumMov.ToString & ", @NumImpresora, @Monto)"
                Comando.ExecuteNonQuery()
            Catch
                Tran.Rollback()
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try
        End If

        '***********************
        'Si tiene Abono Automatico
        '***********************
        If ChkAjuste.Checked Then
            'Se obtiene el numCorteTurno
            If Session("cortesPC") = 0 Then
                'Se calcula el corte por el corteTurno de la estacion
                SQL = "Select Top 1 NumCorteTurno " &
                      "From TCortesTurno " &
                      "Where NumDespachador = @NumDesp And " &
                        "Estado = 2 " &
                      "Order By Fecha Desc"
            Else
                'Se calcula el corte por el despachador
                SQL = "Select Top 1 NumCorteTurno " &
                      "From TCortesTurnoDetallesDesp " & _
                      "Where NumDespachador = @NumDesp " & _
                      "Order By FechaFinal Desc"
            End If

            ' The query chosen above depends on Session("cortesPC"): 0 takes the newest
            ' TCortesTurno row with Estado = 2 by Fecha, any other value takes the newest
            ' TCortesTurnoDetallesDesp row by FechaFinal, and both filter on the @NumDesp
            ' parameter already added.
            Try
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = SQL
                Datos = Comando.ExecuteReader
                Datos.Read()
                ' When the dispatcher has no matching cut, Read returns False and this line
                ' throws, which rolls back the whole movement rather than saving it without a cut.
                NumCorteTurno = Datos("NumCorteTurno")
                Datos.Close()
            Catch
                If Datos IsNot Nothing Then Datos.Close()
                Tran.Rollback()
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            '---------------------
            ' Se actualiza el numcorteTurno
            '----------------------
            Try
                ' Both values are Integers, so the statement text holds only numbers, and it
                ' attaches the new movement to the cut found above.
                SQL = "Update TMovs Set NumCorteTurno = " & NumCorteTurno.ToString & " Where NumMov = " & NumMov.ToString
                Comando.CommandTimeout = Variables.TimeOutCommand
                Comando.CommandText = SQL
                Comando.ExecuteNonQuery()
            Catch
                Tran.Rollback()
                Conexion.Close()
                Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
            End Try
        End If

        Try
            ' The movement, the print request and the cut update become permanent together here;
            ' if the commit fails, the Catch rolls back and redirects with the operation's error
            ' code.
            Tran.Commit()
        Catch
            Tran.Rollback()
            Response.Redirect(Application("PaginaError") & "?back=-1&err=" & Cod_Operacion.ToString & "&ref=" & CNumDespachador.Text & "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        ' Clearing the inputs and then calling Llenar_datos shows the dispatcher's Saldo and
        ' CreditoMax after the movement and runs the permission check again.
        CMonto.Text = ""
        CDescripcion.Text = ""

        Llenar_datos()
    End Sub

    ''' <summary>
    ''' Only the CSS class of the amount box changes with the movement type; no data is read or
    ''' written.
    ''' </summary>
    Private Sub TipoMovimiento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TipoMovimiento.SelectedIndexChanged
        Select Case TipoMovimiento.SelectedItem.Value
            Case Variables.Tipo_Mov.Abono_Despachador
                CMonto.CssClass = "Abono"
            Case Variables.Tipo_Mov.Cargo_Despachador
                CMonto.CssClass = "Cargo"
        End Select

    End Sub
End Class
