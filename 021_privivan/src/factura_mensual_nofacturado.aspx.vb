Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class facturacion_factura_mensual_factura_mensual_nofacturado
	Inherits System.Web.UI.Page

	''' <summary>
	''' Runs on every request, first load and postback alike, to prepare the monthly invoice page.
	''' The steps run in this order: session identifiers, series check, permission checks, series
	''' data, workstation, then (first load only) payment types and customer, then the IVA rate. The
	''' order matters because option 103 is stored in the session before the series block reads it
	''' at the electronic-billing branch.
	''' </summary>
	Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
		Try
			' ObtenerIdentificador receives the session's current identifier and the posted
			' idenvalidar2. Its result replaces the session value and is mirrored into the hidden
			' idenvalidar field, which the cancel and final redirects pass on.
			Session("CadenaLID") = privivan.Identificador.ObtenerCadenaLID(Request.ServerVariables("REMOTE_ADDR"))
			Session("idenvalidar") = privivan.Identificador.ObtenerIdentificador(Application("Conexion"), Session("IDSession"), Session("idenvalidar"), Request("idenvalidar2"), 1)
			idenvalidar.Value = CStr(Session("idenvalidar"))
		Catch
			Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
		End Try
		Try
			' adaptador is a copy of IDSession. It is later used as the workstation identifier in
			' the TEstacionesTrabajo lookup and is passed along in the final redirect.
			Session("adaptador") = Session("IDSession")
			adaptador.Value = CStr(Session("adaptador"))
		Catch
			Response.Redirect(Application("PaginaError") & "?back=-1&err=1100&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
		End Try
		
		Dim Comando As New SqlClient.SqlCommand
		Dim Conexion As SqlClient.SqlConnection = Nothing
		Dim DR As SqlClient.SqlDataReader = Nothing
		Dim SQL As String = ""
		Dim StrConn As String = Application("Conexion")

		' Without a first series the page cannot number an invoice. It stores a return URL that
		' keeps NumEmpresa and sends the user to series selection under option 73.
		If Session("NumSerie1") = "" Then
			Session("Regresar") = "/privivan/facturacion/factura_mensual/factura_mensual_nofacturado.aspx?opcion=1&NumEmpresa=" & Request("NumEmpresa")
			Response.Redirect("/privivan/facturacion/selecciona_serie.aspx?Opcion=73")
		End If
		' Only NumSerie2 equal to "1" shows the change-series button; any other value, including
		' empty, hides it.
		If Session("NumSerie2") = "1" Then
			BtnCambiarSerie.Visible = True
		Else
			BtnCambiarSerie.Visible = False
		End If
		' The query-string company number is only a first-load default; on first load it is
		' overwritten again when the customer row is read below.
		If Not Page.IsPostBack Then CNumEmpresa.Text = Request("NumEmpresa")
		Try
			Conexion = New SqlClient.SqlConnection(StrConn)
			Conexion.Open()
			Comando.Connection = Conexion
		Catch
			Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
		End Try
		Dim Permiso As New privivan.ClassSelvoto
		' Option 73 gates the whole page. Result 1 fills the user label and CNumUsuario, which
		' later becomes @NumUsuario for FacturaContado; -1 and 2 send the user to the message page
		' with the session texts set here.
		Select Case Permiso.Permiso(Application("Conexion"), Session("idenvalidar"), 73)
			Case 0
				Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
			Case -1
				Session("mensaje1") = "Usuario no tiene Privilegios"
				Session("mensaje2") = "Privilegio Denegado: Factura Contado"
				Session("mensaje3") = "Opcion: Facturacion Contado"
				Session("mensaje4") = ""
				Response.Redirect("/privivan/selvoto_operacion.aspx" & "?mensaje=1")
			Case 1
				LUsuario.Text = Permiso.SobreNombre
				CNumUsuario.Text = CStr(Permiso.NumUsuario)
			Case 2
				Session("mensaje1") = "Usuario Suspendido"
				Session("mensaje2") = "Pongase en Contacto con"
				Session("mensaje3") = "el Administrador del Sistema"
				Session("mensaje4") = ""
				Response.Redirect("/privivan/selvoto_operacion.aspx" & "?mensaje=1")
		End Select
		
		' Option 103 does not block access. Its result is kept as "0" or "1" in
		' Session("Opcion103") and decides below whether the emission date can be edited.
		Select Case Permiso.Permiso(Application("Conexion"), Session("idenvalidar"), 103)
			Case 0
				Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
			Case -1
				Session("Opcion103") = "0"
			Case 1
				Session("Opcion103") = "1"
		End Select
		
		' The series row supplies NumFacturaSerie, which becomes CNumFactura and is reused as
		' @NumFactura for the article rows, the TMovs update and FacturaContado. LNumFactura joins
		' description and number, so "A" and 125 show as "A125".
		SQL = "Select 	NumSerie, Descripcion, NumFacturaSerie, SerieElectronica From TSeriesFact " & _
			  "Where NumSerie = @NumSerie"
		Try
			Comando.CommandTimeout = TimeOutCommand
			Comando.CommandText = SQL
			Comando.Parameters.Clear()
			Comando.Parameters.AddWithValue("@NumSerie", Session("NumSerie1"))
			DR = Comando.ExecuteReader()
			' If no row matches, Read returns False and the column access below throws, which
			' lands in the Catch and sends the user back to series selection.
			DR.Read()
			CNumFactura.Text = DR("NumFacturaSerie")
			CNumSerie.Text = DR("NumSerie")
			CDescripcionSerie.Text = DR("Descripcion")
			LNumFactura.Text = DR("Descripcion") + DR("NumFacturaSerie").ToString()		
							
			' For an electronic series (SerieElectronica = 1), a user without option 103 gets a
			' hidden date fixed to today. That date is also saved in Session("FechaEmision") so
			' the first-load block reuses it.
			If DR("SerieElectronica") = 1 Then
				controlFacturacionElectronica.Visible = True
				
					If Session("Opcion103") = 1 Then
						
						CFechaEmision.Visible = True
						LFechaEmision.Visible = True
					Else
						CFechaEmision.Visible = False
						LFechaEmision.Visible = False
					    
					    Session("FechaEmision") = FormatDateTime(Now, DateFormat.ShortDate)
						CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
					End If
					
				Else
				controlFacturacionElectronica.Visible = False
				
			   
			End If
			DR.Close()
		Catch
			' Any failure loading the series, including a missing row, stores the return URL and
			' sends the user to pick a series again.
			Session("Regresar") = "/privivan/facturacion/factura_mensual/factura_mensual_nofacturado.aspx?opcion=1&NumEmpresa=" & Request("NumEmpresa")
			Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
		End Try
		
		Try
			' Finds the workstation number for this session's adaptador value. An error here is
			' swallowed, so CNumEs keeps whatever value it already had.
			SQL = "Select NumEs From TEstacionesTrabajo " & _
				  "Where Identificador = @Identificador"
			Comando.CommandTimeout = TimeOutCommand
			Comando.CommandText = SQL
			Comando.Parameters.Clear()
			Comando.Parameters.AddWithValue("@Identificador", Session("adaptador"))
			DR = Comando.ExecuteReader
			DR.Read()
			CNumEs.Text = DR("NumEs")
			DR.Close()
		Catch

		End Try
		
		' First-load setup only. It resets the electronic-billing control, makes the invoice
		' button change its caption and colour on click, and marks RealizandoFactura as "NO".
		If Not Page.IsPostBack Then	

			controlFacturacionElectronica.Cambiar(False)
			BtnRealizarFactura.Attributes.Add("onclick", "javascript:this.value='ESPERE.....';this.style.backgroundColor='red';")
			Session("RealizandoFactura") = "NO"
			Try
				' Binds all payment types. SelectedIndex 2 preselects the third entry, so TTPago
				' needs at least three rows or the assignment throws and the Catch redirects with
				' error 68.
				SQL = "Select * From TTPago "
				Comando.CommandTimeout = TimeOutCommand
				Comando.CommandText = SQL
				Comando.Parameters.Clear()
				DR = Comando.ExecuteReader()
				CTipoPago.DataTextField = "Descripcion"
				CTipoPago.DataValueField = "TipoPago"
				CTipoPago.DataSource = DR
				CTipoPago.DataBind()
				CTipoPago.SelectedIndex = 2
			Catch
				Response.Redirect(Application("PaginaError") & "?back=-1&err=68&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, SQL))
			Finally
				DR.Close()
			End Try
			
			Try
				' The procedure name is sent as a text batch, which SQL Server runs as a call. It
				' runs before the select, and the select then reads the TEmpresas row whose RFC
				' equals the literal in the query.
				SQL = "AltaRFCPublicoGeneral"
				Comando.CommandTimeout = TimeOutCommand
				Comando.CommandText = SQL
				Comando.ExecuteNonQuery()
				' Direccion is built in SQL by trimming address and colonia, then appending city
				' and the state description taken from TEstados through a subquery.
				SQL = "Select NumEmpresa, RazonSocial, Siglas, RFC, FechaUltFact, Direccion=LTrim(RTrim(Direccion))+' '+LTrim(RTrim(Colonia))+', '+Ciudad+' '+(Select Descripcion From TEstados Where Estado = TEmpresas.Estado) From TEmpresas Where RFC = 'XAXX010101000'"
				Comando.CommandTimeout = TimeOutCommand
				Comando.CommandText = SQL
				DR = Comando.ExecuteReader
				DR.Read()
				CNumEmpresa.Text = DR("NumEmpresa")
				LRazonSocial.Text = DR("RazonSocial")
				LSiglas.Text = DR("Siglas")
				LRFC.Text = DR("RFC")
				LDireccion.Text = DR("Direccion")
				' Uses the date saved by the electronic-series branch when present; otherwise it
				' defaults to today's short date.
				If Session("FechaEmision") = "" Then
					CFechaEmision.Value = FormatDateTime(Now, DateFormat.ShortDate)
				Else
					CFechaEmision.Value = Session("FechaEmision")
				End If
			Catch
				Response.Redirect(Application("PaginaError") & "?back=-1&err=160&ref=" & CNumEmpresa.Text & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, SQL))
			Finally
				DR.Close()
			End Try
			' The two comparison values give the emission-date validators their bounds: the value
			' from FechaFacturacionInicial(-2) and today.
			REFechaEmision.ValueToCompare = privivan.Fechas.FechaFacturacionInicial(-2)
			REFechaEmision2.ValueToCompare = FormatDateTime(Now, DateFormat.ShortDate)
		End If
		' The IVA rate depends on the emission date, so it is fetched again on every request. A
		' negative result is treated as a failed lookup and redirects to the error page.
		CIVA.Text = privivan.Facturas.DameIVA(Application("Conexion"), CFechaEmision.Value)
		If CInt(CIVA.Text) < 0 Then
			Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
		End If
		Conexion.Close()
		Conexion = Nothing
	End Sub

	''' <summary>
	''' Shows a preview of the invoice lines without writing anything. It groups uninvoiced sales in
	''' the chosen period by product, price and IEPS, binds them to DatosFactura, and reveals
	''' PanelFactura.
	''' </summary>
	Private Sub BtnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAceptar.Click
		Dim Conexion As SqlClient.SqlConnection = Nothing
		Dim Comando As New SqlClient.SqlCommand
		Dim DR As SqlClient.SqlDataReader = Nothing
		Dim DA As SqlClient.SqlDataAdapter = Nothing
		Dim DS As New DataSet
		Dim SQL As String = ""
		Dim StrConn As String = Application("Conexion")
		Dim IDDetMovContador As Integer = 0
		Try
			Conexion = New SqlClient.SqlConnection(StrConn)
			Conexion.Open()
			Comando.Connection = Conexion
		Catch
			Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
		End Try
		Try
			' Set DateFormat dmy makes SQL Server read the day-first date strings. Precio is
			' divided by "1." followed by CIVA's text, so a rate of 16 gives Precio/1.16. The
			' WHERE clause keeps only movements of type 2 that are not cancelled, have no company
			' or invoice, and have a loading position.
			SQL = "Set DateFormat dmy " & _
				  "SELECT 	 Volumen = SUM(TMovs.Volumen), Descripcion = TProductos.Descripcion, " & _
				  "Precio = TMovs.Precio/1." & CIVA.Text & ", " & _
				  "Importe = SUM(TMovs.Monto)," & _
				  "PrecioDesglosado = Round(dbo.MontoSinIVAConIEPS(TMovs.Precio, 1, TMovs.IEPS, @FechaEmision), 2), " & _
				  "ImporteDesglosado = Round(dbo.MontoSinIVAConIEPS(Sum(TMovs.Monto), Sum(TMovs.Volumen), TMovs.IEPS, @FechaEmision), 2), " & _
				  "TotalIEPS = SUM(TMovs.Volumen) * TMovs.IEPS, " & _
				  "TotalIVA  = dbo.MontoIVA(Sum(TMovs.Monto), SUM(TMovs.Volumen), TMovs.IEPS, @FechaEmision) " & _
				  " FROM TMovs " & _
				  "INNER JOIN TProductos ON TMovs.Producto = TProductos.Producto " & _
				  "WHERE 	TMovs.TipoMov = 2 AND " & _
				  "TMovs.Cancelado = 0 AND TMovs.NumEmpresa = 0 AND " & _
				  "TMovs.NumFactura = 0 AND TMovs.NumPosCarga > 0 AND " & _
				  "TMovs.Fecha >= @FechaInicial AND " & _
				  "TMovs.Fecha < @FechaFinal " & _
				  "GROUP BY TProductos.Producto, TMovs.Precio, TMovs.IEPS, TProductos.Descripcion "
			DA = New SqlClient.SqlDataAdapter(SQL, Conexion)
			DA.SelectCommand.Parameters.AddWithValue("@FechaEmision", CFechaEmision.Value.ToString())
			' The range runs from the start of the initial day to the last millisecond written for
			' the final day, both sent as strings for the dmy format to parse.
			DA.SelectCommand.Parameters.AddWithValue("@FechaInicial", CFechaInicial.Value & " 00:00")
			DA.SelectCommand.Parameters.AddWithValue("@FechaFinal", CFechaFinal.Value & " 23:59:59.999")
			DA.Fill(DS, "TMovimientos")
			DatosFactura.DataSource = DS.Tables("TMovimientos").DefaultView()
			DatosFactura.DataBind()
		Catch
			Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&ref=" & CNumEmpresa.Text & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, SQL))
		End Try
		PanelFactura.Visible = True
		Conexion.Close()
		Conexion = Nothing
	End Sub

	''' <summary>
	''' Returns to the company list, keeping the incoming opcion and the current validation
	''' identifier.
	''' </summary>
	Private Sub BtnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancelar.Click
		Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?opcion=" & Request("opcion") & "&idenvalidar=" & idenvalidar.Value)
	End Sub

	''' <summary>
	''' Creates the invoice. Reads run on Conexion while every write runs on Conexion2 inside
	''' transaction TR. Two connections are needed because an open DataReader occupies its
	''' connection, so the inserts inside the read loop cannot share it. All writes are committed or
	''' rolled back together.
	''' </summary>
	Private Sub BtnRealizarFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRealizarFactura.Click
		Dim Conexion As SqlClient.SqlConnection = Nothing
		Dim Conexion2 As SqlClient.SqlConnection = Nothing
		Dim TR As SqlClient.SqlTransaction = Nothing		
		Dim Comando As New SqlClient.SqlCommand
		Dim Comando2 As New SqlClient.SqlCommand
		Dim DR As SqlClient.SqlDataReader = Nothing
		Dim SQL As String = ""
		Dim StrConn As String = Application("Conexion")
		Dim ImporteFactura As Double
		Dim DescripcionFactura As String
		Dim CarpetaEnFE_PDF As String
		Dim Resultado As String
		Dim NombreArchivoFacturaElectronica As String

		' The description starts with the period text; each product line is appended in the read
		' loop, and the whole text is cut to 255 characters when passed to FacturaContado.
		DescripcionFactura = "Factura Publico en General, Periodo: " & CFechaInicial.Value & " 00:00 a " & CFechaFinal.Value & " 23:59.59.999 "
		Try
			Conexion = New SqlClient.SqlConnection(StrConn)
			Conexion.Open()
			Comando.Connection = Conexion
			Conexion2 = New SqlClient.SqlConnection(StrConn)
			Conexion2.Open()
			TR = Conexion2.BeginTransaction
			Comando2.Connection = Conexion2
			Comando2.Transaction = TR
		Catch
			Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
		End Try

		' The IVA rate is fetched again for the posted emission date, because CIVA feeds
		' ImprimirFactura after the commit.
		CIVA.Text = privivan.Facturas.DameIVA(Application("Conexion"), CFechaEmision.Value)
		If CInt(CIVA.Text) < 0 Then
			Response.Redirect(Application("PaginaError") & "?back=-1&err=-1&error=" & privivan.Codificar.QuitarCambioDeLinea("No se pudo obtener el valor del IVA", ""))
		End If
		Try
			' This grouping mirrors the preview query but keeps the raw Precio and IEPS. It adds
			' the filters Producto > 0 and NumEs > 0, and those same filters appear again in the
			' TMovs update below.
			SQL = "Set DateFormat dmy " & _
				  "SELECT 	 Volumen = SUM(TMovs.Volumen), Descripcion = TProductos.Descripcion, " & _
				  "Precio = TMovs.Precio, " & _
				  "IEPS = TMovs.IEPS, " & _
				  "Importe = SUM(TMovs.Monto)," & _
				  "ImporteDesglosado = Round(dbo.MontoSinIVAConIEPS(Sum(TMovs.Monto), Sum(TMovs.Volumen), TMovs.IEPS, @FechaEmision), 2), " & _
				  "PrecioDesglosado = Round(dbo.MontoSinIVAConIEPS(TMovs.Precio, 1, TMovs.IEPS, @FechaEmision), 2), " & _
			      "TotalIEPS = SUM(TMovs.Volumen) * TMovs.IEPS, " & _
				  "TotalIVA  = dbo.MontoIVA(Sum(TMovs.Monto), SUM(TMovs.Volumen), TMovs.IEPS, @FechaEmision)   " & _
				  "FROM TMovs " & _
				  "INNER JOIN TProductos ON TMovs.Producto = TProductos.Producto " & _
				  "WHERE 	TMovs.TipoMov = 2 AND " & _
				  "TMovs.Cancelado = 0 AND TMovs.NumEmpresa = 0 AND TMovs.NumPosCarga > 0 AND " & _
				  "TMovs.NumFactura = 0 AND " & _
				  "TProductos.Producto > 0 AND " & _
				  "TMovs.NumEs > 0 AND " & _
				  "TMovs.Fecha >= @FechaInicial AND " & _
				  "TMovs.Fecha < @FechaFinal " & _
				  "GROUP BY TProductos.Producto, TMovs.Precio, TMovs.IEPS, TProductos.Descripcion, TMovs.IEPS"
			Comando.CommandTimeout = TimeOutCommand
			Comando.CommandText = SQL
			Comando.Parameters.AddWithValue("@FechaEmision", CFechaEmision.Value.ToString())
			Comando.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
			Comando.Parameters.AddWithValue("@FechaInicial", CFechaInicial.Value & " 00:00")
			Comando.Parameters.AddWithValue("@FechaFinal", CFechaFinal.Value & " 23:59:59.999")
			DR = Comando.ExecuteReader()
			' Each grouped row becomes one TArticulosFactura line under the current number and
			' series. Its volume, product and currency-formatted price are appended to the
			' description, for example "1500 Litros de <product> (<price>) ". Its Importe is added
			' to ImporteFactura, the total sent to FacturaContado.
			While DR.Read()
				SQL = "Insert Into TArticulosFactura " & _
					  "(NumFactura, NumSerie, Volumen, Descripcion, Precio, Monto, IEPS, TotalIEPS, TotalIVA) " & _
					  "Values (@NumFactura, @NumSerie, @Volumen, @Descripcion, @Precio, @Monto, @IEPS, @TotalIEPS, @TotalIVA)"
				Comando2.CommandText = SQL
				Comando2.Parameters.Clear()
				Comando2.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
				Comando2.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
				Comando2.Parameters.AddWithValue("@Volumen", DR("Volumen"))
				Comando2.Parameters.AddWithValue("@Descripcion", DR("Descripcion"))
				Comando2.Parameters.AddWithValue("@Precio", DR("Precio"))
				Comando2.Parameters.AddWithValue("@Monto", DR("Importe"))
				Comando2.Parameters.AddWithValue("@IEPS", DR("IEPS"))
				Comando2.Parameters.AddWithValue("@TotalIEPS", DR("TotalIEPS"))
				Comando2.Parameters.AddWithValue("@TotalIVA", DR("TotalIVA"))
				Comando2.ExecuteNonQuery()
				DescripcionFactura = DescripcionFactura & DR("Volumen").ToString() & " Litros de " & Trim(DR("Descripcion")) & " (" & FormatCurrency(DR("Precio"), -1) & ") "

				ImporteFactura += DR("Importe")
			End While
		Catch
			' Rolling back undoes every article line already inserted on Conexion2 before the
			' error page is shown.
			TR.Rollback()
			Response.Redirect(Application("PaginaError") & "?back=-1&err=131" & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, SQL))
		End Try

		Try
			' Stamps the same movements the select summed with this invoice number and series.
			' Once stamped they no longer match NumFactura = 0, so a later invoice or preview for
			' the period will not count them again.
			SQL = "Set DateFormat dmy " & _
				  "Update TMovs " & _
				  "Set NumFactura = @NumFactura, NumSerie = @NumSerie " & _
				  "WHERE 	TipoMov = 2 AND " & _
				  "Cancelado = 0 AND NumEmpresa = 0 AND NumPosCarga > 0 AND " & _
				  "NumFactura = 0 AND " & _
				  "Producto > 0 AND " & _
			  "NumEs > 0 AND " & _
			  "Fecha >= @FechaInicial AND " & _
			  "Fecha < @FechaFinal "
			Comando2.CommandText = SQL
			Comando2.Parameters.Clear()
			Comando2.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
			Comando2.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
			Comando2.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
			Comando2.Parameters.AddWithValue("@FechaInicial", CFechaInicial.Value & " 00:00")
			Comando2.Parameters.AddWithValue("@FechaFinal", CFechaFinal.Value & " 23:59:59.999")
			Comando2.ExecuteNonQuery()
		Catch
			TR.Rollback()
			Response.Redirect(Application("PaginaError") & "?back=-1&err=404&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, SQL))
		End Try


		Try
			' FacturaContado runs inside the same transaction and receives the workstation,
			' company, user, date, series, number, total, truncated description, selected payment
			' type and additional info limited to 255 characters.
			SQL = "Set DateFormat dmy " & _
				  "Exec FacturaContado @NumEs, @NumEmpresa, @NumUsuario" & _
				  ", @FechaEmision, @NumSerie, @NumFactura" & _
				  ", @Importe, @Descripcion, @TipoPago, @InfoAdicional"
			Comando2.CommandText = SQL
			Comando2.Parameters.Clear()
			Comando2.Parameters.AddWithValue("@NumEs", CNumEs.Text)
			Comando2.Parameters.AddWithValue("@NumEmpresa", CNumEmpresa.Text)
			Comando2.Parameters.AddWithValue("@NumUsuario", CNumUsuario.Text)
			Comando2.Parameters.AddWithValue("@FechaEmision", CFechaEmision.Value)
			Comando2.Parameters.AddWithValue("@NumSerie", CNumSerie.Text)
			Comando2.Parameters.AddWithValue("@NumFactura", CNumFactura.Text)
			Comando2.Parameters.AddWithValue("@Importe", ImporteFactura)
			Comando2.Parameters.AddWithValue("@Descripcion", Left(DescripcionFactura, 255))
			Comando2.Parameters.AddWithValue("@TipoPago", CTipoPago.SelectedItem.Value.ToString())
			Comando2.Parameters.AddWithValue("@InfoAdicional", Left(CInfoAdicional.Text, 255))
			Comando2.ExecuteNonQuery()
		Catch
			TR.Rollback()
			Response.Redirect(Application("PaginaError") & "?back=-1&err=120&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, SQL))
		End Try


		Try
			' The commit makes the articles, the TMovs stamping and the FacturaContado call
			' permanent as one unit; the Finally closes both connections whether or not it
			' succeeds.
			TR.Commit()
		Catch
			TR.Rollback()
			Response.Redirect(Application("PaginaError") & "?back=-1&err=502&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, SQL))
		Finally
			Conexion.Close()
			Conexion = Nothing
			Conexion2.Close()
			Conexion2 = Nothing
		End Try

		Dim ArchivoFac As String = ""
		NombreArchivoFacturaElectronica = ""

		' The folder name is the emission year followed by a two-digit month, so month 3 becomes
		' "03"; CDate parses CFechaEmision using the current culture.
		CarpetaEnFE_PDF = String.Format("{0}{1}", CDate(CFechaEmision.Value).Year.ToString(), CDate(CFechaEmision.Value).Month.ToString().PadLeft(2, "0"c))

		' Control value 2 turns on e-mail sending in ImprimirFactura; value 3 later clears the
		' electronic file name passed in the final redirect.
		Dim TipoFacturaElectronica As Integer = controlFacturacionElectronica.DameValor()
		Dim EnviarCorreo As Boolean

		If TipoFacturaElectronica = 2 Then
			EnviarCorreo = True
		Else
			EnviarCorreo = False
		End If

		' ImprimirFactura runs after the commit, so the invoice stays recorded even if printing
		' fails. Its string result drives the Select below.
		Resultado = privivan.Facturas.ImprimirFactura(StrConn,
														CInt(CNumFactura.Text),
														CInt(CNumSerie.Text),
														CDbl(CIVA.Text), CFechaEmision.Value, True, Application("BD_FEC"), EnviarCorreo, False)

		Try
			' "0" and "1" go to the error page. Any other result is written to the F<series
			' description>.txt file under FolderFacturas together with the client address. A
			' result starting with "00" yields the rest as the file name, so "00X" gives "X".
			Select Case Resultado
				Case "0"
					Response.Redirect(Application("PaginaError") & "?back=-1&err=0&ref=" & "Base Datos: " & Application("BD") & ", Servidor: " & Application("Servidor") & "&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))


				Case "1"
					Response.Redirect(Application("PaginaError") & "?back=-1&err=911&ref=en el select case&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, SQL))

				Case Else
					ArchivoFac = Server.MapPath(Application("FolderFacturas") + "F" + Trim(CDescripcionSerie.Text) & ".txt")

					If Left(Resultado, 2) = "00" Then
						NombreArchivoFacturaElectronica = Right(Resultado, Resultado.Length - 2)
					End If

					' A result starting with "01" or "MENSAJE" is passed on as "MENSAJE " plus
					' everything after its first two characters, so "01texto" becomes "MENSAJE
					' texto".
					If Left(Resultado, 2) = "01" Or Left(Resultado, 7) = "MENSAJE" Then
						NombreArchivoFacturaElectronica = "MENSAJE " & Right(Resultado, Resultado.Length - 2)
					End If
					privivan.Facturas.GenerarArchivoFactura(ArchivoFac, Trim(CDescripcionSerie.Text), Resultado, Request.ServerVariables("REMOTE_ADDR"))
			End Select
		Catch
			Response.Redirect(Application("PaginaError") & "?back=-1&err=911&error=" & privivan.Codificar.QuitarCambioDeLinea(Err.Description, SQL))
		End Try

		If TipoFacturaElectronica = 3 Then
			NombreArchivoFacturaElectronica = ""
		End If
		' Returns to the company list with the PDF folder, the file name or message, opcion=1, and
		' both session identifiers.
		Response.Redirect("/privivan/facturacion/listar_empresas_factura.aspx?CarpetaEnFE_PDF=" & CarpetaEnFE_PDF & "&NombreArchivoFacturaElectronica=" & NombreArchivoFacturaElectronica & "&opcion=1&idenvalidar=" & idenvalidar.Value & "&adaptador=" & adaptador.Value)
	End Sub

	''' <summary>
	''' Clearing both series values makes the next load of this page redirect to series selection.
	''' The stored return URL brings the user back here with the same NumEmpresa.
	''' </summary>
	Private Sub BtnCambiarSerie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCambiarSerie.Click
		Session("NumSerie1") = ""
		Session("NumSerie2") = ""
		Session("Regresar") = "/privivan/facturacion/factura_mensual/factura_mensual_nofacturado.aspx?NumEmpresa=" & Request("NumEmpresa")
		Response.Redirect("/privivan/facturacion/selecciona_serie.aspx")
	End Sub


End Class
