Public Class listar_empresas
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "
    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada al método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub
#End Region


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables.Item("REMOTE_ADDR"))
            Session("idenvalidar") = Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            idenvalidar.Value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&" + "error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim TipoEmpresas As String
        Dim Permisos As New ClassSelvoto
        TipoEmpresas = ""

        'En esta pagina SIEMPRE se verificaran permisos
        Select Case Permisos.Permiso(Application("Conexion"), Session("idenvalidar"), Request("opcion"))
            Case 0
                'Permisos.Permiso() Regresa 0 Base de datos caida o error en la misma
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&" + "ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                'Permisos.Permiso() Regresa No Tiene Privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje4") = ""

                Select Case Request("opcion")
                    Case "11" 'Baja de Empresas
                        Session("mensaje2") = "Privilegio Denegado: Baja Empresa"
                        Session("mensaje3") = "Opcion: Eliminar Empresa"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case "15" 'Consulta de Empresas
                        Session("mensaje2") = "Privilegio Denegado: Consulta Empresa"
                        Session("mensaje3") = "Opcion: Consultar Empresa"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case "12" 'Modificar Empresas
                        Session("mensaje2") = "Privilegio Denegado: Modificar Empresa"
                        Session("mensaje3") = "Opcion: Editar Empresa"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case "14" 'Suspender Empresas
                        Session("mensaje2") = "Privilegio Denegado: Suspender/Activar Empresa"
                        Session("mensaje3") = "Opcion: Suspender Empresa"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                    Case "13" 'Abono/Cargo Empresas
                        Session("mensaje2") = "Privilegio Denegado: Abono/Cargo Empresa"
                        Session("mensaje3") = "Opcion: Cargo y Abono a Empresa"
                        Response.Redirect("/privivan/selvoto.asp?mensaje=1")
                End Select

            Case 1
                'Permisos.Permiso() Regresa 1 Tiene privilegio valido
                LUsuario.Text = Permisos.SobreNombre
                CNumUsuario.Text = Permisos.NumUsuario

                Select Case Request("opcion")
                    Case "11" 'Baja de Empresas
                        Titulo.Text = "Selección de Empresas para Baja"
                        hdnAccion.Value = "BAJA"
                        'Para la Baja de Empresas puede seleccionar de Las operando, de las Suspendidas y
                        '     no puede las Dadas de Baja Temporalmente
                        TipoEmpresas = "0,1,2"
                    Case "15" 'Consulta de Empresas
                        Titulo.Text = "Selección de Empresas para Consulta"
                        'Para Consulta puede seleccionar de Las operando, de las Suspendidas y
                        '     no puede las Dadas de Baja Temporalmente
                        TipoEmpresas = "0,1,2"
                    Case "12" 'Modificar Empresas
                        Titulo.Text = "Selección de Empresas para Modificacion"
                        'Idem caso anterior
                        TipoEmpresas = "0,1,2"
                    Case "14" 'Suspender Empresas
                        Titulo.Text = "Selección de Empresas para Susp/Activar"
                        hdnAccion.Value = "SUSPENDERACTIVAR"
                        'Idem a caso anterior
                        TipoEmpresas = "0,1,2"
                    Case "13" 'Abono/Cargo Empresas
                        Titulo.Text = "Selección de Empresas para Cargo/Abono"
                        'Para el cargo y abono de empresas  puede seleccionar de Las operando, de las Suspendidas y
                        '     no puede las Dadas de Baja Temporalmente
                        TipoEmpresas = "1,2"
                End Select

            Case 2
                'Permisos.Permiso() Regresa 2 Usuario esta suspendido
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                Response.Redirect("/privivan/selvoto.asp?mensaje=1")
        End Select

        'Introducir el código del usuario en la página
        If Not Me.Page.IsPostBack Then
            Dim Sql As String
            Sql = ""

            Dim Busqueda As String = Replace(CStr(Session("CBusqueda")), "'", "''")

            Sql = "Set DateFormat dmy " & _
            "Select top 100 NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, FechaUltCargo=isnull(FechaUltCargo,'01-01-2003'), FechaUltAbono=isnull(FechaUltAbono,'01-01-2003'), TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa), " & _
            "NumVehiculos=(Select Count(*) From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa), " & _
            "NumConductores=(Select Count(*) From TConductores Where NumEmpresa = TEmpresas.NumEmpresa) " & _
            "From TEmpresas " & _
            "Where TipoEmpresa in (" & TipoEmpresas & ") and " & _
            "NumEmpresa > 0 and " & _
            "RazonSocial <> 'BORRADO.' and " & _
            "(RazonSocial Like '%" + Busqueda + "%' or Siglas Like '" + Busqueda + "%' or RFC Like '" + Busqueda + "%' or NumeroCuenta Like '" + Busqueda + "%') " & _
            "Order By RazonSocial"

            'Agregamos el SQL al cache
            Session("Sql") = Sql

            'Hacemos el Bind a la tabla
            DoDataBind(Sql)

            If Session("CBusqueda") <> "" Then
                CBusqueda.Text = Session("CBusqueda")
            End If

            'Le ponemos el OnKeyPress
            CBusqueda.Attributes.Add("onkeypress", "javascript: submitbuscar('BtnBuscar');")
        End If

        If Avance.Value = "1" Then
            Javascript.SetFocusControl("CBusqueda", Page)
        End If
    End Sub

    Protected Sub DoDataBind(ByVal Sql As String)
        Dim Adaptador As SqlClient.SqlDataAdapter
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Adaptador = Nothing
        Dim Dataset As DataSet = Nothing
        Dim Cadena As String

        'Ponermos la cadena de conexion en una variable de sesión de tipo string
        Cadena = Application("Conexion")

        Try
            'Hacemos la conexión
            Conexion = New System.Data.SqlClient.SqlConnection(Cadena)
            'Abrimos la conexión
            Conexion.Open()
        Catch
            'Si la base de datos esta abajo salimos del programa
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&" + "ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            'Iniciamos el adaptador
            Adaptador = New System.Data.SqlClient.SqlDataAdapter(Sql, Conexion)
            'Iniciamos el Dataset
            Dataset = New DataSet
            'Llenamos los datos
            Adaptador.Fill(Dataset, "TEmpresas")
            'Hacemos el Bind a la tabla
            DatosEmpresa.DataSource = Dataset.Tables("TEmpresas").DefaultView
            'Mostramos los datos
            DatosEmpresa.DataBind()

            Dim IterEmp As Integer
            'Por cada fila
            For IterEmp = 0 To DatosEmpresa.Items.Count - 1
                If DatosEmpresa.Items(IterEmp).Cells(1).Text = "0" Then
                    'Si la empresa esta suspendida por baja temporal se pone de rojo
                    DatosEmpresa.Items(IterEmp).BackColor = Drawing.Color.Red
                    DatosEmpresa.Items(IterEmp).ForeColor = Drawing.Color.White
                ElseIf DatosEmpresa.Items(IterEmp).Cells(1).Text = "2" Then
                    'Si la empresa esta suspendida por cargo se pone de rojo
                    DatosEmpresa.Items(IterEmp).BackColor = Drawing.Color.White
                    DatosEmpresa.Items(IterEmp).ForeColor = Drawing.Color.Red
                End If

                If CDbl(Request("opcion")) = 11 And (CInt(DatosEmpresa.Items(IterEmp).Cells(9).Text) > 0 Or CInt(DatosEmpresa.Items(IterEmp).Cells(10).Text) > 0 Or DatosEmpresa.Items(IterEmp).Cells(6).Text <> "$0.00" Or CDate(DatosEmpresa.Items(IterEmp).Cells(11).Text) > DateAdd(DateInterval.Month, -1, Now) Or CDate(DatosEmpresa.Items(IterEmp).Cells(12).Text) > DateAdd(DateInterval.Month, -1, Now)) Then
                    'deshabilitar el boton en caso de que tenga vehiculos o conductores asociados o tenga saldo fuera de $0.0 o la empresa tenga menos de un mes de dada de alta / tenga abono / tenga cargo
                    DatosEmpresa.Items(IterEmp).Cells(8).Enabled = False
                End If

                If CDbl(Request("opcion")) = 11 Or CDbl(Request("opcion")) = 14 Then
                    'Agregar funcion javascript que cambia el valor del control al oprimir el boton
                    DatosEmpresa.Items(IterEmp).Cells(8).Attributes("onclick") = "document.forma.Avance.value=0"
                End If
            Next

            Exit Sub
        Catch
            'Mostramos mensaje de error
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&" + "error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try
    End Sub

    Private Sub DatosEmpresa_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DatosEmpresa.PageIndexChanged
        DatosEmpresa.CurrentPageIndex = e.NewPageIndex
        DoDataBind(Session("Sql"))
    End Sub

    Private Sub BtnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBuscar.Click
        BuscarEmpresas()
    End Sub

    Protected Sub BuscarEmpresas()
        Dim TipoEmpresas As String
        Dim Sql As String = ""
        TipoEmpresas = "0, 1, 2"

        'Agregamos la busqueda al cache
        Session("CBusqueda") = CBusqueda.Text

        'Si esta en abono/cargo no puede estar en baja
        If Request("opcion") <> "13" Then
            'Ver si puede seleccionar las Suspendidas
            If Esporadicos.Checked = True Then
                TipoEmpresas = "0, 1, 2, 3"
            End If
        Else
            TipoEmpresas = "1,2"
        End If

        Dim Busqueda As String = Replace(CStr(Session("CBusqueda")), "'", "''")

        'Actualizamos el SQL
        Sql = "Set DateFormat dmy " & _
            "Select top 100 NumEmpresa, Siglas, RazonSocial, RFC, Round(Saldo,2) as Saldo, EstadoOper, FechaUltCargo=isnull(FechaUltCargo,'01-01-2003'), FechaUltAbono=isnull(FechaUltAbono,'01-01-2003'), TipoEmpresa=(Select left(Descripcion,2) From TTipoEmpresa Where TipoEmpresa = TEmpresas.TipoEmpresa), " & _
            "NumVehiculos=(Select Count(*) From TVehiculos Where NumEmpresa = TEmpresas.NumEmpresa), " & _
            "NumConductores=(Select Count(*) From TConductores Where NumEmpresa = TEmpresas.NumEmpresa) " & _
            "From TEmpresas " & _
            "Where TipoEmpresa in (" & TipoEmpresas & ") and " & _
            "NumEmpresa > 0 and " & _
            "RazonSocial <> 'BORRADO.' and " & _
            "(RazonSocial Like '%" + Busqueda + "%' or Siglas Like '%" + Busqueda + "%' or RFC Like '%" + Busqueda + "%' or NumeroCuenta Like '%" + Busqueda + "%') " & _
            "Order By RazonSocial"

        'Agregamos el SQL al cache
        Session("Sql") = Sql

        'Ir a la primera pagina
        DatosEmpresa.CurrentPageIndex = 0

        'Hacemos el Bind a la tabla
        DoDataBind(Sql)
    End Sub

    Private Sub DatosEmpresa_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.EditCommand
        If e.Item.Cells(0).Text > "0" Then
            Select Case Request("opcion")
                Case "11"
                    CNumEmpresa.Text = e.Item.Cells(0).Text
                    CRazonSocial.Text = e.Item.Cells(3).Text
                    BajaEmpresa() 'Borrado Empresa
                Case "15" 'Consulta
                    Response.Redirect("/privivan/empresas/consulta_empresa.aspx?NumEmpresa=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                Case "12" 'Modificacion
                    Response.Redirect("/privivan/empresas/modifica_empresa.aspx?NumEmpresa=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
                Case "14" 'Activar Suspension
                    CNumEmpresa.Text = e.Item.Cells(0).Text
                    CRazonSocial.Text = e.Item.Cells(3).Text
                    SuspenderActivar()
                Case "13" 'Abono/Cargo
                    Response.Redirect("/privivan/empresas/abono_cargo_empresa.aspx?NumEmpresa=" & e.Item.Cells(0).Text & "&idenvalidar=" & idenvalidar.Value.ToString)
            End Select
        End If
    End Sub

    Private Sub DatosEmpresa_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosEmpresa.DeleteCommand
        If e.Item.Cells(0).Text > "0" Then
            'Ir a la seccion de reportes
            Response.Redirect("/privivan/reportes/repempresas/reportes_empresa.aspx?RM=1&" & "NumEmpresa=" & e.Item.Cells(0).Text)
        End If
    End Sub

    Protected Sub BajaEmpresa()

        'Declaramos el comando de tipo SQLCommand
        Dim Comando As SqlClient.SqlCommand

        'Hacemos la variable conexion de tipo conexion
        Dim Conexion As SqlClient.SqlConnection = Nothing

        Comando = New SqlClient.SqlCommand()

        Dim RazonSocial As String
        Dim RFC As String
        Dim Siglas As String
        Dim Reader As System.Data.SqlClient.SqlDataReader
        Dim Sql As String

        'Declaramos la variable que contendra nuestra cadena de conexión
        Dim Cadena As String

        Dim IDTrans As System.Data.SqlClient.SqlTransaction = Nothing

        'Ponermos la cadena de conexion en una variable de sesión de tipo string
        Cadena = Application("Conexion")

        'Asignamos el SQL a un String
        Reader = Nothing
        Sql = "" : RazonSocial = "" : Siglas = "" : RFC = ""

        Try
            'Hacemos la conexión
            Conexion = New System.Data.SqlClient.SqlConnection(Cadena)
            'Abrimos la conexión
            Conexion.Open()
            'Iniciamos la Transaccion
            IDTrans = Conexion.BeginTransaction("BajaEmpresa")
            'Iniciamos el comando
            Comando.Connection = Conexion
            Comando.Transaction = IDTrans
        Catch
            'Si la base de datos esta abajo salimos del programa
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&" + "ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            'Obtener los datos de la empresa

            Comando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)

            Sql = "Select RazonSocial, Siglas, RFC From TEmpresas Where NumEmpresa = @NumEmpresa"
            'Quitamos el error de timeout
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Reader = Comando.ExecuteReader

            Reader.Read()

            RazonSocial = Reader.Item("RazonSocial")
            Siglas = Reader.Item("Siglas")
            RFC = Reader.Item("RFC")

            Reader.Close()
        Catch
            If Not Reader Is Nothing Then Reader.Close()
            IDTrans.Rollback()
            'Si hubo algun error al seleccionar la empresa
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?err=160&ref=" + CNumEmpresa.Text)
        End Try

        Try
            'Borrar la empresa
            Sql = "Delete From TEmpresas Where NumEmpresa = @NumEmpresa"
            'Quitamos el error de timeout
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            'Ejecutamos la actualizacion
            Comando.ExecuteNonQuery()
        Catch
            IDTrans.Rollback()
            'Mostramos mensaje de error
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&" + "error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            'Bitacorear la Baja de la Empresa
            Sql = "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) Values (@NumUsuario, @NumEmpresa, 'Baja de Empresa: " & Replace(Left(RazonSocial, 43), "'", "''") & "')"
            'Quitamos el error de timeout
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            'Ejecutamos la actualizacion
            Comando.ExecuteNonQuery()
        Catch
            IDTrans.Rollback()
            'Mostramos mensaje de error
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-2&err=118&ref=Baja de Empresa: " + RazonSocial + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            'Hacemos commit
            IDTrans.Commit()
        Catch
            IDTrans.Rollback()
            'Mostramos mensaje de error
            Response.Redirect(Application("PaginaError") + "?back=-2&err=220&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
        End Try

        'Hacemos el Bind a la tabla
        DoDataBind(Session("Sql"))

        'Poner el focus al principio
        Avance.Value = "1"
    End Sub

    Protected Sub SuspenderActivar()

        Dim EstadoOperSt As Integer
        Dim Comando As SqlClient.SqlCommand
        Dim Conexion As SqlClient.SqlConnection = Nothing
        Comando = New SqlClient.SqlCommand()

        Dim Descripcion, Sql, Sql2, Cadena As String
        Dim IDTrans As System.Data.SqlClient.SqlTransaction = Nothing

        'Ponermos la cadena de conexion en una variable de tipo string
        Cadena = Application("Conexion")

        'Asignamos el SQL a un String
        Sql = "" : Sql2 = "" : Descripcion = ""

        Try
            'Hacemos la conexión
            Conexion = New System.Data.SqlClient.SqlConnection(Cadena)
            'Abrimos la conexión
            Conexion.Open()
            'Iniciamos la Transaccion
            IDTrans = Conexion.BeginTransaction()
            'Iniciamos el comando
            Comando.Connection = Conexion
            Comando.Transaction = IDTrans
        Catch
            'Si la base de datos esta abajo salimos del programa
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&" + "ref=" + "Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Sql = "Declare @NumEmpresa int, @EstadoOper int " & _
            "Set @NumEmpresa = @Empresa " & _
            "Select @EstadoOper = EstadoOper From TEmpresas Where NumEmpresa= @NumEmpresa " & _
            "Update TEmpresas Set EstadoOper = CASE WHEN EstadoOper = 1 THEN 0 ELSE 1 END " & _
            "Where NumEmpresa = @NumEmpresa " & _
            "Insert Into TBitacora (NumUsuario, NumEmpresa, Descripcion) " & _
            "Values (@NumUsuario, @NumEmpresa, " & _
            "CASE WHEN @EstadoOper = 1 THEN 'Susp Empresa:' ELSE 'Activar Empresa:' END + '" & Replace(Left(CRazonSocial.Text, 41), "'", "''") & "')"

        Try
            'Asignamos el Sql al commando
            'Quitamos el error de timeout
            Comando.CommandTimeout = Variables.TimeOutCommand
            Comando.CommandText = Sql
            Comando.Parameters.AddWithValue("@Empresa", CNumEmpresa.Text)
            Comando.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            'Ejecutamos el comando
            Comando.ExecuteNonQuery()
            Mensaje.alert("Operacion Completada con Exito")
        Catch
            IDTrans.Rollback()
            'Mostramos mensaje de error
            Conexion.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=" + EstadoOperSt.ToString + "&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        End Try

        Try
            'Hacemos commit
            IDTrans.Commit()
        Catch
            IDTrans.Rollback()
            'Mostramos mensaje de error
            Response.Redirect(Application("PaginaError") + "?back=-1&err=" + (EstadoOperSt + 2).ToString + "&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Sql))
        Finally
            Conexion.Close()
            Conexion = Nothing
            DoDataBind(Session("sql"))
        End Try

        'Poner el focus al principio
        Avance.Value = "1"
    End Sub

    Private Sub BtnAlta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlta.Click
        Response.Redirect("/privivan/empresas/alta_empresa.aspx?idenvalidar=" + idenvalidar.Value)
    End Sub

End Class
