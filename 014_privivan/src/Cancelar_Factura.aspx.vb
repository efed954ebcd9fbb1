Partial Public Class Cancelar_Factura
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Init handler whose only work is calling the empty InitializeComponent.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init
        '
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        '
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Cancels one invoice inside a single transaction. It validates the ident, checks the
    ''' permission, finds the workstation, calls the cancellation procedure for the invoice type,
    ''' logs to TBitacora and commits. Then it cancels the electronic invoice and redirects to the
    ''' list the user came from. Most failures roll back, close the connection and redirect to the
    ''' error page. Because Response.Redirect ends the response, later steps don't run after a
    ''' redirect.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'LID
        Try
            ' The ident from ObtenerIdentificador replaces the session value and is echoed into
            ' the idenvalidar hidden field. Any exception sends the user to the error page with
            ' code 1100.
            Session("CadenaLID") = Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            ' Verifica LID
            Session("idenvalidar") = Identificador.ObtenerIdentificador(CType(Application("Conexion"), String), CType(Session("IDSession"), String), CType(Session("idenvalidar"), String), Request.Item("idenvalidar2"), 1)
            Me.idenvalidar.Value = CType(Session("idenvalidar"), String)
        Catch
            Response.Redirect(CType(Application("PaginaError"), String) & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The session adaptador becomes a copy of IDSession. It is the key used below to look
            ' up the workstation.
            Session("adaptador") = Session("IDSession")
            Me.adaptador.Value = CType(Session("adaptador"), String)
        Catch
            Response.Redirect(CType(Application("PaginaError"), String) & "?back=-1&err=1100&error=" & Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Serie_Factura, TipoFactura, Desmarcar, Otra_Factura As String
        Dim NumEs, NumUsuario, NumFactura, NumSerie, NumEmpresa As Integer
        Dim mycnn As SqlClient.SqlConnection = Nothing
        Dim rsc As SqlClient.SqlDataReader = Nothing
        Dim mycmd As New SqlClient.SqlCommand
        Dim sconsulta As String = ""
        Dim CadenaConexion As String = CType(Application("Conexion"), String)
        Dim Fecha As String
        Dim FacturaFiscal As Boolean = False
        Dim transaction As SqlClient.SqlTransaction = Nothing

        ' Keeps the requested page index in session as received; the value is Nothing when absent.
        Session("CurrentPageIndex") = Request("pagina")

        ' Request.Item returns Nothing for a missing key, which converts to 0. Non-numeric text
        ' throws, and no Try covers these conversions.
        NumFactura = CType(Request.Item("NumFactura"), Integer)
        NumSerie = CType(Request.Item("NumSerie"), Integer)
        NumEmpresa = CType(Request.Item("NumEmpresa"), Integer)
        Serie_Factura = Request.Item("serie_factura")
        TipoFactura = Request.Item("tipofactura")
        Desmarcar = Request.Item("desmarcar")
        Otra_Factura = Request.Item("otrafactura")

        ' Built from server time in the server's short date and short time formats. It is passed
        ' in quotes to the procedure, where Set DateFormat dmy makes SQL Server read it day first.
        Fecha = FormatDateTime(Now, DateFormat.ShortDate) + " " + FormatDateTime(Now, DateFormat.ShortTime)
        Try
            mycnn = New SqlClient.SqlConnection(CadenaConexion)
            mycnn.Open()
            ' Every statement below runs on this one transaction, so nothing is kept unless the
            ' commit step is reached.
            transaction = mycnn.BeginTransaction()
            mycmd.Connection = mycnn
            mycmd.Transaction = transaction
        Catch
            Response.Redirect(CType(Application("PaginaError"), String) + "?back=-1&err=0&ref=Base Datos: " + CType(Application("BD"), String) + ", Servidor: " + CType(Application("Servidor"), String) + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        'verificamos permiso
        Dim SelvotoCred As New ClassSelvoto
        ' Per the case comments, Permiso returns 0 on a database problem, -1 when the user has no
        ' privilege, 1 to proceed and 2 for a suspended user. Only case 1 sets NumUsuario, which
        ' both the procedure call and the log insert use.
        Select Case SelvotoCred.Permiso(CType(Application("Conexion"), String), CType(Session("idenvalidar"), String), 82)
            Case 0 ' Problemas con la Base de Datos
                transaction.Rollback()
                mycnn.Close()
                Response.Redirect(CType(Application("PaginaError"), String) + "?back=-1&err=0&ref=Base Datos: " + CType(Application("BD"), String) + ", Servidor: " + CType(Application("Servidor"), String) + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
            Case -1 ' Usuario no tiene Privilegios
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: Cancelar Factura"
                Session("mensaje3") = "Opcion: Cancelar Facturas"
                Session("mensaje4") = ""
                transaction.Rollback()
                mycnn.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1 ' Procesar la solicitud
                NumUsuario = SelvotoCred.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                transaction.Rollback()
                mycnn.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select

        Try
            sconsulta = "Select NumEs From TEstacionesTrabajo " & "Where Identificador = @Identificador"
            ' If() gives an empty string when the session value is missing, so the query still
            ' runs.
            mycmd.Parameters.AddWithValue("@Identificador", If(CType(Session("adaptador"), String), ""))
            mycmd.CommandTimeout = TimeOutCommand
            mycmd.CommandText = sconsulta
            rsc = mycmd.ExecuteReader()
            ' The result of Read isn't checked. When no workstation matches, reading NumEs throws,
            ' and the Catch rolls back and reports the query text.
            rsc.Read()
            NumEs = CType(rsc("NumEs"), Integer)
            rsc.Close()
        Catch
            If rsc IsNot Nothing Then rsc.Close()
            transaction.Rollback()
            mycnn.Close()
            Response.Redirect(CType(Application("PaginaError"), String) + "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sconsulta))
        End Try

        Try
            ' Clearing drops @Identificador from the previous query before the command is reused.
            mycmd.Parameters.Clear()
            ' Any failure in this block, including a missing invoice row, is swallowed and leaves
            ' FacturaFiscal False. The only effect is that the electronic cancellation is skipped.
            sconsulta = "Select SerieElectronica From TFacturas Where NumFactura = " + NumFactura.ToString() + " and NumSerie = " + NumSerie.ToString()
            mycmd.CommandTimeout = TimeOutCommand
            mycmd.CommandText = sconsulta
            rsc = mycmd.ExecuteReader()
            rsc.Read()

            If (rsc("SerieElectronica") = "1") Then
                FacturaFiscal = True
            End If

            rsc.Close()
        Catch
            rsc.Close()
        End Try


        ' TipoFactura picks the procedure: 0, 3, 7 and 10 go to CancelarFacturaContado, 1 to
        ' Debito, 2 and 4 to Credito, 5 and 6 to Vales, 8 to UnoPorciento and 9 to Credito1IVA.
        ' Each takes NumEs, NumEmpresa, NumUsuario, the quoted Fecha, NumSerie and NumFactura. Any
        ' other value rolls back and redirects.
        Select Case TipoFactura
            Case "0", "10"
                sconsulta = "Set DateFormat dmy " & "Exec CancelarFacturaContado " & NumEs.ToString() + "," + NumEmpresa.ToString() + "," + NumUsuario.ToString() + ",'" + Fecha + "'," + NumSerie.ToString() + "," + NumFactura.ToString()
            Case "1"
                sconsulta = "Set DateFormat dmy " & "Exec CancelarFacturaDebito " & NumEs.ToString() + "," + NumEmpresa.ToString() + "," + NumUsuario.ToString() + ",'" + Fecha + "'," + NumSerie.ToString() + "," + NumFactura.ToString()
            Case "2", "4"
                ' For types 2 and 4, desmarcar 0 selects CancelarFacturaCredito. Any other value,
                ' including a missing one, selects CancelarFacturaCreditoP with an extra '--'
                ' argument. For example, NumEs 3, empresa 1, usuario 7, serie 2 and factura 150
                ' give Exec CancelarFacturaCreditoP 3,1,7,'<Fecha text>',2,150,'--'.
                If (Desmarcar = "0") Then
                    sconsulta = "Set DateFormat dmy " & "Exec CancelarFacturaCredito " & NumEs.ToString() + "," + NumEmpresa.ToString() + "," + NumUsuario.ToString() + ",'" + Fecha + "'," + NumSerie.ToString() + "," + NumFactura.ToString()
                Else
                    sconsulta = "Set DateFormat dmy " & "Exec CancelarFacturaCreditoP " & NumEs.ToString() + "," + NumEmpresa.ToString() + "," + NumUsuario.ToString() + ",'" + Fecha + "'," + NumSerie.ToString() + "," + NumFactura.ToString() + ",'--'"
                End If
            Case "3", "7"
                sconsulta = "Set DateFormat dmy " & "Exec CancelarFacturaContado " & NumEs.ToString() + "," + NumEmpresa.ToString() + "," + NumUsuario.ToString() + ",'" + Fecha + "'," + NumSerie.ToString() + "," + NumFactura.ToString()
            Case "5", "6"
                sconsulta = "Set DateFormat dmy " & "Exec CancelarFacturaVales " & NumEs.ToString() + "," + NumEmpresa.ToString() + "," + NumUsuario.ToString() + ",'" + Fecha + "'," + NumSerie.ToString() + "," + NumFactura.ToString()
            Case "8"
                sconsulta = "Set DateFormat dmy " & "Exec CancelarFacturaUnoPorciento " & NumEs.ToString() + "," + NumEmpresa.ToString() + "," + NumUsuario.ToString() + ",'" + Fecha + "'," + NumSerie.ToString() + "," + NumFactura.ToString()
            Case "9"
                sconsulta = "Set DateFormat dmy " & "Exec CancelarFacturaCredito1IVA " & NumEs.ToString() + "," + NumEmpresa.ToString() + "," + NumUsuario.ToString() + ",'" + Fecha + "'," + NumSerie.ToString() + "," + NumFactura.ToString()
            Case Else
                transaction.Rollback()
                mycnn.Close()
                Response.Redirect(CType(Application("PaginaError"), String) + "?back=-1&err=-1&error=Tipo de Factura no valido")
        End Select

        Try
            mycmd.CommandTimeout = TimeOutCommand
            mycmd.CommandText = sconsulta
            ' Parameters were cleared before the SerieElectronica query, so this batch runs with
            ' none bound. A failure rolls back with error code 922.
            mycmd.ExecuteNonQuery()
        Catch
            transaction.Rollback()
            mycnn.Close()
            Response.Redirect(CType(Application("PaginaError"), String) + "?back=-1&err=922&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sconsulta))
        End Try


        Try
            sconsulta = "Insert Into TBitacora (NumUsuario, NumFactura, Descripcion) Values (" + NumUsuario.ToString() + "," + NumFactura.ToString() + ",@Descripcion)"
            mycmd.Parameters.Clear()
            ' The description is capped at 58 characters: a 21-character prefix plus at most 37
            ' characters of Serie_Factura.
            mycmd.Parameters.AddWithValue("@Descripcion", "Cancelacion Factura: " + Microsoft.VisualBasic.Left(Serie_Factura, 37))
            mycmd.CommandTimeout = TimeOutCommand
            mycmd.CommandText = sconsulta
            mycmd.ExecuteNonQuery()
        Catch
            transaction.Rollback()
            mycnn.Close()
            Response.Redirect(CType(Application("PaginaError"), String) + "?back=-1&err=118&ref=Cancelacion de Factura: " + Serie_Factura + "&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sconsulta))
        End Try

        Try
            ' Finally closes the connection whether the commit succeeds or fails.
            transaction.Commit()
        Catch
            transaction.Rollback()
            Response.Redirect(CType(Application("PaginaError"), String) + "?back=-1&err=-1&error=" & Codificar.QuitarCambioDeLinea(Err.Description, sconsulta))
        Finally
            mycnn.Close()
            mycnn = Nothing
        End Try

        If FacturaFiscal Then
            ' Runs after the commit and outside the transaction, so a failure here can't undo the
            ' database cancellation.
            Facturas.CancelarFacturaElectronica(CadenaConexion, NumFactura, NumSerie)
        End If


        ' Sends the user back to the list that matches tipobusqueda, passing the original filter
        ' values on. Any other value gets no redirect, and the page renders its form with the
        ' hidden fields.
        Select Case Request.Item("tipobusqueda")
            Case "1"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_facturas.aspx?NumEmpresa=" & Request.Item("NumEmpresa"))
            Case "2"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx?FacturaInicial=" & Request.Item("FacturaInicial") & "&FacturaFinal=" & Request.Item("FacturaFinal"))
            Case "3"
                Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas_adeudo.aspx?Adeudo=" & Request.Item("Adeudo"))
        End Select

    End Sub

    'NOTA: El siguiente procedimiento es exigido por el Diseñador de Web Forms
    'No se puede modificar usando el Editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

End Class
