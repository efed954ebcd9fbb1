Imports System.Data.SqlClient
''' <summary>
''' Web page that takes a movement number and centre from the request, checks that the movement can
''' still be sold manually, records the sale through a stored procedure, stamps the resulting row
''' with the given FolioCR inside one transaction, and writes a status code such as "00 OK" as the
''' whole response.
''' </summary>
Public Class actualizar_folio_CR2
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: El Diseñador de Web Forms requiere esta llamada de método
        'No la modifique con el editor de código.
        InitializeComponent()
    End Sub

#Region " Código generado por el Diseñador de Web Forms "

    'El Diseñador de Web Forms requiere esta llamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Introducir aquí el código de usuario para inicializar la página
        Dim NumEmpresa, NumDepto As Integer
        ' A missing request value converts to 0, but non-numeric text throws here, outside every
        ' Try block, so it never reaches the numbered error codes.
        Dim FolioCR As Integer = CInt(Request("FolioCR"))
        Dim NumMov As Integer = CInt(Request("NumMov"))
        Dim NumCentro As Integer = CInt(Request("NumCentro"))
        Dim NumFactura, NumMovFact As Integer
        Dim Monto As Double = CDbl(Request("Monto"))
        Dim Fecha As String = Request("Fecha")
        Dim Descripcion As String = Request("Descripcion")
        Dim NumUsuario As Integer = CInt(Request("NumUsuario"))
        Dim Cn As SqlConnection = Nothing
        Dim Rs As SqlDataReader = Nothing
        Dim Tr As SqlTransaction = Nothing
        Dim Cm As New SqlCommand
        Dim Msg, Sql, ConexionString As String
        Dim OK As Boolean = True

        Sql = ""

        ConexionString = Application("Conexion")

        Msg = ""

        'conectarse 
        Try
            'llamar el objeto del web.config
            Cn = New SqlConnection(ConexionString)
            'Abrir la conexion
            Cn.Open()
            ' Every later statement runs through Cm bound to this transaction, so the insert and
            ' the folio update are committed or rolled back together.
            Tr = Cn.BeginTransaction()
            'Introducir los objetos al SqlCommand
            Cm.Connection = Cn
            Cm.Transaction = Tr
        Catch ex As Exception
            OK = False
            Msg = "01 NO SE PUDO CONECTAR A LA BASE DE DATOS"
        End Try

        Try
            ' The department is the first one the subquery returns for the centre's company, with
            ' no ordering. If the centre has no row, reading the columns throws and the request
            ' ends with code 02.
            Sql = "Select NumEmpresa, NumDepto = (Select Top 1 NumDepto From TDeptos Where NumEmpresa = TCentrosSelvoto.NumEmpresa) From TCentrosSelvoto Where NumCentro = " & NumCentro.ToString
            Cm.CommandTimeout = TimeOutCommand
            Cm.CommandText = Sql
            Rs = Cm.ExecuteReader
            Rs.Read()
            NumEmpresa = CInt(Rs("NumEmpresa"))
            NumDepto = CInt(Rs("NumDepto"))
        Catch ex As Exception
            OK = False
            Msg = "02 NO SE ENCONTRO EL NUMERO DE EMPRESA DEL CENTRO SELVOTO"
        Finally
            If Rs IsNot Nothing Then Rs.Close()
        End Try

        'Buscar el movimiento
        Try
            ' NumMovFact counts other movements whose NumMovFact points at this movement.
            ' VentaCentro is nonzero only when the movement's company is an active centre, meaning
            ' its Descripcion is not 'BORRADO.'.
            Sql = "Select Monto, Volumen, Fecha, Producto, NumFactura, " & _
                "DescProducto=(Select Descripcion From TProductos Where Producto = TMovs.Producto), " & _
                "NumMovFact = (Select Count(*) From TMovs as TM Where TM.NumMovFact = " & NumMov.ToString & "), " & _
                "VentaCentro =isnull((Select NumEmpresa From TCentrosSelvoto Where NumEmpresa = TMovs.NumEmpresa and NumCentro > 0 and Descripcion <> 'BORRADO.'), 0) " & _
                "From TMovs Where NumMov = " & NumMov.ToString & _
                " and NumPosCarga > 0 and ((TipoMov = 2 and NumEmpresa = 0) or (NumCentro=0 and NumEmpresa in (Select NumEmpresa From TCentrosSelvoto Where NumCentro > 0 and Descripcion<>'BORRADO.'))) "
            Cm.CommandTimeout = TimeOutCommand
            Cm.CommandText = Sql
            Rs = Cm.ExecuteReader
            Rs.Read()

            ' When the movement belongs to a centre company, NumFactura and NumMovFact stay 0, so
            ' the invoice checks below pass. For example, VentaCentro = 15 skips them, while
            ' VentaCentro = 0 with NumFactura = 7 fails with code 03.
            Dim VentaCentro As Integer = CInt(Rs("VentaCentro"))
            If VentaCentro = 0 Then
                NumFactura = CInt(Rs("NumFactura"))
                NumMovFact = CInt(Rs("NumMovFact"))

            End If

            Rs.Close()

            If NumFactura > 0 Then
                OK = False
                Msg = "03 MOVIMIENTO YA FACTURADO"
            ElseIf NumFactura < 0 Then
                OK = False
                Msg = "04 MOVIMIENTO YA HAN SIDO ASIGNADOS A UNA EMPRESA"
            End If

            ' A later failing check overwrites Msg, so only the last failing check's code is
            ' reported.
            If NumMovFact > 0 Then
                OK = False
                Msg = "05 MOVIMIENTO YA HAN SIDO ASIGNADOS A UNA EMPRESA."
            End If

        Catch ex As Exception
            If Rs IsNot Nothing AndAlso Not Rs.IsClosed Then Rs.Close()
            OK = False
            Msg = "06 MOVIMIENTOS NO ENCONTRADOS O NO SON DE CONTADO"
        End Try

        ' When any earlier step failed, no writes are attempted and the transaction is rolled back
        ' below.
        If OK Then
            'Ejecutar el insert en SELVOTO DE LA VENTA MANUAL 
            Try
                ' DateFormat dmy makes the server read @Fecha as day-month-year. Fecha and
                ' Descripcion go in as parameters, while the numbers are concatenated as text.
                Sql = "Set DateFormat dmy Exec VentaManualTicket " & NumMov.ToString & ", " & NumEmpresa.ToString & ", " & NumDepto.ToString & ", 0, 0, " & NumUsuario.ToString & ", " & _
                "@Fecha, @Descripcion, " & Monto.ToString
                Cm.Parameters.Clear()
                ' Absent request values are sent as empty strings.
                Cm.Parameters.AddWithValue("@Fecha", If(Fecha, ""))
                Cm.Parameters.AddWithValue("@Descripcion", If(Descripcion, ""))
                Cm.CommandTimeout = TimeOutCommand
                Cm.CommandText = Sql
                Cm.ExecuteNonQuery()
                Cm.Parameters.Clear()
            Catch ex As Exception
                OK = False
                Msg = "07 ERROR AL MOMENTO DE INSERTAR VENTA MANUAL TICKEN EN SELVOTO"
            End Try

            'Actualizar el FolioCR
            Try
                ' @@IDENTITY returns the last identity value generated on this connection, which
                ' is the row inserted by the procedure. NumMov is reused to hold it, so the update
                ' below targets that new row, not the original movement.
                Sql = "Select @@IDENTITY as ident"
                Cm.CommandTimeout = TimeOutCommand
                Cm.CommandText = Sql
                Rs = Cm.ExecuteReader
                Rs.Read()
                NumMov = Trim(Rs("ident"))

                Rs.Close()

                Sql = "Update TMovs Set FolioCR = " & FolioCR.ToString & "Where NumMov = " & NumMov.ToString
                'Actualiza  el FolioCR 
                Cm.CommandTimeout = TimeOutCommand
                Cm.CommandText = Sql
                Cm.ExecuteNonQuery()
            Catch ex As Exception
                OK = False
                Msg = "08 ERROR AL MOMENTO DE ACTUALIZAR EL FOLIOCR"
            End Try
        End If

        ' The commit is only attempted when every step succeeded. "00 OK" is set only after the
        ' commit returns.
        If OK Then
            Try
                Tr.Commit()
                Msg = "00 OK"
            Catch ex As Exception
                Tr.Rollback()
                Msg = "09 ERROR AL MOMENTO DE FINALIZAR LA TRANSACCION"
            Finally
                Cn.Close()
                Cn = Nothing
            End Try
        Else
            ' On the failure path, Msg keeps the code of the step that failed unless the rollback
            ' itself throws.
            Try
                Tr.Rollback()
            Catch ex As Exception
                Msg = "10 ERROR AL MOMENTO DE HECHAR ATRAS LA TRANSACCION"
            Finally
                Cn.Close()
                Cn = Nothing
            End Try
        End If

        ' The caller receives only the two-digit code and its text as plain output.
        Response.Write(Msg)


    End Sub

End Class
