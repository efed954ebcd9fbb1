' Shows one fuel charge position as a panel of images and labels, and saves dollar or odometer
' figures for that position. The host calls Cargar with a position number. It stores that number
' in lblNumPosCarga and reads one row joining the position with its company, driver, vehicle and
' dispatcher. From that row it builds a tooltip and turns amount, price, volume and position
' number into digit image URLs. The two button handlers read the stored number back to update
' MontoDolares or Kilometraje for the same position. Each method opens its own connection from
' Application("Conexion").
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class controles_control_pos_carga
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub


    ''' <summary>
    ''' Entry point for the host page. The inner joins return the position only if matching rows
    ''' exist in all four joined tables, so an id of 0 needs a 0 row in that table. With no matching
    ''' row, only lblNumPosCarga and lblEstadoActual change.
    ''' </summary>
    Public Sub Cargar(ByVal NumPosCarga As Integer)

        Visible = True

        lblNumPosCarga.Text = NumPosCarga.ToString

        Dim Conn As SqlConnection = Nothing
        Dim Com As New SqlCommand
        Dim Rs As SqlDataReader = Nothing
        Dim Conexion As String, Sql As String

        ' If the connection cannot open, the user is redirected to the error page named in
        ' application state. The database name, server name and error text are passed in the query
        ' string, and Response.Redirect ends the response there.
        Conexion = Application("Conexion")
        Sql = ""

        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            Com.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + _
                  "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + _
                  "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try

            ' Only some selected columns are read below. EstadoPC takes its text from TTEstadoPC,
            ' keyed by the position's current state.
            Sql = "Select 	TEmpresas.NumEmpresa, TConductores.NumConductor, TVehiculos.NumVehiculo, RazonSocial, Conductor = TConductores.SobreNombre, " & _
                  "Vehiculo = Placas, Despachador = TDespachadores.SobreNombre, " & _
                  "NumPosCarga, Descripcion = TPosCarga.Descripcion, " & _
                  "Display=LTrim(RTrim(DisplayR1))+' '+LTrim(RTrim(Displayr2)), EstadoActual, Producto, Monto, Volumen, NumMov, FechaMov, " & _
                  "MontoAut, MontoDolares, Precio, " & _
                  "NumManguera=dbo.NumManguera(NumPosCarga, NumEs, Producto), " & _
                  "EstadoPC=(Select Descripcion From TTEstadoPC Where EstadoPC = TPosCarga.EstadoActual), " & _
                  "ModoOperacion=(Select Descripcion From TTModoOperPC Where ModoOperPC = TPosCarga.ModoActual) " & _
                  "From TPosCarga, TEmpresas, TConductores, TVehiculos, TDespachadores " & _
                  "Where TPosCarga.NumEmpresa = TEmpresas.NumEmpresa and TPosCarga.NumConductor = TConductores.NumConductor " & _
                  "and TPosCarga.NumVehiculo = TVehiculos.NumVehiculo and TPosCarga.NumDespachador = TDespachadores.NumDesp " & _
                  "and NumPosCarga = " & NumPosCarga.ToString

            Com.CommandTimeout = Variables.TimeOutCommand
            Com.CommandText = Sql
            Rs = Com.ExecuteReader

            If Not IsNumeric(lblEstadoActual.Text) Then
                lblEstadoActual.Text = "-1"
            End If
            lblEstadoActual.Text = "-1"

            ' lblEstadoActual was just set to "-1", so any row whose state differs from -1 gets
            ' repainted. For example, a row with state 2 compares 2 against "-1" and the block
            ' runs.
            If Rs.Read AndAlso Rs("EstadoActual") <> lblEstadoActual.Text Then

                ' The message lines are separated by carriage returns. Driver and vehicle lines
                ' appear only when a company is set and their own id is above zero. A blank line
                ' then separates them from the authorization, folio, date and dispatcher lines.
                Dim Msj As String = "", imgMonto, imgPC, imgVolumen, imgPrecio As Array, Imagen As String
                Dim Numero As String

                If Rs("NumEmpresa") > 0 Then
                    Msj = "Empresa: " & Rs("RazonSocial").ToString.Trim
                    If Rs("NumConductor") > 0 Then
                        Msj += ControlChars.Cr & "Conductor: " & Rs("Conductor").ToString.Trim
                    End If
                    If Rs("NumVehiculo") > 0 Then
                        Msj += ControlChars.Cr & "Vehiculo: " & Rs("Vehiculo").ToString.Trim
                    End If
                    Msj += ControlChars.Cr & ControlChars.Cr
                End If

                Msj = Msj & "Monto Aut.: " & FormatCurrency(Rs("MontoAut"), 2) & ControlChars.Cr & _
                    "Folio: " + Rs("NumMov").ToString + ControlChars.Cr & "Fecha: " + Rs("FechaMov") + ControlChars.Cr & _
                    "Despachador: " + Rs("Despachador")

                btnPC.AlternateText = Msj
                btnPC.ToolTip = Msj

                ' Each figure becomes a fixed-width character array whose positions map to image
                ' controls. With ',' as group separator and '.' as decimal, a Monto of 12.3 gives
                ' "12.30", then "0012.30", and index 4 holds the point. That is why the loops have
                ' no case 4 for amount and volume, and no case 2 for price. The layout holds only
                ' for amounts and volumes under 10,000, prices under 100 and positions up to 99.
                ' PadLeft never truncates, so longer values shift the digits.
                imgPC = Rs("NumPosCarga").ToString.PadLeft(2, "0").ToCharArray
                lblPC.Text = "PC:" & Rs("NumPosCarga").ToString.PadLeft(2, "0")
                imgMonto = FormatNumber(Rs("Monto"), 2).Replace(",", "").PadLeft(7, "0").ToCharArray
                imgPrecio = FormatNumber(Rs("Precio"), 2).Replace(",", "").PadLeft(5, "0").ToCharArray
                imgVolumen = FormatNumber(Rs("Volumen"), 2).Replace(",", "").PadLeft(7, "0").ToCharArray

                ' A product code other than 1, 2 or 3 leaves the price table's background as it
                ' was.
                Select Case Rs("Producto").ToString.Trim
                    Case "1"
                        tblPrecio.Style("background-image") = "url(/privivan/design/tag_magna.bmp)"
                    Case "2"
                        tblPrecio.Style("background-image") = "url(/privivan/design/tag_premium.bmp)"
                    Case "3"
                        tblPrecio.Style("background-image") = "url(/privivan/design/tag_diesel.bmp)"
                End Select

                ' The hose image depends on both product and state; see Manguera.
                btnPC.ImageUrl = "/privivan/design/imagenes/" & Manguera(Rs("Producto"), Rs("EstadoActual"))
                ' The state is kept here so that DameEstadoActual can report it to the host.
                lblEstadoActual.Text = Rs("EstadoActual")
                Numero = "0"

                ' Each digit maps to numeros/<digit>G.jpg for the position, or numeros/<digit>.jpg
                ' for the loops below. Numero carries the previous character, and a zero maps to
                ' the zero image in either branch.
                For I As Integer = 0 To imgPC.Length - 1
                    If imgPC(I) = "0" And Numero = "0" Then
                        Imagen = "/privivan/design/imagenes/numeros/0G.jpg"
                    Else
                        Imagen = "/privivan/design/imagenes/numeros/" + imgPC(I) + "G.jpg"
                    End If
                    Select Case I
                        Case 0 : imgPC1.ImageUrl = Imagen
                        Case 1 : imgPC2.ImageUrl = Imagen
                    End Select
                    Numero = imgPC(I)
                Next

                Numero = "0"
                For I As Integer = 0 To imgMonto.Length - 1
                    If imgMonto(I) = "0" And Numero = "0" Then
                        Imagen = "/privivan/design/imagenes/numeros/0.jpg"
                    Else
                        Imagen = "/privivan/design/imagenes/numeros/" + imgMonto(I) + ".jpg"
                    End If
                    Select Case I
                        ' Every amount digit is written to two image sets, the plain one and the G
                        ' one.
                        Case 0 : imgMonto1.ImageUrl = Imagen : imgMontoG1.ImageUrl = Imagen
                        Case 1 : imgMonto2.ImageUrl = Imagen : imgMontoG2.ImageUrl = Imagen
                        Case 2 : imgMonto3.ImageUrl = Imagen : imgMontoG3.ImageUrl = Imagen
                        Case 3 : imgMonto4.ImageUrl = Imagen : imgMontoG4.ImageUrl = Imagen

                        Case 5 : imgMontoD1.ImageUrl = Imagen : imgMontoGD1.ImageUrl = Imagen
                        Case 6 : imgMontoD2.ImageUrl = Imagen : imgMontoGD2.ImageUrl = Imagen
                    End Select
                    Numero = imgMonto(I)
                Next

                Numero = "0"
                For I As Integer = 0 To imgPrecio.Length - 1
                    If imgPrecio(I) = "0" And Numero = "0" Then
                        Imagen = "/privivan/design/imagenes/numeros/0.jpg"
                    Else
                        Imagen = "/privivan/design/imagenes/numeros/" + imgPrecio(I) + ".jpg"
                    End If
                    Select Case I
                        Case 0 : imgPrecio1.ImageUrl = Imagen
                        Case 1 : imgPrecio2.ImageUrl = Imagen

                        Case 3 : imgPrecioD1.ImageUrl = Imagen
                        Case 4 : imgPrecioD2.ImageUrl = Imagen
                    End Select
                    Numero = imgPrecio(I)
                Next

                Numero = "0"
                For I As Integer = 0 To imgVolumen.Length - 1
                    If imgVolumen(I) = "0" And Numero = "0" Then
                        Imagen = "/privivan/design/imagenes/numeros/0.jpg"
                    Else
                        Imagen = "/privivan/design/imagenes/numeros/" + imgVolumen(I) + ".jpg"
                    End If
                    Select Case I
                        Case 0 : imgVolumen1.ImageUrl = Imagen : imgVolumenG1.ImageUrl = Imagen
                        Case 1 : imgVolumen2.ImageUrl = Imagen : imgVolumenG2.ImageUrl = Imagen
                        Case 2 : imgVolumen3.ImageUrl = Imagen : imgVolumenG3.ImageUrl = Imagen
                        Case 3 : imgVolumen4.ImageUrl = Imagen : imgVolumenG4.ImageUrl = Imagen

                        Case 5 : imgVolumenD1.ImageUrl = Imagen : imgVolumenGD1.ImageUrl = Imagen
                        Case 6 : imgVolumenD2.ImageUrl = Imagen : imgVolumenGD2.ImageUrl = Imagen
                    End Select
                    Numero = imgVolumen(I)
                Next

                lblDescripcion.Text = Rs("Descripcion").ToString.Trim
                lblEstadoPC.Text = Rs("EstadoPC").ToString.Trim
                ' A zero dollar amount leaves lblInfoExtra unchanged.
                If Rs("MontoDolares") <> 0 Then lblInfoExtra.Text = FormatCurrency(Rs("MontoDolares"), 2) & " dlls"

            End If

        Catch ex As Exception
            ' Query or formatting errors are shown in the description label instead of
            ' redirecting.
            lblDescripcion.Text = ex.Message
        Finally
            Conn.Close() : Conn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Builds a hose image file name as product prefix plus state group plus ".gif". For example,
    ''' product 2 with state 3 gives "Premium2.gif". An unknown product drops the prefix, so state 1
    ''' gives "1.gif". An unlisted state such as 15 drops the group, so product 1 gives "Magna.gif".
    ''' </summary>
    Protected Function Manguera(ByVal Producto As Integer, ByVal EstadoPC As Integer) As String

        Dim NombreImagen As String = ""

        Select Case Producto
            Case 1
                NombreImagen = "Magna"
            Case 2
                NombreImagen = "Premium"
            Case 3
                NombreImagen = "Diesel"
        End Select

        Select Case EstadoPC
            Case 0
                NombreImagen += "0" '?= imagen desabilitada
            Case 1, 8, 9, 12, 14
                NombreImagen += "1" ' 1 = en espera de carga  y 8 = cobro cerrado
            Case 2, 3, 4, 5
                NombreImagen += "2" ' 2 = cargando  y  3 = pausa  y 4 = carga terminada desde PC  y  5 = relevo de turno
            Case 6
                NombreImagen += "6" ' 6 = autorizado con monto 
            Case 7
                NombreImagen += "7" ' 7= autorizado por volumen 
            Case 10
                NombreImagen += "10" ' 10 = autorizado con abono doloares y monto
            Case 11, 13
                NombreImagen += "11" ' 11= autorizado por volumen con carga en dolares 
        End Select
        NombreImagen += ".gif"
        Return NombreImagen
    End Function

    ''' <summary>
    ''' Returns the state last written by Cargar. The value is "-1" when that load found no row or
    ''' the row's state was -1.
    ''' </summary>
    Public Function DameEstadoActual() As String
        Return lblEstadoActual.Text
    End Function

    ''' <summary>
    ''' Saves the dollar amount typed in txtCantidadDolares for the position whose number Cargar
    ''' left in lblNumPosCarga. The amount is parsed with the invariant culture, so '.' is the
    ''' decimal separator.
    ''' </summary>
    Protected Sub btnAceptarDolares_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptarDolares.Click

        Dim Conn As SqlConnection = Nothing
        Dim Com As New SqlCommand
        Dim Rs As SqlDataReader = Nothing
        Dim Conexion As String, Sql As String

        Conexion = Application("Conexion")
        Sql = ""

        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            Com.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + _
                  "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + _
                  "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sql = "Update TPosCarga Set MontoDolares = @MontoDolares Where NumPosCarga = @NumPosCarga"
            ' Values are sent as parameters. A text that does not parse throws before the update
            ' runs, and the empty Catch below swallows it.
            Com.Parameters.AddWithValue("@MontoDolares", Double.Parse(txtCantidadDolares.Text, NumberStyles.Float, CultureInfo.InvariantCulture))
            Com.Parameters.AddWithValue("@NumPosCarga", CInt(lblNumPosCarga.Text))
            Com.CommandTimeout = Variables.TimeOutCommand
            Com.CommandText = Sql
            Com.ExecuteNonQuery()

            ' This check reparses the text with CDbl, which follows the current culture rather
            ' than the invariant parse above. A zero amount clears the info label to a
            ' non-breaking space.
            If CDbl(txtCantidadDolares.Text) <> 0 Then
                lblInfoExtra.Text = FormatCurrency(txtCantidadDolares.Text, 2) & " dlls"
            Else
                lblInfoExtra.Text = "&nbsp;"
            End If
        Catch ex As Exception
        End Try

        ' The connection is closed outside the Try, after any error has been swallowed.
        Conn.Close() : Conn = Nothing

    End Sub


    ''' <summary>
    ''' Saves the odometer reading from txtKilometraje for the stored position number. It uses the
    ''' same parse, update and swallowed-error pattern as the dollar handler.
    ''' </summary>
    Protected Sub btnAceptarKilometraje_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptarKilometraje.Click

        Dim Conn As SqlConnection = Nothing
        Dim Com As New SqlCommand
        Dim Rs As SqlDataReader = Nothing
        Dim Conexion As String, Sql As String

        Conexion = Application("Conexion")
        Sql = ""

        Try
            Conn = New SqlConnection(Conexion)
            Conn.Open()
            Com.Connection = Conn
        Catch
            Response.Redirect(Application("PaginaError") + _
                  "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + _
                  "&error=" + privivan.Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Sql = "Update TPosCarga Set Kilometraje = @Kilometraje Where NumPosCarga = @NumPosCarga"
            Com.Parameters.AddWithValue("@Kilometraje", Double.Parse(txtKilometraje.Text, NumberStyles.Float, CultureInfo.InvariantCulture))
            Com.Parameters.AddWithValue("@NumPosCarga", CInt(lblNumPosCarga.Text))
            Com.CommandTimeout = Variables.TimeOutCommand
            Com.CommandText = Sql
            Com.ExecuteNonQuery()

            ' A nonzero reading is shown with no decimals plus " Km", replacing any dollar text in
            ' the shared label. Zero blanks the label.
            If CDbl(txtKilometraje.Text) <> 0 Then
                lblInfoExtra.Text = FormatNumber(txtKilometraje.Text, 0) & " Km"
            Else
                lblInfoExtra.Text = "&nbsp;"
            End If
        Catch ex As Exception
        End Try

        Conn.Close() : Conn = Nothing

    End Sub

End Class
