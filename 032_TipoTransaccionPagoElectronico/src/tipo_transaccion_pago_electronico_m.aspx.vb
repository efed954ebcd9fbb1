' Edits one electronic-payment transaction type, or creates a new one, along with the
' configuration rows tied to it. On the first request it checks the session and the user's
' privilege, finds the station for the current workstation, and fills the sale-type and company
' drop-downs. When a nonzero TipoTransaccion arrives in the query string, it also loads that
' record into the form and sets the export options for its company. CTipoTransaccion keeps the
' current type across postbacks; it decides between insert and update on save and selects which
' TConfiguracion rows the grid lists. Two editable grids, configuration values and (for type 1)
' dependencies, rebind over their own connections after every edit, cancel or update, and each
' save writes a TBitacora entry under the user number held in CNumUsuario.
Imports System

Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient

Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports Microsoft.VisualBasic

Partial Class gasolinera_configuracion_tipotransaccionpagoelectronico_tipo_transaccion_pago_electronico_m
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The session and privilege checks below run on every request, postbacks included. The
    ''' database loading further down runs only on the first request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        Dim Selvoto As privivan.ClassSelvoto

        'VALIDAR SESION SELVOTO
        Try
            ' If anything in this block throws, the user goes to the configured error page with
            ' the exception text in the query string, line breaks removed, and the page does no
            ' further work.
            Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
            ' The identifier is kept both in the session and in the hidden field idenvalidar, so
            ' it is present in the page as well as on the server.
            idenvalidar.value = Session("idenvalidar")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'OBTENER EL ADAPTADOR DE LA SESSION
        Try
            ' The session id serves as the workstation identifier; the station lookup in the
            ' first-load block searches TEstacionesTrabajo.Identificador for this value.
            Session("adaptador") = Session("IDSession")
            adaptador.value = Session("adaptador")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try



        'TRAER LOS PRIVILEGIOS DEL USUARIO
        Selvoto = New privivan.ClassSelvoto

        ' The permission result chooses the branch. 0 redirects to the error page naming the
        ' database and server, -1 means no privilege, 1 grants access and fills the user labels,
        ' and 2 means the user is suspended. Any other value matches no Case, so the page simply
        ' continues.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 91)
            Case 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Tipos de Transaccion Pago Electronico"
                Session("mensaje3") = "Opcion: Configuracion Estacion"
                ' mensaje4 is set to empty so that no text from an earlier message stays in the
                ' session.
                Session("mensaje4") = ""

                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
            Case 1
                ' CNumUsuario is filled only in this branch, and every TBitacora insert on this
                ' page takes NumUsuario from it.
                LUsuario.Text = Selvoto.SobreNombre
                CNumUsuario.Text = Selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""

                Response.Redirect("/privivan/selvoto_configuracion.aspx?mensaje=1")
        End Select
        '*****************************************************************************************

        If Not Page.IsPostBack Then
            'Iniciar Variables Para Conexion a la Base de Datos
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim cn As SqlConnection = Nothing
            ' This one command object serves every query in the first-load block. Only the
            ' parameterized queries clear Parameters before setting new ones.
            Dim cm As New SqlCommand
            Dim dr As SqlDataReader = Nothing

            Dim s As String = ""
            Dim Origen As String = Application("Conexion")


            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Try                             '   Abrir Conexion a la Base de Datos
                cn = New SqlConnection(Origen)
                cn.Open()
                cm.Connection = cn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '                               Estacion

            Try
                ' The station is the one whose workstation Identificador equals the session
                ' adaptador. With no matching row, Read returns False and reading dr("NumEs")
                ' throws, so the catch sends the user to register a workstation.
                s = "Select NumEs, RazonSocial From TEstaciones Where NumEs = (Select NumEs From TEstacionesTrabajo Where Identificador = @Identificador )"
                cm.Parameters.Clear()
                cm.Parameters.AddWithValue("@Identificador", Session("adaptador").ToString())
                cm.CommandTimeout = Variables.TimeOutCommand
                cm.CommandText = s
                dr = cm.ExecuteReader
                dr.Read()
                CNumEs.Text = dr("NumEs")
                LRazonSocialES.Text = dr("RazonSocial")
                dr.Close()

            Catch
                ' dr is still Nothing when ExecuteReader itself failed, so it is closed only if it
                ' was created.
                If dr IsNot Nothing Then dr.Close()
                cn.Close()
                Response.Redirect("/privivan/gasolinera/configuracion/estaciontrabajo/alta_estacion_trabajo.aspx")
            End Try
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '                               
            '   TipoTransacion
            If Request("TipoTransaccion") <> "" Then
                ' An empty or missing TipoTransaccion becomes "0", which btnAlta_Click treats as
                ' "insert a new type" and the configuration grid uses as its name prefix.
                CTipoTransaccion.Text = Request("TipoTransaccion")
            Else
                CTipoTransaccion.Text = "0"
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '                               LlenarTipoVenta
            '   La TipoVenta = 0 es compra normal
            '   Las demás las genera el punto de venta asignadas a grupos de usuarios


            Try
                ' Only sale types with TipoRegistro 'D' are offered, sorted by description.
                s = "Select TipoVenta, Descripcion From TTipoVenta Where TipoRegistro = 'D' Order By Descripcion "
                cm.CommandTimeout = Variables.TimeOutCommand
                cm.CommandText = s
                dr = cm.ExecuteReader
                ddTipoVenta.DataSource = dr
                ddTipoVenta.DataBind()
                ' The prompt is inserted after DataBind, so binding does not remove it; it sits at
                ' index 0 with value 0. Saving without choosing a sale type therefore stores 0.
                ddTipoVenta.Items.Insert(0, New ListItem("SELECCIONAR", 0))
                dr.Close()
            Catch ex As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
            End Try
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '                       LLenar Empresas/TipoEmpresa
            '   TipoEmpresa = 1  Gasolinera
            '   TipoEmpresa = 2 Franquicia, Refacciones y Accesorios


            Try
                ' Only companies of TipoEmpresa 1 or 2 are listed. An existing record tied to any
                ' other company will not find its value in this list.
                s = "Select NumEmpresa, RazonSocial From TEmpresas Where TipoEmpresa in (1,2) Order By RazonSocial "
                cm.CommandTimeout = Variables.TimeOutCommand
                cm.CommandText = s
                dr = cm.ExecuteReader
                ddNumEmpresa.DataSource = dr
                ddNumEmpresa.DataBind()
                ' As with the sale types, the prompt has value 0 and is what gets saved when no
                ' company is chosen.
                ddNumEmpresa.Items.Insert(0, New ListItem("SELECCIONAR EMPRESA", 0))
                dr.Close()
            Catch ex As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
            End Try

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Datos Tipo Transaccion 
            '   '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If CTipoTransaccion.Text <> "0" Then
                ' This must run after both drop-downs are filled, because it selects their items
                ' by the stored values.
                Try
                    s = "Select * From TTipoTransaccionPagoElectronico Where TipoTransaccion = @TipoTransaccion"
                    cm.Parameters.Clear()
                    cm.Parameters.AddWithValue("@TipoTransaccion", CTipoTransaccion.Text)
                    cm.CommandTimeout = Variables.TimeOutCommand
                    cm.CommandText = s
                    dr = cm.ExecuteReader
                    ' If no row has this TipoTransaccion, Read returns False, the next field
                    ' access throws, and the catch sends the user to the error page.
                    dr.Read()
                    txtDescripcion.Text = dr("Descripcion")                 'Descripcion
                    ' When the stored company is not in the list, FindByValue returns Nothing and
                    ' IndexOf gives -1, which clears the selection so the prompt shows.
                    ddNumEmpresa.SelectedIndex = ddNumEmpresa.Items.IndexOf(ddNumEmpresa.Items.FindByValue(dr("NumEmpresa"))) 'NumEmpresa
                    ' CambioEmpresa opens its own connection, so it can run while this reader is
                    ' still open. The export controls it sets are then overridden just below by
                    ' the stored siglas.
                    CambioEmpresa(dr("NumEmpresa"))



                    ddTipoVenta.SelectedIndex = ddTipoVenta.Items.IndexOf(ddTipoVenta.Items.FindByValue(dr("TipoVenta")))      'TipoVenta 

                    txtSiglasEmpCentro.Text = dr("SiglasEmpCentro")

                    ' On the first load the stored siglas decide the export option. A blank value
                    ' hides the siglas and turns export off and locks it, even if the company has
                    ' centres; a value shows the siglas and checks export.
                    If txtSiglasEmpCentro.Text.Trim() = "" Then
                        txtSiglasEmpCentro.Visible = False
                        lblSiglasEmpCentro.Visible = False
                        chkExportarMovimientos.Checked = False
                        chkExportarMovimientos.Enabled = False

                    Else
                        txtSiglasEmpCentro.Visible = True
                        lblSiglasEmpCentro.Visible = True
                        chkExportarMovimientos.Checked = True
                        chkExportarMovimientos.Enabled = True
                    End If

                    dr.Close()
                Catch ex As Exception
                    cn.Close()
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
                End Try


                ' Only type "1" fills the dependencies grid; for any other type DatosDependencias
                ' is never bound on first load.
                If (CTipoTransaccion.Text.Trim() = "1") Then 'Si es venta Sigico, Llenamos la tabla de dependencias 
                    DoDataBindDependencias()
                End If

            End If


            'Cerrar Conexion a la Base de Datos
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            cn.Close()
            ' The configuration grid opens a separate connection, so this one is no longer needed.
            cn = Nothing
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            DoDataBindConfiguracion(False)

        End If

    End Sub



    'Configuracion 
    '==================================================================================================================
    Protected Sub DoDataBindConfiguracion(ByVal Editar As Boolean)

        'Iniciar Variables Para Conexion a la Base de Datos
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim cn As SqlConnection = Nothing
        ' The Editar argument is not read here; the grid's edit mode comes from
        ' DatosConfiguracion.EditItemIndex, which callers set before rebinding.
        Dim cm As New SqlCommand
        Dim da As SqlDataAdapter = Nothing
        Dim dr As SqlDataReader = Nothing

        Dim ds As DataSet
        Dim s As String

        Dim Origen As String = Application("Conexion")
        s = ""


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try                             '   Abrir Conexion a la Base de Datos
            cn = New SqlConnection(Origen)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try

            ' Valor is trimmed in SQL so the grid and its edit box show it without padding. For
            ' transaction type 12 the pattern is 'TPE[_]12%', excluding names where another digit
            ' follows the number. A new record with type 0 uses 'TPE[_]0%'.
            s = "Select ID, Variable, Valor = LTrim(RTrim(Valor)) From TConfiguracion Where Variable like @Variable and Variable not like @Variable2 Order by Variable"
            ' The brackets around the underscore are needed because in LIKE a bare _ matches any
            ' single character.
            da = New SqlDataAdapter(s, cn)
            ' Worked example with CTipoTransaccion "1": @Variable is 'TPE[_]1%', matching TPE_1
            ' and everything after it, and @Variable2 is 'TPE[_]1[0-9]%', which removes TPE_10
            ' through TPE_19... so only names for type 1 remain.
            da.SelectCommand.Parameters.AddWithValue("@Variable", "TPE[_]" & CTipoTransaccion.Text.Trim() & "%")
            da.SelectCommand.Parameters.AddWithValue("@Variable2", "TPE[_]" & CTipoTransaccion.Text.Trim() & "[0-9]%")
            ds = New DataSet()
            da.Fill(ds, "TConfiguracion")
            ' The grid binds to the table's DefaultView. The row at EditItemIndex renders its edit
            ' template, whose txtValor the update handler reads.
            DatosConfiguracion.DataSource = ds.Tables("TConfiguracion").DefaultView()
            DatosConfiguracion.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
        Finally
            ' The connection is closed here whether the fill succeeded or failed.
            cn.Close()
            cn = Nothing
        End Try


    End Sub


    'Datos Dependencias 
    '==================================================================================================================
    Protected Sub DoDataBindDependencias()

        'Iniciar Variables Para Conexion a la Base de Datos
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim cn As SqlConnection = Nothing
        ' Loads every TDependenciasSiggo row ordered by description. It is called on first load
        ' for type 1 and after each edit, cancel or update in DatosDependencias.
        Dim cm As New SqlCommand
        Dim da As SqlDataAdapter = Nothing
        Dim dr As SqlDataReader = Nothing

        Dim ds As DataSet
        Dim s As String

        Dim Origen As String = Application("Conexion")
        s = ""


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try                             '   Abrir Conexion a la Base de Datos
            cn = New SqlConnection(Origen)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try

            s = "Select NumDependencia, Descripcion From TDependenciasSiggo Order By Descripcion"
            da = New SqlDataAdapter(s, cn)
            ds = New DataSet()
            da.Fill(ds, "TDependenciasSiggo")
            DatosDependencias.DataSource = ds.Tables("TDependenciasSiggo").DefaultView()
            ' Edit mode comes from DatosDependencias.EditItemIndex, which the grid handlers set
            ' before calling this method.
            DatosDependencias.DataBind()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
        Finally
            cn.Close()
            cn = Nothing
        End Try


    End Sub


    ''' <summary>
    ''' Edit mode only shows after the grid is bound again, so setting the index is followed by a
    ''' rebind.
    ''' </summary>
    Protected Sub DatosConfiguracion_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosConfiguracion.EditCommand
        DatosConfiguracion.EditItemIndex = e.Item.ItemIndex

        DoDataBindConfiguracion(True)

    End Sub

    Private Sub DatosConfiguracion_CancelCommand(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosConfiguracion.CancelCommand
        ' Set Edit item index to none.
        DatosConfiguracion.EditItemIndex = -1

        ' Rebind data.
        DoDataBindConfiguracion(False)
    End Sub

    ''' <summary>
    ''' Takes ID and Variable from the first two cells and the new value from the row's txtValor. It
    ''' saves the value, writes a log entry, then leaves edit mode and rebinds.
    ''' </summary>
    Private Sub DatosConfiguracion_UpdateCommand(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosConfiguracion.UpdateCommand
        'Iniciar Variables Para Conexion a la Base de Datos
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim cm As New SqlCommand
        Dim cn As SqlConnection = Nothing

        Dim Origen As String = Application("Conexion")
        Dim s As String = ""

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim ID As Integer = CType(e.Item.Cells(0).Text, Integer)
        ' These reads assume the first two columns are bound columns holding ID and Variable, in
        ' that order. The conversion to Integer throws if Cells(0) does not hold a number.
        Dim Variable As String = e.Item.Cells(1).Text.Trim()
        ' The value is trimmed so it matches the trimmed Valor that DoDataBindConfiguracion shows
        ' in the grid.
        Dim Valor As String = Trim(CType(e.Item.FindControl("txtValor"), TextBox).Text)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try                             '   Abrir Conexion a la Base de Datos
            cn = New SqlConnection(Origen)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Actualizar Tabla Configuracion
        Try
            ' ID was converted to Integer above, so only digits are concatenated into the SQL;
            ' Valor goes in as a parameter.
            s = "Update TConfiguracion Set Valor = @Valor Where id = " + ID.ToString()
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@Valor", Valor)
            cm.CommandTimeout = Variables.TimeOutCommand
            cm.CommandText = s
            ' The number of rows affected is not checked, so the log entry below is written even
            ' when no row matched the ID.
            cm.ExecuteNonQuery()
        Catch
            cn.Close()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
        End Try

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Insertar Bitacora 
        Try

            s = "Insert Into TBitacora (NumUsuario, Descripcion)" & _
             " Values (@NumUsuario, @Descripcion)"
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' Example: Variable TPE_2_X saved with value 5 is logged as "CONFIGURACION :
            ' TPE_2_X=5".
            cm.Parameters.AddWithValue("@Descripcion", "CONFIGURACION : " & Variable & "=" & Valor)
            cm.CommandTimeout = Variables.TimeOutCommand
            cm.CommandText = s
            cm.ExecuteNonQuery()

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        DatosConfiguracion.EditItemIndex = -1

        ' The index is reset before the rebind, so the row goes back to read mode showing the
        ' saved value.
        DoDataBindConfiguracion(False)
    End Sub

    ''' <summary>
    ''' Works like the configuration grid: set the edit row, then rebind so it renders in edit mode.
    ''' </summary>
    Protected Sub DatosDependencias_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDependencias.EditCommand
        DatosDependencias.EditItemIndex = e.Item.ItemIndex

        DoDataBindDependencias()

    End Sub

    Private Sub DatosDependencias_CancelCommand(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDependencias.CancelCommand
        ' Set Edit item index to none.
        DatosDependencias.EditItemIndex = -1

        ' Rebind data.
        DoDataBindDependencias()
    End Sub

    ''' <summary>
    ''' Saves the new description of one dependency, logs it, then leaves edit mode and rebinds the
    ''' grid.
    ''' </summary>
    Private Sub DatosDependencias_UpdateCommand(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DatosDependencias.UpdateCommand
        'Iniciar Variables Para Conexion a la Base de Datos
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim cm As New SqlCommand
        Dim cn As SqlConnection = Nothing

        Dim Origen As String = Application("Conexion")
        Dim s As String = ""

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim NumDependencia As Integer = CType(e.Item.Cells(0).Text, Integer)
        ' FindControl searches within the grid row, so this finds the row's own txtDescripcion and
        ' not the page-level text box with the same name.
        Dim Descripcion As String = Trim(CType(e.Item.FindControl("txtDescripcion"), TextBox).Text)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try                             '   Abrir Conexion a la Base de Datos
            cn = New SqlConnection(Origen)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Actualizar Tabla Dependencias
        Try

            ' NumDependencia is an Integer parsed from Cells(0), so only digits enter the SQL
            ' text.
            s = "Update TDependenciasSiggo Set Descripcion = @Descripcion Where NumDependencia = " + NumDependencia.ToString()
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@Descripcion", Descripcion)

            cm.CommandTimeout = Variables.TimeOutCommand
            cm.CommandText = s
            cm.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
        End Try

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Insertar Bitacora 
        Try

            s = "Insert Into TBitacora (NumUsuario, Descripcion)" & _
             " Values (@NumUsuario, @Descripcion)"
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' The log entry records the new description only, without the dependency number.
            cm.Parameters.AddWithValue("@Descripcion", "Dependencia Siggo : " & Descripcion)
            cm.CommandTimeout = Variables.TimeOutCommand
            cm.CommandText = s
            cm.ExecuteNonQuery()

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        DatosDependencias.EditItemIndex = -1

        DoDataBindDependencias()

    End Sub


    ''' <summary>
    ''' Returns to the list page without saving anything on this form.
    ''' </summary>
    Protected Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        '   Terminar Operacion
        Response.Redirect("/privivan/gasolinera/configuracion/tipotransaccionpagoelectronico/tipo_transaccion_pago_electronico.aspx")

    End Sub

    ''' <summary>
    ''' Saves the form. When CTipoTransaccion is 0 it inserts a new type numbered one above the
    ''' current maximum; otherwise it updates that type. Either way it then writes a log entry and
    ''' returns to the list page.
    ''' </summary>
    Protected Sub btnAlta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAlta.Click
        'Iniciar Variables Para Conexion a la Base de Datos
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim cm As New SqlCommand
        Dim cn As SqlConnection = Nothing
        Dim dr As SqlDataReader = Nothing

        Dim Origen As String = Application("Conexion")
        Dim s As String = ""


        ' The label text is converted to Integer implicitly. On first load it was set from the
        ' query string, or to "0".
        Dim TipoTransaccion As Integer = CTipoTransaccion.Text

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try                             '   Abrir Conexion a la Base de Datos
            cn = New SqlConnection(Origen)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'Limpiar las siglas de centro


        If Not chkExportarMovimientos.Checked Then

            ' Clearing the siglas means a blank SiglasEmpCentro is stored, and the edit load reads
            ' a blank value as export turned off.
            txtSiglasEmpCentro.Text = ""
        End If


        'INSERTAR LA TIPO DE TRANSACCION
        If TipoTransaccion = 0 Then
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '   Obtener Tipo de Transacci'on Pago Electronico 

            Try
                ' isnull turns the maximum of an empty table into 0, so the first type gets number
                ' 1. If the current maximum is 7, the new type is 8.
                s = "Select TipoTransaccion = isnull(Max(TipoTransaccion),0) From TTipoTransaccionPagoElectronico "
                cm.CommandTimeout = Variables.TimeOutCommand
                cm.CommandText = s
                dr = cm.ExecuteReader
                dr.Read()
                TipoTransaccion = dr("TipoTransaccion")
                dr.Close()
            Catch
                cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
            End Try
            TipoTransaccion = TipoTransaccion + 1

            Try
                ' The new number is concatenated from an Integer. The drop-down values are sent as
                ' strings, "0" when the prompt is still selected.
                s = "Insert Into TTipoTransaccionPagoElectronico (TipoTransaccion, Descripcion, NumEmpresa, TipoVenta, SiglasEmpCentro) Values (" & TipoTransaccion.ToString() & ", @Descripcion, @NumEmpresa, @TipoVenta, @SiglasEmpCentro)"
                cm.Parameters.Clear()
                cm.Parameters.AddWithValue("@Descripcion", txtDescripcion.Text)
                cm.Parameters.AddWithValue("@NumEmpresa", ddNumEmpresa.SelectedItem.Value.ToString())
                cm.Parameters.AddWithValue("@TipoVenta", ddTipoVenta.SelectedItem.Value.ToString())
                cm.Parameters.AddWithValue("@SiglasEmpCentro", txtSiglasEmpCentro.Text)
                cm.CommandTimeout = Variables.TimeOutCommand
                cm.CommandText = s
                cm.ExecuteNonQuery()
            Catch
                cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=116&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
            End Try
        Else
            'Update 
            Try

                ' All four editable fields are overwritten for the type whose number was loaded
                ' into CTipoTransaccion.
                s = "Update TTipoTransaccionPagoElectronico Set Descripcion = @Descripcion, NumEmpresa = @NumEmpresa, TipoVenta = @TipoVenta, SiglasEmpCentro = @SiglasEmpCentro Where TipoTransaccion = " + TipoTransaccion.ToString()
                cm.Parameters.Clear()
                cm.Parameters.AddWithValue("@Descripcion", txtDescripcion.Text)
                cm.Parameters.AddWithValue("@NumEmpresa", ddNumEmpresa.SelectedItem.Value.ToString())
                cm.Parameters.AddWithValue("@TipoVenta", ddTipoVenta.SelectedItem.Value.ToString())
                cm.Parameters.AddWithValue("@SiglasEmpCentro", txtSiglasEmpCentro.Text)
                cm.CommandTimeout = Variables.TimeOutCommand
                cm.CommandText = s
                cm.ExecuteNonQuery()
            Catch
                cn.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=116&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))

            End Try
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Insertar Bitacora 
        Try

            s = "Insert Into TBitacora (NumUsuario, Descripcion)" & _
             " Values (@NumUsuario, @Descripcion)"
            cm.Parameters.Clear()
            cm.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
            ' After an insert, TipoTransaccion holds the new number. Example: type 8, description
            ' VALES, company 3 is logged as "Tipo Transaccion Pago Electronico: 8:VALES:3".
            cm.Parameters.AddWithValue("@Descripcion", "Tipo Transaccion Pago Electronico: " & TipoTransaccion.ToString() & ":" & txtDescripcion.Text & ":" & ddNumEmpresa.SelectedItem.Value.ToString())
            cm.CommandTimeout = Variables.TimeOutCommand
            cm.CommandText = s
            cm.ExecuteNonQuery()

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
        Finally
            cn.Close()
            cn = Nothing
        End Try
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Response.Redirect("/privivan/gasolinera/configuracion/tipotransaccionpagoelectronico/tipo_transaccion_pago_electronico.aspx")

    End Sub

    ''' <summary>
    ''' Runs on postback when the company selection changes. The prompt item passes value 0, which
    ''' counts no centres and so disables export.
    ''' </summary>
    Protected Sub ddNumEmpresa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddNumEmpresa.SelectedIndexChanged

        CambioEmpresa(ddNumEmpresa.SelectedItem.Value)

    End Sub

    ''' <summary>
    ''' Decides whether the export option and siglas field are available, based on whether the
    ''' company has any counted centre.
    ''' </summary>
    Protected Sub CambioEmpresa(ByVal NumEmpresa As Integer)
        'Iniciar Variables Para Conexion a la Base de Datos
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim cm As New SqlCommand
        Dim cn As SqlConnection = Nothing
        Dim dr As SqlDataReader = Nothing

        Dim Origen As String = Application("Conexion")
        Dim s As String = ""

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try                             '   Abrir Conexion a la Base de Datos
            cn = New SqlConnection(Origen)
            cn.Open()
            cm.Connection = cn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Revisar si ya tiene centros dados de Alta
        '   para asignar la Sigla de Centro correspondiente
        Try
            ' Counts centres of this company that have NumCentro above 0 and a Descripcion other
            ' than 'BORRADO.'. NumEmpresa is an Integer, so only digits are concatenated into the
            ' SQL.
            s = "Select Count(*) as Cuantos From TCentrosSelvoto inner Join TEmpresas On TCentrosSelvoto.NumEmpresa = TEmpresas.NumEmpresa Where NumCentro > 0 and Descripcion <> 'BORRADO.' and TCentrosSelvoto.NumEmpresa = " & NumEmpresa.ToString()
            cm.CommandTimeout = Variables.TimeOutCommand
            cm.CommandText = s
            dr = cm.ExecuteReader
            dr.Read()
            ' With no centres, export is unchecked and disabled and the siglas are hidden. With
            ' centres, export is only enabled, and its checked state stays whatever it was before.
            If dr("Cuantos") = 0 Then
                chkExportarMovimientos.Enabled = False
                chkExportarMovimientos.Checked = False
                txtSiglasEmpCentro.Visible = False
                lblSiglasEmpCentro.Visible = False

            Else
                chkExportarMovimientos.Enabled = True

                txtSiglasEmpCentro.Visible = True
                lblSiglasEmpCentro.Visible = True
            End If
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, s))
        Finally
            ' The connection is closed after both the success and the error path.
            cn.Close()
            cn = Nothing
        End Try
    End Sub

End Class
