' Builds a station connection-status page. On each load it queries the SQL Server database named
' by Application("Conexion") and reads two values from the local machine registry, then fills
' labels and DataGrids. Page_Load runs the binders in a fixed order, and each database binder
' opens and closes its own connection, so no connection or result is shared between them. When a
' database binder cannot open its connection or run its query, it sends the browser to the page in
' Application("PaginaError"), while the registry readers put a fallback message in their label
' instead. The device grids turn a numeric status code into a colored D, Ok or X marker.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web.UI.WebControls.TextBox
Imports Reportes
Imports Siscar.Fechas
Imports Siscar.Codificar
Imports System.Math

Imports Microsoft.Win32

Public Class conexiones
    Inherits System.Web.UI.Page

    Public NumEs As Integer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' There is no IsPostBack check, so every request, postbacks included, runs all eight binders
    ''' again. Response.Redirect with its default arguments ends the response by throwing
    ''' ThreadAbortException, so a redirect inside one binder stops the binders after it. Because
    ''' DoDataBindEstacion runs first, a failure there skips everything else.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DoDataBindEstacion()
        DoDataBindDispensarios()
        DoDataBindImpresoras()
        DoDataBindCentros()
        DoDataBindProximoEnvio()
        DoDataBindMiIP()
        DoDataBindUltimaConexionVeeder()
        DoDataBindFacturas()

    End Sub

    ''' <summary>
    ''' Shows the newest Fecha in TExistenciasTanques and enlarges the label in red when that
    ''' reading is too old. On a database error it redirects to the error page like the other
    ''' binders.
    ''' </summary>
    Protected Sub DoDataBindUltimaConexionVeeder()
        Dim cnn As SqlConnection = Nothing
        Dim cmm As New SqlCommand()
        Dim drd As SqlDataReader = Nothing
        Dim Strsql As String
        Dim Conexion As String = Application("Conexion")

        Strsql = ""
        '-------------------------
        ' OPENING THE CONNECTION
        '-------------------------    
        Try
            cnn = New SqlConnection(Conexion)
            cnn.Open()
            cmm.Connection = cnn
        Catch
            ' The connection-failure redirect passes the database and server names from
            ' Application state in the ref parameter. Query failures use back=-2 instead and pass
            ' the SQL text to QuitarCambioDeLinea.
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '----------------------------
        ' BINDING TO THE TEstaciones
        '-----------------------------    
        Try
            ' Top 1 with a descending order returns only the most recent reading, so at most one
            ' row is ever read.
            Strsql = "Select Top 1 Fecha From TExistenciasTanques Order By Fecha Desc"
            cmm.CommandTimeout = TimeOutCommand
            cmm.CommandText = Strsql

            drd = cmm.ExecuteReader()

            ' If TExistenciasTanques is empty, Read returns False and the label is left as it is.
            If drd.Read() Then

            LUltimaConexionVeeder.Text = "Fecha Ultima Conexion con Veeder Root: " & FechaHora(drd("Fecha"))

            ' The reading counts as stale once it is more than 65 minutes old. For example, with
            ' Fecha 10:00 the limit is 11:05, so at 11:04 the label keeps its normal style and at
            ' 11:06 it turns red and large. If the reading is fresh, the label keeps whatever
            ' style the markup gives it.
            If DateAdd(DateInterval.Minute, 65, CDate(drd("Fecha"))) < Now Then
                LUltimaConexionVeeder.ForeColor = Drawing.Color.Red
                LUltimaConexionVeeder.Font.Size = FontUnit.Large
            End If
            End If

        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Strsql))
        Finally
            '--------------------------------
            ' CLOSING THE CONNECTION
            '---------------------------------
            cnn.Close()
            cnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Reads FechaSiguienteEnvio from HKEY_LOCAL_MACHINE and shows it through FechaHora. Any
    ''' failure lands in the Catch: a missing key (OpenSubKey returns Nothing), a missing value
    ''' (GetValue returns Nothing) or text that CDate cannot parse. In each of those cases the label
    ''' shows the fallback text rather than redirecting.
    ''' </summary>
    Protected Sub DoDataBindProximoEnvio()
        Try
            Dim llave As RegistryKey = Registry.LocalMachine
            llave = llave.OpenSubKey("SOFTWARE\\Vellaro\\TCVPemex")

            Dim objeto As Object = llave.GetValue("FechaSiguienteEnvio")
            LProximoEnvio.Text = "Fecha de Proximo Envio de Archivos a Pemex: " & FechaHora(CDate(objeto.ToString()))
        Catch
            LProximoEnvio.Text = "No se pudo Leer la Proxima Fecha de Envio a Pemex"
        End Try

    End Sub


    ''' <summary>
    ''' Reads the CIP value from HKEY_LOCAL_MACHINE and shows it as stored, with no parsing. A
    ''' missing key or value causes a null reference, which the Catch turns into the fallback
    ''' message.
    ''' </summary>
    Protected Sub DoDataBindMiIP()
        Try
            Dim llave As RegistryKey = Registry.LocalMachine
            llave = llave.OpenSubKey("SOFTWARE\\Vellaro\\vellaro")

            Dim objeto As Object = llave.GetValue("CIP")
            LMiIp.Text = "Mi IP Publica: " & objeto.ToString()
        Catch
            LMiIp.Text = "No se pudo Leer la IP Publica"
        End Try

    End Sub

    ''' <summary>
    ''' Fills the station number and name labels from TEstaciones. Only the first returned row is
    ''' used, and the query has no ORDER BY, so if several stations have NumEs above zero, which one
    ''' appears is not fixed.
    ''' </summary>
    Protected Sub DoDataBindEstacion()
        Dim cnn As SqlConnection = Nothing
        Dim cmm As New SqlCommand()
        Dim Strsql As String
        Dim Conexion As String = Application("Conexion")
        Dim ds As DataSet
        Dim da As SqlDataAdapter

        Strsql = ""
        '-------------------------
        ' OPENING THE CONNECTION
        '-------------------------    
        Try
            cnn = New SqlConnection(Conexion)
            cnn.Open()
            cmm.Connection = cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '----------------------------
        ' BINDING TO THE TEstaciones
        '-----------------------------    
        Try
            Strsql = "Select NumES, RazonSocial From TEstaciones Where NumEs > 0 "

            da = New SqlDataAdapter(Strsql, cnn)
            ds = New Data.DataSet
            da.Fill(ds, "TEstaciones")

            ' With no matching rows, Rows(0) throws. The Catch below then redirects to the error
            ' page, so an empty TEstaciones stops the whole page.
            lblNumEs.Text = ds.Tables(0).Rows(0)("NumES")
            lblRazonSocial.Text = ds.Tables(0).Rows(0)("RazonSocial")
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Strsql))
        Finally
            '--------------------------------
            ' CLOSING THE CONNECTION
            '---------------------------------
            cnn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Binds dispensers with NumEs above zero to DatosDispensarios, then post-processes each row to
    ''' show a connection marker.
    ''' </summary>
    Protected Sub DoDataBindDispensarios()
        Dim cnn As SqlConnection = Nothing
        Dim cmm As New SqlCommand()
        Dim da As SqlDataAdapter = Nothing
        Dim Strsql As String
        Dim Conexion As String = Application("Conexion")
        Dim ds As Data.DataSet
        Dim i As Integer

        Strsql = ""
        '-------------------------
        ' OPENING THE CONNECTION
        '-------------------------    
        Try
            cnn = New SqlConnection(Conexion)
            cnn.Open()
            cmm.Connection = cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '----------------------------
        ' BINDING TO THE TEstaciones
        '-----------------------------    
        Try
            Strsql = "Select NumDispensario, Descripcion, DireccionIP, EstadoConexion, MAC, VersionCODI " & _
                      "From TDispensarios " & _
                      "Where NumEs > 0 "

            da = New SqlDataAdapter(Strsql, cnn)
            ds = New Data.DataSet
            da.Fill(ds, "TDispensarios")

            DatosDispensarios.DataSource = ds.Tables("TDispensarios").DefaultView
            DatosDispensarios.DataBind()

            ' The loop runs after DataBind because Items holds rows only once binding has
            ' happened. Cell 6 is enlarged on every row, even when the status text matches none of
            ' the cases.
            For i = 0 To DatosDispensarios.Items.Count - 1
                DatosDispensarios.Items(i).Cells(6).Font.Size = FontUnit.Large

                ' The status text read from cell 5 is mapped as follows: "0" becomes a gray D, "1"
                ' a green Ok and "2" a red X, each written into cell 6. Any other text, including
                ' an empty cell, leaves cell 6 as the binding produced it.
                Select Case DatosDispensarios.Items(i).Cells(5).Text
                    Case "0"
                        DatosDispensarios.Items(i).Cells(6).Text = "D"
                        DatosDispensarios.Items(i).Cells(6).ForeColor = Drawing.Color.Gray
                    Case "1"
                        DatosDispensarios.Items(i).Cells(6).Text = "Ok"
                        DatosDispensarios.Items(i).Cells(6).ForeColor = Drawing.Color.Green
                    Case "2"
                        DatosDispensarios.Items(i).Cells(6).Text = "X"
                        DatosDispensarios.Items(i).Cells(6).ForeColor = Drawing.Color.Red
                End Select
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Strsql))
        Finally
            '--------------------------------
            ' CLOSING THE CONNECTION
            '---------------------------------
            cnn.Close()
            cnn = Nothing

        End Try

    End Sub
    ''' <summary>
    ''' Binds printers with NumEs above zero to DatosImpresoras. It uses the same marker scheme as
    ''' the dispensers, but one column to the left: the status comes from cell 4 and the marker goes
    ''' into cell 5.
    ''' </summary>
    Protected Sub DoDataBindImpresoras()
        Dim cnn As SqlConnection = Nothing
        Dim cmm As New SqlCommand()
        Dim da As SqlDataAdapter = Nothing
        Dim Strsql As String
        Dim Conexion As String = Application("Conexion")
        Dim ds As Data.DataSet
        Dim i As Integer

        Strsql = ""
        '-------------------------
        ' OPENING THE CONNECTION
        '-------------------------    
        Try
            cnn = New SqlConnection(Conexion)
            cnn.Open()
            cmm.Connection = cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '----------------------------
        ' BINDING TO THE TEstaciones
        '-----------------------------    
        Try
            Strsql = "Select NumImpresora, Descripcion, NombreODireccion, EstadoConexion, MAC " & _
                      "From TImpresoras " & _
                      "Where NumEs > 0 "

            da = New SqlDataAdapter(Strsql, cnn)
            ds = New Data.DataSet
            da.Fill(ds, "TImpresoras")

            DatosImpresoras.DataSource = ds.Tables("TImpresoras").DefaultView
            DatosImpresoras.DataBind()

            For i = 0 To DatosImpresoras.Items.Count - 1
                DatosImpresoras.Items(i).Cells(5).Font.Size = FontUnit.Large
                ' The same mapping as for dispensers applies here: "0" gives a gray D, "1" a green
                ' Ok, "2" a red X, and any other text leaves cell 5 unchanged.
                Select Case DatosImpresoras.Items(i).Cells(4).Text
                    Case "0"
                        DatosImpresoras.Items(i).Cells(5).Text = "D"
                        DatosImpresoras.Items(i).Cells(5).ForeColor = Drawing.Color.Gray
                    Case "1"
                        DatosImpresoras.Items(i).Cells(5).Text = "Ok"
                        DatosImpresoras.Items(i).Cells(5).ForeColor = Drawing.Color.Green
                    Case "2"
                        DatosImpresoras.Items(i).Cells(5).Text = "X"
                        DatosImpresoras.Items(i).Cells(5).ForeColor = Drawing.Color.Red
                End Select
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Strsql))
        Finally
            '--------------------------------
            ' CLOSING THE CONNECTION
            '---------------------------------
            cnn.Close()
            cnn = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Binds TCentrosSelvoto to DatosCentros. It skips rows with NumCentro of zero or below and
    ''' rows whose Descripcion is exactly 'BORRADO.'. The status comes from cell 3 and the marker
    ''' goes into cell 4.
    ''' </summary>
    Protected Sub DoDataBindCentros()
        Dim cnn As SqlConnection = Nothing
        Dim cmm As New SqlCommand()
        Dim da As SqlDataAdapter = Nothing
        Dim Strsql As String
        Dim Conexion As String = Application("Conexion")
        Dim ds As Data.DataSet
        Dim i As Integer

        Strsql = ""
        '-------------------------
        ' OPENING THE CONNECTION
        '-------------------------    
        Try
            cnn = New SqlConnection(Conexion)
            cnn.Open()
            cmm.Connection = cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '----------------------------
        ' BINDING TO THE TEstaciones
        '-----------------------------    
        Try
            Strsql = "Select NumCentro, Descripcion, IP, EstadoConexion " & _
                     "From TCentrosSelvoto " & _
                     "Where NumCentro > 0 and Descripcion <> 'BORRADO.'"

            da = New SqlDataAdapter(Strsql, cnn)
            ds = New Data.DataSet
            da.Fill(ds, "TCentrosSelvoto")

            DatosCentros.DataSource = ds.Tables("TCentrosSelvoto").DefaultView
            DatosCentros.DataBind()

            For i = 0 To DatosCentros.Items.Count - 1
                DatosCentros.Items(i).Cells(4).Font.Size = FontUnit.Large
                ' The same "0", "1", "2" mapping is used as in the other grids, and unmatched text
                ' leaves cell 4 alone.
                Select Case DatosCentros.Items(i).Cells(3).Text
                    Case "0"
                        DatosCentros.Items(i).Cells(4).Text = "D"
                        DatosCentros.Items(i).Cells(4).ForeColor = Drawing.Color.Gray
                    Case "1"
                        DatosCentros.Items(i).Cells(4).Text = "Ok"
                        DatosCentros.Items(i).Cells(4).ForeColor = Drawing.Color.Green
                    Case "2"
                        DatosCentros.Items(i).Cells(4).Text = "X"
                        DatosCentros.Items(i).Cells(4).ForeColor = Drawing.Color.Red
                End Select
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Strsql))
        Finally
            '--------------------------------
            ' CLOSING THE CONNECTION
            '---------------------------------
            cnn.Close()
            cnn = Nothing

        End Try
        ' This check runs after the Try block, so it is reached only when no redirect happened. An
        ' empty result hides the whole grid instead of showing an empty table.
        If DatosCentros.Items.Count = 0 Then
            DatosCentros.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Shows the latest row of TVersiones by FechaAplicacion in DatosVersiones. The aliases in the
    ''' query, such as 'Admin Selvoto' and Fecha, become the column names of the bound table.
    ''' </summary>
    Protected Sub DoDataBindVersiones()
        Dim cnn As SqlConnection = Nothing
        Dim cmm As New SqlCommand()
        Dim da As SqlDataAdapter = Nothing
        Dim Strsql As String
        Dim Conexion As String = Application("Conexion")
        Dim ds As Data.DataSet

        Strsql = ""
        '-------------------------
        ' OPENING THE CONNECTION
        '-------------------------    
        Try
            cnn = New SqlConnection(Conexion)
            cnn.Open()
            cmm.Connection = cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '----------------------------
        ' BINDING TO THE TEstaciones
        '-----------------------------    
        Try
            Strsql = "Select Top 1 " & _
                     "'Admin Selvoto' = AdministradorSelvoto, " & _
                     "Autorizaciones = ControladorSelvoto, " & _
                     "Tanques = ControladorTanques, " & _
                     "'Cont Vol' = ControlVolumetrico, " & _
                     "'Imp Selvoto' = ImpresionesSelvoto, " & _
                     "ServiciosSelvoto, " & _
                     "SistemaSelvoto, " & _
                     "SistemaCoves, " & _
                     "CambiosSQL, " & _
                     "Kiosco, " & _
                     "Fecha = FechaAplicacion " & _
                     "From TVersiones " & _
                     "Order by FechaAplicacion Desc "

            da = New SqlDataAdapter(Strsql, cnn)
            ds = New Data.DataSet
            da.Fill(ds, "TVersiones")

            DatosVersiones.DataSource = ds.Tables("TVersiones").DefaultView
            DatosVersiones.DataBind()


        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Strsql))
        Finally
            '--------------------------------
            ' CLOSING THE CONNECTION
            '---------------------------------
            cnn.Close()
            cnn = Nothing

        End Try

    End Sub
    ''' <summary>
    ''' Runs the RPFacturasUtilFolio procedure for the station and binds its rows, sorted, to
    ''' DatosFacturas. It then computes two numeric columns per row from the displayed cell text.
    ''' </summary>
    Protected Sub DoDataBindFacturas()
        Dim cnn As SqlConnection = Nothing
        Dim cmm As New SqlCommand()
        Dim da As SqlDataAdapter = Nothing
        Dim Strsql As String
        Dim Conexion As String = Application("Conexion")
        Dim ds As Data.DataSet
        Dim i As Integer

        Strsql = ""
        '-------------------------
        ' OPENING THE CONNECTION
        '-------------------------    
        Try
            cnn = New SqlConnection(Conexion)
            cnn.Open()
            cmm.Connection = cnn
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application("BD") + ", Servidor: " + Application("Servidor") + "&error=" + QuitarCambioDeLinea(Err.Description, ""))
        End Try
        '----------------------------
        ' BINDING TO THE TEstaciones
        '-----------------------------    
        Try
            ' This is a single SQL batch. If several TEstaciones rows have NumEs above zero,
            ' @NumEs keeps the value from whichever row is assigned last. If none match, @NumEs
            ' stays NULL when it is passed to the procedure.
            Strsql = "Declare @NumEs int " & _
                      "Select @NumEs = NumEs From TEstaciones Where NumEs >0 " & _
                      "Exec RPFacturasUtilFolio @NumEs"

            da = New SqlDataAdapter(Strsql, cnn)
            ds = New Data.DataSet
            da.Fill(ds, "TFacturas")

            ' A separate DataView is built so the grid order comes from the Sort expression below,
            ' not from the order in which the procedure returns rows.
            Dim dv As Data.DataView = New Data.DataView(ds.Tables("TFacturas"))

            dv.Sort = "Desc, FolioInicial"

            DatosFacturas.DataSource = dv
            DatosFacturas.DataBind()

            For i = 0 To DatosFacturas.Items.Count - 1
                ' Cell 3 receives the inclusive span between cells 1 and 2, because VB converts
                ' the cell strings to numbers for the subtraction. For example, cell 1 = "101" and
                ' cell 2 = "150" give 150 - 101 + 1 = 50. Non-numeric text throws, and the Catch
                ' then redirects to the error page.
                DatosFacturas.Items(i).Cells(3).Text = DatosFacturas.Items(i).Cells(2).Text - DatosFacturas.Items(i).Cells(1).Text + 1

                ' This line must run after the line above, because it reads the cell 3 value just
                ' computed. Continuing the example, with cell 4 = "12", cell 5 becomes 50 - 12 =
                ' 38.
                DatosFacturas.Items(i).Cells(5).Text = DatosFacturas.Items(i).Cells(3).Text - DatosFacturas.Items(i).Cells(4).Text
            Next
        Catch
            Response.Redirect(Application("PaginaError") + "?back=-2&err=-1&error=" + QuitarCambioDeLinea(Err.Description, Strsql))
        Finally
            '--------------------------------
            ' CLOSING THE CONNECTION
            '---------------------------------
            cnn.Close()
            cnn = Nothing

        End Try

    End Sub

End Class
