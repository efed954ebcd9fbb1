Imports System.Data.SqlClient
Public Class consultar_movimiento
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    'NOTA: el Diseñador de Web Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Web Forms.  
    'No lo modifique con el editor de código.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: el Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conexion, Resultado As String, Cmd As SqlCommand, Dr As SqlDataReader
        Dim Db As SqlConnection = Nothing
        Dim NumFactura, NumMovFact, vCentro As Integer
        Dim vNoEncontrado As Boolean = False
        Cmd = New SqlCommand
        Resultado = ""
        Conexion = Application.Item("Conexion")
        Try
            Db = New SqlConnection(Conexion)
            Db.Open()
            Cmd.Connection = Db
        Catch
            Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + Codificar.QuitarCambioDeLinea(Err.Description, ""))
        End Try

        Try
            Dim SQL As String
            SQL = "Select Monto, Volumen, Fecha, Producto, NumFactura" _
                & ", DescProducto=(Select Descripcion From TProductos Where Producto = TMovs.Producto)" _
                & ", NumMovFact = (Select Count(*) From TMovs as TM Where TM.NumMovFact = @NumMov)" _
                & ", VentaCentro =isnull((Select NumEmpresa From TCentrosSelvoto Where NumEmpresa = TMovs.NumEmpresa and NumCentro > 0 and Descripcion <> 'BORRADO.'), 0)" _
                & " From TMovs Where NumMov = @NumMov and NumEs = @NumEs and NumPosCarga > 0" _
                & " and ((TipoMov = 2 and NumEmpresa = 0) or (NumCentro=0 and NumEmpresa in (Select NumEmpresa From TCentrosSelvoto Where NumCentro > 0 and Descripcion<>'BORRADO.'))) "
            Cmd.Parameters.AddWithValue("@NumMov", Request.Item("NumMov").ToString)
            Cmd.Parameters.AddWithValue("@NumEs", Request.Item("NumEs").ToString)
            'NumMovFact = Si es mayor que cero quiere decir que ya fue copiado a otra empresa
            'VentaCentro = Si es mayor que cero quiere decir que el movimiento ya esta asignado a un centro

            Cmd.CommandTimeout = Variables.TimeOutCommand
            Cmd.CommandText = SQL
            Dr = Cmd.ExecuteReader()
            If Not Dr.Read() Then
                vNoEncontrado = True
            End If

            vCentro = Dr.Item("VentaCentro")

            If vCentro = 0 Then
                NumFactura = CType(Dr.Item("NumFactura"), Integer)
                NumMovFact = CType(Dr.Item("NumMovFact"), Integer)
            End If

            Resultado = "00 Monto=" & Math.Round(Dr.Item("Monto"), 2).ToString & ":::"
            Resultado &= "Volumen=" & FormatNumber(Dr.Item("Volumen"), 2) & ":::"
            Resultado &= "Fecha=" & Fechas.FechaHora(Dr.Item("Fecha")) & ":::"

            Resultado &= "DescProducto=" & Dr.Item("DescProducto").ToString & ":::"
            Resultado &= "Producto=" & Dr.Item("Producto").ToString & ":::"
            Resultado &= "NumFactura=" & NumFactura.ToString & ":::"
            Resultado &= "NumMovFact=" & NumMovFact.ToString

            Dr.Close()
            'RESULTADO  --- 01 MOVIRMIENTO YA FUE FACTURADO, ----- 02 MOVIMIENTO ACTUALIZADO POR DESCUADRES

            If vCentro = 0 Then
                If NumFactura > 0 Then
                    Resultado = "01 Movimiento ya Facturado"
                Else
                    If NumFactura < 0 Then 'ESTOS MOVIMIENTOS YA FUERON ACTUALIZADOS POR UN SUPUESTO DESCUADRE
                        Resultado = "02 Movimiento ya han sido Asignados a una Empresa"
                    End If
                End If

                If NumMovFact > 0 Then 'Ya fue copiado a otra empresa
                    Resultado = "03 Movimiento ya han sido Asignados a una Empresa."
                End If
            End If
        Catch
            If Not vNoEncontrado Then
                Dim vError As String = Codificar.QuitarCambioDeLinea(Err.Description, "")
                Db.Close()
                Response.Redirect(Application.Item("PaginaError") + "?back=-1&err=0&ref=Base Datos: " + Application.Item("BD") + ", Servidor: " + Application.Item("Servidor") + "&error=" + vError)
            End If
            Resultado = "04 Movimientos no Encontrados"
        End Try

        Db.Close()
        Db = Nothing

        Response.Write(Resultado)
    End Sub

End Class
