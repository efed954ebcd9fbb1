Imports System.Data.SqlClient
Imports msgbox
Imports Siscar


Partial Public Class modifica_empresa
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns to the company list page, passing opcion=12 and the value held in the idenvalidar
    ''' field.
    ''' </summary>
    Private Sub BtnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Response.Redirect("/privivan/empresas/listar_empresas.aspx?opcion=12&idenvalidar=" & idenvalidar.Value.ToString())
    End Sub

    ''' <summary>
    ''' Brings a company to zero by paying off every open invoice and offsetting the remaining
    ''' balance with a charge or a credit. It then flags the unbilled movements with -10, trims the
    ''' RFC field and calls ActualizarEmpresa. Any database failure sends the user to the page named
    ''' by Application("PaginaError").
    ''' </summary>
    Protected Sub SaldoCero()
        Dim Conexion As SqlConnection = Nothing
        Dim Conexion1 As SqlConnection = Nothing

        Dim dr As SqlDataReader = Nothing

        Dim cmd As New SqlCommand
        ' A second command on its own connection is needed because cmd's reader stays open while
        ' the invoices are paid, and a connection with an open reader cannot run another command.
        Dim cmd1 As New SqlCommand
        Dim Comando As String = ""

        Dim NumEs As Integer
        Dim SaldoEmpr As Double = 0
        Dim StrConn As String = Application.Item("Conexion")


        Try
        Try
            Conexion = New SqlConnection(StrConn)
            Conexion.Open()
            cmd.Connection = Conexion
        Catch
            Response.Redirect((Application("PaginaError") + "?err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando)))
        End Try

        Try
            Conexion1 = New SqlConnection(StrConn)
            Conexion1.Open()
            cmd1.Connection = Conexion1
        Catch
            Response.Redirect((Application("PaginaError") + "?err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando)))
        End Try

        ' These parameters are bound once and reused by every later statement on the same command,
        ' while cmd1 only needs the user number.
        cmd.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
        cmd.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
        cmd1.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)

        'Obtenemos el Numero de la Delegacion
        Try
            Comando = "Select NumEs From TEstaciones Where NumEs > 0 "
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Comando
            dr = cmd.ExecuteReader
            ' Only the first row is read, and no order is given, so when there are several
            ' stations the server decides which number is used.
            dr.Read()
            NumEs = dr.Item("NumEs")
            dr.Close()
        Catch : Response.Redirect((Application("PaginaError") + "?err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando)))
        End Try

        'Obtenemos todas las facturas que deben pagarse y las abonamos
        Try
            ' Selects invoices that are not cancelled and still owe more than 1, oldest first. For
            ' example, Monto 100 and MontoPagado 99.5 gives 100 > 100.5, so that invoice is
            ' skipped, while MontoPagado 40 gives an Adeudo of 60.
            Comando = "Select *, Factura = Descripcion+Str(NumFactura), Adeudo = Monto-Montopagado From TFacturas, TSeriesFact Where TFacturas.NumSerie = TSeriesFact.NumSerie and Monto > MontoPagado + 1 and Cancelada = 0 and NumEmpresa = @NumEmpresa Order By Fecha_Emision"
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Comando
            dr = cmd.ExecuteReader

            While dr.Read()
                'Abonar las facturas
                Try
                    ' Each invoice is paid for its full outstanding amount with the current date
                    ' and time, written to match the dmy date format set in the same batch.
                    Comando = "Set Dateformat dmy Exec PagoFactura " & NumEs.ToString & ", @NumUsuario, " & dr.Item("NumSerie").ToString & ", " & dr.Item("NumFactura").ToString & ", " & dr.Item("Adeudo").ToString & ", 'Cambio TipoEmpresa', '" & Fechas.FechaHora(CStr(Now)) & "'"
                    cmd1.CommandText = Comando
                    cmd1.ExecuteNonQuery()
                Catch
                    Response.Redirect((Application("PaginaError") + "?err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando)))
                End Try
            End While
        Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description(), Comando))
        Finally
            dr.Close()
        End Try

        'Obtenemos el Saldo de la Empresa
        Try
            Comando = "Select Saldo From TEmpresas Where NumEmpresa = @NumEmpresa"
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Comando
            dr = cmd.ExecuteReader
            dr.Read()
            SaldoEmpr = dr.Item("Saldo")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&ref=" + CNumEmpresa.Text + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description(), Comando))
        Finally
            dr.Close()
        End Try

        'Dejamos en cero el saldo de la empresa
        Try
            ' The sign of the balance picks the procedure, and its absolute value is the amount. A
            ' balance of 250 is charged 250, a balance of -80 is credited 80, and a zero balance
            ' goes through the credit branch with an amount of 0.
            If SaldoEmpr > 0 Then
                Comando = "Set DateFormat dmy Exec CargoEmpresa " & NumEs.ToString & ", @NumEmpresa, @NumUsuario, '" & Fechas.FechaHora(CStr(Now)) & "', " & Math.Abs(SaldoEmpr).ToString & ", 'Saldo a CERO' "
            Else
                Comando = "Set DateFormat dmy Exec AbonoEmpresaMasivo " & NumEs.ToString & ", @NumEmpresa, @NumUsuario, '" & Fechas.FechaHora(CStr(Now)) & "', " & Math.Abs(SaldoEmpr).ToString & ", 'Saldo a CERO' "
            End If
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Comando
            cmd.ExecuteNonQuery()
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando))
        End Try

        'Marcar rechazados a los movimientos pendientes
        Try
            ' Movements of these types that have no invoice yet (NumFactura = 0) get the value
            ' -10, which sets them apart from the ones still pending.
            Comando = "Update TMovs Set NumFactura = -10 Where NumEmpresa = @NumEmpresa and TipoMov in (0, 1, 3, 11, 12) and NumFactura = 0 "
            cmd.CommandTimeout = TimeOutCommand
            cmd.CommandText = Comando
            cmd.ExecuteNonQuery()
        Catch
            Response.Redirect((Application("PaginaError") + "?err=-1&error=" + Codificar.QuitarCambioDeLinea(Err.Description, Comando)))
        End Try

        CBanderaCambioTipoEmpresa.Text = "SI"
        ' Removes as many trailing characters from CRFC as CRFC2 has. For "ABC123XYZ" with CRFC2
        ' "XYZ" the result is "ABC123". CRFC2 must not be longer than CRFC.
        CRFC.Text = Left(CRFC.Text, Len(CRFC.Text) - Len(CRFC2.Text))

        ActualizarEmpresa()
        Finally
            ' Runs whether the method finishes normally or leaves through a redirect, so both
            ' connections are closed in either case.
            If Conexion IsNot Nothing Then Conexion.Close()
            If Conexion1 IsNot Nothing Then Conexion1.Close()
        End Try
    End Sub

    Private Sub CFax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CFax.TextChanged

    End Sub
End Class
