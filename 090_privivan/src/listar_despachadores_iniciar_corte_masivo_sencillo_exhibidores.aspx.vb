' Lets a user with the shift-cut permission assign working dispatchers to product exhibitors in
' bulk. Page_Load checks the session identifier and the privilege, then on the first request fills
' a dispatcher list and a grid of exhibitors, and copies the dispatcher list into a dropdown on
' each grid row. btnAsignarExhibidores0_Click switches the rows to dropdowns preselected with the
' current dispatcher. btnAsignarExhibidores_Click rejects duplicate choices, writes each visible
' row's choice to TDespachadores and returns to the operations page. Both handlers read the grid
' rows and dropdowns built on that first load.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls


Public Class gasolinera_administracion_corteturno_listar_despachadores_iniciar_corte_masivo_sencillo_exhibidores
    Inherits System.Web.UI.Page

    Protected WithEvents Titulo As Label
    Protected WithEvents idenvalidar As HtmlInputHidden
    Protected WithEvents idenvalidar2 As HtmlInputHidden
    Protected WithEvents adaptador As HtmlInputHidden
    Protected WithEvents opcion As HtmlInputHidden
    Protected WithEvents LUsuario As Label
    Protected WithEvents CDespachadoresTrabajando As DropDownList
    Protected WithEvents DatosExhibidores As DataGrid
    Protected WithEvents lblMensaje As Label
    Protected WithEvents btnAsignarExhibidores0 As Button
    Protected WithEvents btnAsignarExhibidores As Button
    Protected WithEvents pnlAsignarExhibidores As Panel
    Protected WithEvents forma As HtmlForm


    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' The refreshed validation identifier is kept in Session and echoed into the hidden
            ' field idenvalidar, so the next post can send it back as idenvalidar2. Any failure
            ' here sends the user to the error page before the privilege check.
            Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador(CStr(Application("Conexion")), CStr(Session("IDSession")), CStr(Session("idenvalidar")), Request("idenvalidar2"), 1)
            idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try
        Dim ClsUs As New privivan.ClassSelvoto
        Dim Privilegio As Integer
        ' Permiso returns a code for the CorteTurnoE permission. 0 goes to the error page, -1
        ' means no privilege, 1 shows the user's nickname, and 2 means suspended. Any other value
        ' matches no case, so the page carries on without setting LUsuario.
        Privilegio = ClsUs.Permiso(CStr(Application("Conexion")), CStr(Session("idenvalidar")), egPermisos.CorteTurnoE)
        Select Case Privilegio
            Case Is = 0
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case Is = -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Iniciar Turno"
                Session("mensaje3") = "Opcion: Corte de Turno"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case Is = 1
                LUsuario.Text = ClsUs.SobreNombre
            Case Is = 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select


        ' Postbacks skip this loading, so the click handlers work with the rows and dropdown items
        ' built on the first request.
        If Me.Page.IsPostBack = False Then


            Dim cmm As New SqlCommand
            Dim cnn As SqlConnection = Nothing
            Dim dtr As SqlDataReader = Nothing
            Dim sCmd As String = ""
            Dim StrConex As String = CStr(Application("Conexion"))

            Try
                cnn = New SqlConnection(StrConex)
                cnn.Open()
                cmm.Connection = cnn
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
            End Try


            Try
                ' Lists dispatchers with EstadoOper = 1 whose TipoVenta is not 6, 7 or 8, sorted
                ' by nickname. VentasRealizadas counts each dispatcher's TMovs rows with TipoMov =
                ' 2, NumPosCarga = 0 and NumCorteTurno = 0.
                sCmd = "Select NumDesp, SobreNombre, VentasRealizadas = (Select Count(*) From TMovs Where	TipoMov = 2 and NumPosCarga = 0 and NumDespachador = TDespachadores.NumDesp And NumCorteTurno = 0) From TDespachadores Where EstadoOper = 1 and TipoVenta Not in (6,7,8) Order By SobreNombre"
                cmm.CommandTimeout = TimeOutCommand
                cmm.CommandText = sCmd
                dtr = cmm.ExecuteReader()

                CDespachadoresTrabajando.DataSource = dtr
                CDespachadoresTrabajando.DataBind()
                ' NINGUNO is inserted after DataBind so the binding does not drop it. Its value
                ' "0" is what the save handler treats as no dispatcher.
                CDespachadoresTrabajando.Items.Insert(0, New ListItem("NINGUNO", "0"))

                dtr.Close()
            Catch ex As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, sCmd))
            End Try


            Try

                ' The left outer join keeps exhibitors with no dispatcher, and isnull turns those
                ' into NumDespachador 0 and 'NINGUNO'. An exhibitor joined to two dispatchers
                ' yields two rows. Exhibitor numbers of 1 or less are left out.
                sCmd = "Select	TExhibidoresProductos.NumExhibidorProductos, TExhibidoresProductos.Descripcion, NumDespachador = isnull(NumDesp,0), Despachador = isnull(SobreNombre, 'NINGUNO'), VentasRealizadas = (Select Count(*) From TMovs Where	TipoMov = 2 and NumPosCarga = 0 and NumDespachador = TDespachadores.NumDesp and NumCorteTurno = 0) " & _
                       "From TExhibidoresProductos left outer Join TDespachadores On TExhibidoresProductos.NumExhibidorProductos = TDespachadores.NumExhibidorProductos " & _
                       "Where TExhibidoresProductos.NumExhibidorProductos > 1 " & _
                       "Order by Descripcion"

                cmm.CommandTimeout = TimeOutCommand
                cmm.CommandText = sCmd
                dtr = cmm.ExecuteReader()

                DatosExhibidores.DataSource = dtr
                DatosExhibidores.DataBind()

                Dim numexh, numdesp As Integer
                ' Each row's CDespachador dropdown receives every item of the dispatcher list,
                ' NINGUNO first, so all rows offer the same choices.
                For numexh = 0 To DatosExhibidores.Items.Count - 1
                    For numdesp = 0 To CDespachadoresTrabajando.Items.Count - 1
                        CType(DatosExhibidores.Items(numexh).FindControl("CDespachador"), DropDownList).Items.Add(CDespachadoresTrabajando.Items(numdesp))
                    Next
                    ' A row whose third cell reads anything other than "0" gets a disabled
                    ' dropdown, which the user cannot change.
                    If DatosExhibidores.Items(numexh).Cells(2).Text <> "0" Then
                        CType(DatosExhibidores.Items(numexh).FindControl("CDespachador"), DropDownList).Enabled = False
                    End If
                Next

                dtr.Close()

            Catch ex As Exception
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, sCmd))
            Finally
                ' Runs whether or not the exhibitor query failed, so the connection opened above
                ' is closed in both cases.
                cnn.Close()
                cnn = Nothing
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Checks the whole grid for duplicates before touching the database, then saves row by row.
    ''' For example, selections 5, 0, 5 stop at the first row, because row three also holds 5, and
    ''' nothing is written.
    ''' </summary>
    Protected Sub btnAsignarExhibidores_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAsignarExhibidores.Click

        'Encontrar si existe un despachador que aparezca en mas de un exhibidor
        Dim numexh1, iddespachador As Integer
        For numexh1 = 0 To DatosExhibidores.Items.Count - 1
            iddespachador = CInt(CType(DatosExhibidores.Items(numexh1).FindControl("CDespachador"), DropDownList).SelectedItem.Value)

            ' Zero (NINGUNO) is skipped, so any number of rows may be left without a dispatcher.
            If iddespachador > 0 Then
                Dim numexh2 As Integer

                For numexh2 = 0 To DatosExhibidores.Items.Count - 1
                    If numexh2 <> numexh1 And iddespachador = CDbl(CType(DatosExhibidores.Items(numexh2).FindControl("CDespachador"), DropDownList).SelectedItem.Value) Then
                        'Hay Error
                        lblMensaje.Text = "Existen Dos o Mas Exhibidores de Productos asignados a un mismo Despachador"
                        ' Leaves before the connection is opened, so a duplicate choice saves
                        ' nothing and the message stays on the page.
                        Exit Sub

                    End If
                Next
            End If

        Next


        Dim cnn As SqlConnection = Nothing
        Dim cmm As New SqlCommand
        Dim dtr As SqlDataReader = Nothing
        Dim sCmd As String = ""
        Dim StrConex As String = CStr(Application("Conexion"))

        Try
            cnn = New SqlConnection(StrConex)
            cnn.Open()
            cmm.Connection = cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim numexh, iddesp, idexh As Integer
        For numexh = 0 To DatosExhibidores.Items.Count - 1
            ' Only rows switched to dropdowns are saved. btnAsignarExhibidores0_Click is the code
            ' here that makes them visible.
            If CType(DatosExhibidores.Items(numexh).FindControl("CDespachador"), DropDownList).Visible = True Then
                iddesp = CInt(CType(DatosExhibidores.Items(numexh).FindControl("CDespachador"), DropDownList).SelectedItem.Value)
                ' The first cell of the row holds the exhibitor number used in both updates.
                idexh = CInt(DatosExhibidores.Items(numexh).Cells(0).Text)

                If iddesp > 0 Then
                    Try
                        ' Points the chosen dispatcher at this exhibitor. For example, choosing
                        ' dispatcher 12 on exhibitor 3 sets NumExhibidorProductos = 3 where
                        ' NumDesp = 12.
                        sCmd = "Update TDespachadores Set NumExhibidorProductos = " + idexh.ToString + " Where NumDesp = " + iddesp.ToString
                        cmm.CommandTimeout = TimeOutCommand
                        cmm.CommandText = sCmd
                        cmm.ExecuteNonQuery()
                    Catch ex As Exception
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, sCmd))
                    End Try
                Else
                    Try
                        ' With NINGUNO chosen, every dispatcher currently pointing at this
                        ' exhibitor is set back to 0.
                        sCmd = "Update TDespachadores Set NumExhibidorProductos = 0 Where NumExhibidorProductos = " + idexh.ToString
                        cmm.CommandTimeout = TimeOutCommand
                        cmm.CommandText = sCmd
                        cmm.ExecuteNonQuery()
                    Catch ex As Exception
                        Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, sCmd))
                    End Try
                End If
            End If
        Next
        cnn.Close()
        cnn = Nothing

        ' Reached only when every update ran, because each failure redirects to the error page
        ' instead.
        Response.Redirect("/privivan/selvoto_operacion.aspx")

    End Sub

    ''' <summary>
    ''' Switches every row from the LDespachador label to its CDespachador dropdown and preselects
    ''' the dispatcher currently stored for that exhibitor.
    ''' </summary>
    Protected Sub btnAsignarExhibidores0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAsignarExhibidores0.Click
        Dim numexh As Integer
        For numexh = 0 To DatosExhibidores.Items.Count - 1
            CType(DatosExhibidores.Items(numexh).FindControl("CDespachador"), DropDownList).Visible = True
            CType(DatosExhibidores.Items(numexh).FindControl("LDespachador"), Label).Visible = False

            Dim NumDespachador As Integer
            ' The second cell holds the exhibitor's current dispatcher number, 0 when none is
            ' assigned.
            NumDespachador = CInt(DatosExhibidores.Items(numexh).Cells(1).Text)

            Dim ddl As New DropDownList
            ddl = CType(DatosExhibidores.Items(numexh).FindControl("CDespachador"), DropDownList)
            ' With no dispatcher assigned, the selection is left as it is, which shows the first
            ' item, NINGUNO. Otherwise the item whose value matches the stored number is selected.
            If NumDespachador <> "0" Then
                ddl.SelectedIndex = ddl.Items.IndexOf(ddl.Items.FindByValue(CStr(NumDespachador)))
            End If
        Next
    End Sub

End Class
