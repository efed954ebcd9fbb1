''' <summary>
''' Reprints an invoice or, when NuevoFolio is 1, reissues it under a new folio from the series
''' chosen in the session, with every database write inside one SQL transaction opened in Page_Load.
''' The page checks identity and permission first. On reissue it copies the original TFacturas row
''' and its TArticulosFactura rows to the new folio, repoints TMovs and TVales rows to it, marks the
''' original cancelled and advances the series counter. On a plain reprint it only reads the series
''' description and the original issue date. After commit it may cancel the original electronic
''' invoice, then calls ImprimirFactura, writes the text file and redirects to a listing chosen by
''' TipoBusqueda.
''' </summary>
Public Class reimpresion_factura
    Inherits System.Web.UI.Page

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Runs the whole reprint or reissue in one pass. Each failure ends in Response.Redirect, which
    ''' stops the request, so the steps below assume every earlier step succeeded.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Selvoto As ClassSelvoto

        Dim NumEstacion As Integer
        Dim Fecha As String
        Dim FechaPago As String
        Dim InfoAdicional As String
        Dim NumUsuario As Integer
        Dim NumUsuarioFactura As Integer
        Dim Concepto As String

        Dim Monto As Double
        Dim MontoPagado As Double
        Dim NumCuenta As String
        Dim Iva As Integer
        Dim IvaFactura As Integer
        Dim TipoPago As String
        Dim TipoFactura As String

        Dim NumEmpresa As Integer
        Dim FolioInicial As String
        Dim FolioFinal As String

        Dim SerieElectronica As Integer
        Dim B_TasaCero As Boolean
        Dim NumFacturaSustituta As String

        ' Cleared on every load, so an electronic invoice file name from an earlier request never
        ' reaches this one.
        Session("NombreArchivoFacturaElectronica") = ""


        'Modificacion para clase de identificador
        Try
            ' Any exception while computing the identifier sends the user to the error page with
            ' code 1100 before a connection is opened.
            Session("CadenaLID") = ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
            Session("idenvalidar") = ObtenerIdentificador(CStr(Application("Conexion")), CStr(Session("IDSession")), CStr(Session("idenvalidar")), Request("idenvalidar2"), 1)
            ' The hidden field mirrors the session identifier so the next post can send it back as
            ' idenvalidar2.
            idenvalidar.Value = CStr(Session("idenvalidar"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            ' The session ID stored as "adaptador" is later the key used to find this workstation
            ' in TEstacionesTrabajo.
            Session("adaptador") = Session("IDSession") 'Obteniendo Identificador
            adaptador.Value = CStr(Session("adaptador"))
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=1100&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Dim Cnx As System.Data.SqlClient.SqlConnection = Nothing
        Dim SqlTrans As SqlClient.SqlTransaction = Nothing
        Dim DtrDatos As System.Data.SqlClient.SqlDataReader = Nothing
        Dim ComandoSQL As New System.Data.SqlClient.SqlCommand
        Dim SQL As String = ""
        Dim ConexionString As String = CStr(Application("Conexion"))
        Dim FechaElectronica As String = ""
        Dim b_NuevoFolio As Boolean = False
        ' A non-numeric NumFactura or NumSerie throws here, outside any Try. On reissue both
        ' variables are later overwritten with the new folio and series.
        Dim NumFacturaImprimir As Integer = CInt(Request("NumFactura"))
        Dim NumSerie As Integer = CInt(Request("NumSerie"))
        Dim Descripcion As String = Request("Serie_Factura")

        ' No series chosen yet, so the user is sent to pick one. Regresar keeps every query value
        ' so the user can come back to this same request afterwards.
        If Session("NumSerie1") = "" Then
            Session("Regresar") = "/privivan/facturacion/mantenimiento_facturas/reimpresion_factura.aspx?NumEmpresa=" & Request("NumEmpresa") & "&NumFactura=" & NumFacturaImprimir.ToString & "&NumSerie=" & NumSerie.ToString & "&NuevoFolio=" & Request("NuevoFolio") & "&TipoBusqueda=" & Request("TipoBusqueda")
            Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
        End If

        Try
            ' One connection and one transaction carry every read and write below, so a reissue
            ' either fully commits or is fully rolled back.
            Cnx = New SqlClient.SqlConnection(ConexionString)
            Cnx.Open()
            SqlTrans = Cnx.BeginTransaction
            ComandoSQL.Connection = Cnx
            ComandoSQL.Transaction = SqlTrans

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try


        Selvoto = New ClassSelvoto

        ' Four result codes are handled. Codes 0, -1 and 2 roll back, close the connection and
        ' redirect. Only code 1 continues and supplies the user number written to TBitacora. Any
        ' other value falls through with NumUsuario still 0.
        Select Case Selvoto.Permiso(Application("Conexion"), Session("idenvalidar"), 83)
            Case 0
                SqlTrans.Rollback()
                Cnx.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
            Case -1
                Session("mensaje1") = "Usuario no tiene Privilegios"
                Session("mensaje2") = "Privilegio Denegado: ReImprimir Factura"
                Session("mensaje3") = "Opcion: ReImprimir Facturas"
                Session("mensaje4") = ""
                SqlTrans.Rollback()
                Cnx.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
            Case 1
                NumUsuario = Selvoto.NumUsuario
            Case 2
                Session("mensaje1") = "Usuario Suspendido"
                Session("mensaje2") = "Pongase en Contacto con"
                Session("mensaje3") = "el Administrador del Sistema"
                Session("mensaje4") = ""
                SqlTrans.Rollback()
                Cnx.Close()
                Response.Redirect("/privivan/selvoto_operacion.aspx?mensaje=1")
        End Select


        Try
            ' IVA is read from the workstation's TEstaciones row by a correlated subquery keyed on
            ' NumEs.
            SQL = "Select NumEs, IVA=(Select IVA From TEstaciones Where NumEs = TEstacionesTrabajo.NumEs) From TEstacionesTrabajo " & _
            "Where Identificador = @Identificador"
            ComandoSQL.Parameters.Clear()
            ' A null session value becomes an empty string, which matches no workstation.
            ComandoSQL.Parameters.AddWithValue("@Identificador", If(CStr(Session("adaptador")), ""))
            ComandoSQL.CommandTimeout = TimeOutCommand
            ComandoSQL.CommandText = SQL
            DtrDatos = ComandoSQL.ExecuteReader
            ' When no row matches, reading the columns throws. The Catch swallows it, so Iva and
            ' NumEstacion stay 0 and the page carries on.
            DtrDatos.Read()
            Iva = DtrDatos("IVA")
            NumEstacion = DtrDatos("NumEs")
            DtrDatos.Close()

        Catch
            DtrDatos.Close()
        End Try

        ' From here on, Request("NumFactura") and Request("NumSerie") always name the original
        ' invoice, while NumFacturaImprimir and NumSerie name the new folio.
        If Request("NuevoFolio") = "1" Then
            ' Tells ImprimirFactura that a new folio is being emitted rather than an existing one
            ' reprinted.
            b_NuevoFolio = True
            Try
                ' UPDLOCK and ROWLOCK hold the series row until commit. A concurrent reissue on
                ' the same series therefore waits instead of reading the same counter before this
                ' request increments it.
                SQL = "Select 	NumSerie, Descripcion, NumFacturaSerie From TSeriesFact WITH (UPDLOCK, ROWLOCK) " & _
                        "Where NumSerie = @NumSerie1"
                ComandoSQL.Parameters.Clear()
                ComandoSQL.Parameters.AddWithValue("@NumSerie1", Session("NumSerie1"))
                ComandoSQL.CommandTimeout = TimeOutCommand
                ComandoSQL.CommandText = SQL
                DtrDatos = ComandoSQL.ExecuteReader
                DtrDatos.Read()
                ' The series counter is used as the new folio itself. For example, with
                ' NumFacturaSerie 150 the new invoice is 150, and the increment below leaves the
                ' counter at 151.
                NumFacturaImprimir = DtrDatos("NumFacturaSerie")
                NumSerie = DtrDatos("NumSerie")
                CDescripcionSerie.Text = DtrDatos("Descripcion")
                DtrDatos.Close()
            Catch
                ' The return URL already carries values read before the failure, and the user is
                ' sent to choose a printer.
                Session("Regresar") = "/privivan/facturacion/mantenimiento_facturas/reimpresion_factura.aspx?NumEmpresa=" & Request("NumEmpresa") & "&NumFactura=" & NumFacturaImprimir.ToString & "&NumSerie=" & NumSerie.ToString & "&NuevoFolio=" & Request("NuevoFolio") & "&TipoBusqueda=" & Request("TipoBusqueda")
                Response.Redirect("/privivan/facturacion/selecciona_impresora.aspx")
            End Try
            'obtengo datos de la factura cancelada
            Try
                ' This is the original invoice, read through the query-string values. Every copied
                ' column comes from this single row.
                SQL = "Set DateFormat dmy Select * From TFacturas Where Numfactura = @NumFactura" & _
                         " and NumSerie = @NumSerie"
                ComandoSQL.Parameters.Clear()
                ComandoSQL.Parameters.AddWithValue("@NumFactura", Request("NumFactura"))
                ComandoSQL.Parameters.AddWithValue("@NumSerie", Request("NumSerie"))
                ComandoSQL.CommandTimeout = TimeOutCommand
                ComandoSQL.CommandText = SQL
                DtrDatos = ComandoSQL.ExecuteReader
                DtrDatos.Read()
                NumEmpresa = DtrDatos("NumEmpresa")
                ' The reissued invoice is dated now, not with the original's date.
                ' FechaElectronica also takes this value, which later decides the PDF folder.
                Fecha = FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.ShortTime)
                FechaElectronica = FormatDateTime(Now, DateFormat.ShortDate) & " " & FormatDateTime(Now, DateFormat.ShortTime)
                Concepto = DtrDatos("Concepto")
                NumUsuarioFactura = DtrDatos("NumUsuario")
                Monto = DtrDatos("Monto")
                MontoPagado = DtrDatos("MontoPagado")
                TipoPago = DtrDatos("TipoPago")
                InfoAdicional = DtrDatos("InfoAdicional")
                TipoFactura = DtrDatos("TipoFactura")
                NumCuenta = DtrDatos("NumCtaPago")

                ' TipoFactura is a string compared with integers through implicit conversion.
                ' Types 2 and 4 set B_TasaCero, which is passed on to ImprimirFactura.
                If (TipoFactura = 2 Or TipoFactura = 4) Then
                    B_TasaCero = True
                Else
                    B_TasaCero = False
                End If

                ' Both folio values are pasted unquoted into the INSERT. A NULL in either throws
                ' on CStr, which aborts the reissue through the outer Catch.
                FolioInicial = CStr(DtrDatos("FolioInicial"))
                FolioFinal = CStr(DtrDatos("FolioFinal"))

                IvaFactura = DtrDatos("IVA")
                SerieElectronica = DtrDatos("SerieElectronica")

                Try
                    ' A NULL NumFacturaSustituta throws on assignment to String, and the Catch
                    ' substitutes an empty string for the parameter.
                    NumFacturaSustituta = DtrDatos("NumFacturaSustituta")
                Catch
                    NumFacturaSustituta = ""
                End Try

                Try
                    ' A NULL Fecha_Pago makes CDate throw. The Catch then builds the same INSERT
                    ' without the Fecha_Pago column, so the new row gets that column's default.
                    FechaPago = FormatDateTime(CDate(DtrDatos("Fecha_Pago")), DateFormat.ShortDate) & " " & FormatDateTime(CDate(DtrDatos("Fecha_Pago")), DateFormat.ShortTime)

                    SQL = "Set DateFormat dmy Insert Into TFacturas (NumFactura, NumEmpresa, Fecha_Emision, Concepto, " & _
                        "NumUsuario, Monto, MontoPagado, TipoPago, NumCtaPago, InfoAdicional, " & _
                        "NumSerie, TipoFactura, NumFacturaSustituta, Fecha_Pago, FolioInicial, FolioFinal, IVA) " & _
                         "Values(" & NumFacturaImprimir.ToString & ", " & NumEmpresa.ToString & ",'" & Fecha & "',@Concepto," & _
                                    NumUsuarioFactura.ToString & "," & Monto.ToString & "," & MontoPagado.ToString & "," & _
                                    TipoPago & ", @NumCtaPago, @InfoAdicional," & _
                                    NumSerie.ToString & ", " & TipoFactura & ", @NumFacturaSustituta,'" & FechaPago & "', " & FolioInicial & ", " & FolioFinal & ", " & IvaFactura.ToString & ")"

                Catch
                    SQL = "Set DateFormat dmy Insert Into TFacturas (NumFactura, NumEmpresa, Fecha_Emision, Concepto, NumUsuario, Monto, MontoPagado, TipoPago, NumCtaPago, InfoAdicional, NumSerie, TipoFactura, NumFacturaSustituta, FolioInicial, FolioFinal, IVA) " + _
                        "Values(" + NumFacturaImprimir.ToString + ", " + NumEmpresa.ToString + ",'" + Fecha + "',@Concepto," + NumUsuarioFactura.ToString + "," + Monto.ToString + "," + MontoPagado.ToString + "," + TipoPago + ", @NumCtaPago, @InfoAdicional," + NumSerie.ToString + ", " + TipoFactura + ", @NumFacturaSustituta, " + FolioInicial + ", " + FolioFinal + ", " + IvaFactura.ToString + ")"

                End Try


                ' The reader must be closed before the same connection can execute the INSERT.
                DtrDatos.Close()
                ComandoSQL.Parameters.Clear()
                ComandoSQL.Parameters.AddWithValue("@Concepto", Concepto)
                ComandoSQL.Parameters.AddWithValue("@NumCtaPago", NumCuenta.Trim)
                ComandoSQL.Parameters.AddWithValue("@InfoAdicional", InfoAdicional)
                ComandoSQL.Parameters.AddWithValue("@NumFacturaSustituta", NumFacturaSustituta)
                ComandoSQL.CommandTimeout = TimeOutCommand
                ComandoSQL.CommandText = SQL
                ' Inserts the copy under the new folio and series. Concepto, account, additional
                ' info and substitute number go in as parameters; every other value is embedded in
                ' the SQL text.
                ComandoSQL.ExecuteNonQuery()
            Catch
                ' Any failure in reading or inserting rolls back the whole transaction and closes
                ' the connection before redirecting with code 251 and the last SQL.
                If DtrDatos IsNot Nothing AndAlso Not DtrDatos.IsClosed Then DtrDatos.Close()
                SqlTrans.Rollback()
                Cnx.Close()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=251&ref=&error=" + QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Try
                ' Finds an invoice in the original series whose NumFacturaIVA equals the original
                ' number, and points its NumFacturaIVA and NumSerieIVA at the new folio. When no
                ' such invoice exists, both subqueries yield NULL and no row is updated.
                SQL = "Update TFacturas Set NumFacturaIVA = " & NumFacturaImprimir.ToString & _
                        ", NumSerieIVA = " & NumSerie.ToString & _
                        " Where 	NumFactura = (Select Top 1 NumFactura From TFacturas Where NumFacturaIVA = @NumFactura" & _
                        " and NumSerie = @NumSerie" & _
                        ") and NumSerie =  (Select Top 1 NumSerie From TFacturas Where NumFacturaIVA = @NumFactura" & _
                        " and NumSerie = @NumSerie" & _
                        ") "
                ComandoSQL.Parameters.Clear()
                ComandoSQL.Parameters.AddWithValue("@NumFactura", Request("NumFactura"))
                ComandoSQL.Parameters.AddWithValue("@NumSerie", Request("NumSerie"))
                ComandoSQL.CommandTimeout = TimeOutCommand
                ComandoSQL.CommandText = SQL
                ComandoSQL.ExecuteNonQuery()
            Catch
                SqlTrans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=118&error=" + Err.Description + "&sql=" + SQL)
            End Try

            'Actualiza status de cancelación
            Try
                ' No Parameters.Clear here, so the @NumFactura and @NumSerie set just above, both
                ' from the original invoice, are reused. Clearing them would make this and the
                ' following statements fail.
                SQL = "Update TFacturas set Cancelada = 1 " & _
                "Where NumFactura = @NumFactura" & _
                " and NumSerie = @NumSerie"
                ComandoSQL.CommandTimeout = TimeOutCommand
                ComandoSQL.CommandText = SQL
                ComandoSQL.ExecuteNonQuery()
            Catch
                SqlTrans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=118&error=" + QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Try
                ' Consumes the folio read under UPDLOCK. NumSerie now holds the series returned
                ' from TSeriesFact, not the one in the query string.
                SQL = "Update TSeriesFact set NumFacturaSerie = NumFacturaSerie + 1 " & _
                "Where NumSerie = " & NumSerie.ToString
                ComandoSQL.CommandTimeout = TimeOutCommand
                ComandoSQL.CommandText = SQL
                ComandoSQL.ExecuteNonQuery()
            Catch
                SqlTrans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=118&error=" + QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Try
                ' Moves the original's TMovs rows to the new folio and series rather than copying
                ' them.
                SQL = "Update TMovs set NumFactura = " & NumFacturaImprimir.ToString + ", NumSerie = " + NumSerie.ToString + " Where NumFactura = @NumFactura and NumSerie = @NumSerie"
                ComandoSQL.CommandTimeout = TimeOutCommand
                ComandoSQL.CommandText = SQL
                ComandoSQL.ExecuteNonQuery()
            Catch
                SqlTrans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=118&error=" + QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Try
                ' Copies each article line of the original under the new folio and series. The
                ' original's lines stay in place, attached to the cancelled invoice.
                SQL = "Insert Into TArticulosFactura (NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) " & _
                "Select NumFactura = " + NumFacturaImprimir.ToString + ", NumSerie = " + NumSerie.ToString + ", Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA From TArticulosFactura " & _
                "Where NumFactura = @NumFactura And NumSerie =  @NumSerie"

                ComandoSQL.CommandTimeout = TimeOutCommand
                ComandoSQL.CommandText = SQL
                ComandoSQL.ExecuteNonQuery()
            Catch
                SqlTrans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=118&error=" + QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Try
                ' Like TMovs, TVales rows are moved, not copied, so they now belong to the new
                ' invoice.
                SQL = "Update TVales set NumFactura = " & NumFacturaImprimir.ToString + ", NumSerie = " + NumSerie.ToString + " Where NumFactura = @NumFactura and NumSerie = @NumSerie"
                ComandoSQL.CommandTimeout = TimeOutCommand
                ComandoSQL.CommandText = SQL
                ComandoSQL.ExecuteNonQuery()
            Catch
                SqlTrans.Rollback()
                Response.Redirect(Application("PaginaError") + "?back=-1&err=118&error=" + QuitarCambioDeLinea(Err.Description, SQL))
            End Try

        Else
            'obtener descripcion de serie y fecha de emision
            Try
                ' On a plain reprint NumSerie still comes from the query string, and only the
                ' description is needed for the file name.
                SQL = "Select Descripcion From TSeriesFact " & _
                "Where NumSerie = " & NumSerie.ToString
                ComandoSQL.CommandTimeout = TimeOutCommand
                ComandoSQL.CommandText = SQL
                DtrDatos = ComandoSQL.ExecuteReader
                DtrDatos.Read()
                ' CDescripcionSerie.Text later builds the text file's name, so this label must be
                ' filled in both branches.
                CDescripcionSerie.Text = DtrDatos("Descripcion")
                DtrDatos.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, SQL))
            End Try

            Try
                SQL = "Set DateFormat DMY Select Fecha_Emision From TFacturas Where Numfactura = @NumFactura" & _
                        " and NumSerie = @NumSerie"
                ComandoSQL.Parameters.Clear()
                ComandoSQL.Parameters.AddWithValue("@NumFactura", Request("NumFactura"))
                ComandoSQL.Parameters.AddWithValue("@NumSerie", Request("NumSerie"))
                ComandoSQL.CommandTimeout = TimeOutCommand
                ComandoSQL.CommandText = SQL
                DtrDatos = ComandoSQL.ExecuteReader
                DtrDatos.Read()
                ' On a reprint the original issue date is kept, so the PDF folder below matches
                ' the month the invoice was first issued.
                FechaElectronica = FormatDateTime(CDate(DtrDatos("Fecha_Emision")), DateFormat.ShortDate) & " " & FormatDateTime(CDate(DtrDatos("Fecha_Emision")), DateFormat.ShortTime)
                DtrDatos.Close()
            Catch
                Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, SQL))
            End Try

        End If

        'agregar factura a tabla de bitacora
        Try
            ' NumFacturaImprimir is the new folio when reissuing. The 24-character prefix plus at most 37
            ' characters of the description gives a text of at most 61 characters.
            SQL = "Insert Into TBitacora (NumUsuario, NumFactura, Descripcion) " & _
            "Values (" & NumUsuario.ToString & "," & NumFacturaImprimir.ToString & ",'ReImpresion de Factura: ' + @Descripcion)"
            ComandoSQL.Parameters.Clear()
            ' Descripcion comes from the Serie_Factura query value, not from the database.
            ComandoSQL.Parameters.AddWithValue("@Descripcion", Left(Descripcion, 37))
            ComandoSQL.CommandTimeout = TimeOutCommand
            ComandoSQL.CommandText = SQL
            ComandoSQL.ExecuteNonQuery()
        Catch
            SqlTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=118&ref=ReImpresion de Factura: " + Descripcion + "&error=" + QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Try
            ' Commits the reissue steps and the log entry together. A failed commit is rolled
            ' back, and Finally closes the connection in every case.
            SqlTrans.Commit()
        Catch
            SqlTrans.Rollback()
            Response.Redirect(Application("PaginaError") + "?back=-1&err=-1&error=" + QuitarCambioDeLinea(Err.Description, SQL))
        Finally
            Cnx.Close()
            Cnx = Nothing
        End Try


        ' Runs after commit with the original invoice number. SerieElectronica is set only on the
        ' reissue path, so on a plain reprint it stays 0.
        EscribirENBitacora("Factura " + Request("NumFactura").ToString + " , SerieElectronica:" + SerieElectronica.ToString)
        If SerieElectronica = "1" Then
            'cancela la factura electronica
            EscribirENBitacora("entrando en CancelacionFacturaElectronoica")
            ' Cancels the electronic invoice of the original, identified by the query-string
            ' number and series. This runs outside the committed transaction, so a failure here
            ' cannot undo the reissue.
            CancelarFacturaElectronica(ConexionString, Request("NumFactura"), Request("NumSerie"))
        End If

        Dim ArchivoF As String = ""
        Dim NombreArchivoFacturaElectronica As String = ""
        Dim RutaCarpetaEnFE_PDF As String

        ' Builds a folder name from the four-digit year followed by the two-digit month. Month 7
        ' gives the year followed by "07", because PadLeft adds the zero.
        RutaCarpetaEnFE_PDF = String.Format("{0}{1}", CDate(FechaElectronica).Year.ToString(), CDate(FechaElectronica).Month.ToString().PadLeft(2, "0"c))

        'alta de factura
        Dim Resp_Emite_Factura As String
        ' Receives the new folio and series on reissue, or the original ones on a reprint. Iva is
        ' the workstation rate, 0 if the lookup failed.
        Resp_Emite_Factura = ImprimirFactura(ConexionString, NumFacturaImprimir.ToString, NumSerie.ToString, Iva.ToString, FechaElectronica, b_NuevoFolio, Application("BD_FEC"), False, B_TasaCero)

        'imprime factura
        Try
            ' Results "0" and "1" go to the error page. Any other string is taken as success, and
            ' its prefix is decoded below.
            Select Case Resp_Emite_Factura
                Case "0"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
                Case "1"
                    Response.Redirect(Application("PaginaError") + "?back=-1&err=911&ref=en el select case&error=" + QuitarCambioDeLinea(Err.Description, SQL))
                Case Else
                    'antes de imprimir obtengo la ruta del archivo
                    'arreglo nombre y ruta de archivo

                    ArchivoF = Server.MapPath(Application("FolderFacturas") + "F" + Trim(CDescripcionSerie.Text) & ".txt")

                    ' A "00" prefix means the rest of the string is the electronic invoice file
                    ' name. For example, "00abc.pdf" gives "abc.pdf".
                    If Left(Resp_Emite_Factura, 2) = "00" Then
                        'Path fisico de la factura electrónica
                        NombreArchivoFacturaElectronica = Right(Resp_Emite_Factura, Resp_Emite_Factura.Length - 2)
                    End If
                    ' Messages are normalised to a "MENSAJE " prefix. "01falla" becomes "MENSAJE
                    ' falla", and "MENSAJEfalla" drops its seven prefix characters to give the
                    ' same result.
                    If Left(Resp_Emite_Factura, 2) = "01" Or Left(Resp_Emite_Factura, 7) = "MENSAJE" Then
                        NombreArchivoFacturaElectronica = "MENSAJE " + Right(Resp_Emite_Factura, Resp_Emite_Factura.Length - If(Left(Resp_Emite_Factura, 7) = "MENSAJE", 7, 2))
                    End If

                    ' Receives the full response string, prefix included, together with the client
                    ' address.
                    GenerarArchivoFactura(ArchivoF, Trim(CDescripcionSerie.Text), Resp_Emite_Factura, Request.ServerVariables("REMOTE_ADDR"))

            End Select
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=911&error=" + QuitarCambioDeLinea(Err.Description, SQL))
        End Try

        Dim TipoBusqueda As String

        ' Read as "tipobusqueda", which matches TipoBusqueda because ASP.NET request lookups
        ' ignore case.
        TipoBusqueda = Request("tipobusqueda")

        ' Each listing gets the PDF folder and the URL-encoded file name, which can contain spaces
        ' when it begins with "MENSAJE ". Values other than 1, 2 or 3 trigger no redirect.
        If TipoBusqueda = "1" Then
            Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_facturas.aspx?CarpetaEnFE_PDF=" & RutaCarpetaEnFE_PDF & "&NombreArchivoFacturaElectronica=" & Server.UrlEncode(NombreArchivoFacturaElectronica) & "&NumEmpresa=" & Request("NumEmpresa"))
        ElseIf TipoBusqueda = "2" Then
            Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas.aspx?CarpetaEnFE_PDF=" & RutaCarpetaEnFE_PDF & "&NombreArchivoFacturaElectronica=" & Server.UrlEncode(NombreArchivoFacturaElectronica) & "&FacturaInicial=" & Request("FacturaInicial") & "&FacturaFinal=" & Request("FacturaFinal"))
        ElseIf TipoBusqueda = "3" Then
            Response.Redirect("/privivan/facturacion/mantenimiento_facturas/listar_solo_facturas_adeudo.aspx?CarpetaEnFE_PDF=" & RutaCarpetaEnFE_PDF & "&NombreArchivoFacturaElectronica=" & Server.UrlEncode(NombreArchivoFacturaElectronica) & "&Adeudo=" & Request("Adeudo"))
        End If

    End Sub

End Class
