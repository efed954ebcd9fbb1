Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class reportes_listados_listado
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' These are state shared by Page_Load and AgregarParametro. Parametros is the collection given
    ''' to the viewer, and Parametro is the field currently being filled. AgregarParametro replaces
    ''' Parametro and myDiscreteValue, so call order matters.
    ''' </summary>
    Public Parametros As New CrystalDecisions.Shared.ParameterFields
    Public Parametro As New CrystalDecisions.Shared.ParameterField
    Public myDiscreteValue As New CrystalDecisions.Shared.ParameterDiscreteValue


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' An expiry of zero tells the browser not to reuse a cached report.
        Response.Expires = 0

        Dim ruta As String
        Dim ConexionAsp, Detallado As String
        Dim indice As Integer
        Dim NumEmpresa As Integer


        ruta = ""
        Detallado = Request("Detallado")
        ' Integer conversion of a missing value gives 0, and non-numeric text throws
        ' InvalidCastException. For TipoReporte this means a missing value selects report 0.
        NumEmpresa = Request("NumEmpresa")

        Dim mvTiposEmpresa As Array
        Dim mTiposEmpresa As String
        Dim TipoReporte As Integer = Request("TipoReporte")
        mTiposEmpresa = Request("TipoEmpresa")
        ConexionAsp = Request("ConexionAsp")
        Dim NumEs As Integer = Request("NumEs")

        ' Maps TipoReporte to a .rpt path. A value outside 0–9 leaves ruta empty.
        Select Case TipoReporte
            Case 0
                ' Any value other than the string "1", including a missing one, selects the simple
                ' companies report.
                If Detallado = "1" Then
                    ruta = "listados\listado_empresas.rpt"
                Else
                    ruta = "listados\listado_empresas_sencillo.rpt"
                End If
            Case 1
                ruta = "listados/listado_deptos.rpt"
            Case 2
                ruta = "listados/listado_usuarios.rpt"
            Case 3
                ruta = "listados/listado_despachadores.rpt"
            Case 4
                ruta = "listados/listado_conductores_general.rpt"
            Case 5
                ruta = "listados/listado_vehiculos_general.rpt"
            Case 6
                ruta = "listados/listado_conductores.rpt"
            Case 7
                ruta = "listados/listado_vehiculos.rpt"
            Case 8
                ruta = "listados/listado_identificadores.rpt"
            Case 9
                ruta = "listados/listado_posiciones.rpt"

        End Select

        ' NumEs is sent for every report type, using the field and value created with the page.
        Parametro.ParameterFieldName = "NumEs"
        myDiscreteValue.Value = NumEs
        Parametro.CurrentValues.Add(myDiscreteValue)
        Parametros.Add(Parametro)

        Select Case TipoReporte
            Case 0
                ' Worked example: TipoEmpresa "1,3" splits into {"1","3"}. The loop appends values
                ' 1 and 3 to this one field, and the field is added once after the loop. Each
                ' element must be integer text or CInt throws.
                Parametro = New CrystalDecisions.Shared.ParameterField
                Parametro.ParameterFieldName = "TipoEmpresa"
                mvTiposEmpresa = Split(mTiposEmpresa, ",")
                For indice = 0 To UBound(mvTiposEmpresa)
                    AgregarParametro(CInt(mvTiposEmpresa(indice)), "TipoEmpresa", True)
                Next

                Parametros.Add(Parametro)
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

            Case 6
                ' Reports 6 and 7 also receive NumEmpresa as its own single-valued field.
                AgregarParametro(NumEmpresa, "NumEmpresa", False)

            Case 7
                AgregarParametro(NumEmpresa, "NumEmpresa", False)
            Case 8

            Case 9

        End Select

        ' The file name is set before DataBind so the viewer binds the chosen report. Parametros
        ' is handed to the viewer afterwards.
        CrystalReportSource1.Report.FileName = ruta
        CrystalReportViewer1.DataBind()
        CrystalReportViewer1.ParameterFieldInfo = Parametros

    End Sub

    ''' <summary>
    ''' When Multiple is False, this creates, names and registers a new field with one value. When
    ''' it is True, it appends to the current Parametro, which the caller creates and registers.
    ''' </summary>
    Public Sub AgregarParametro(ByVal Valor As Object, ByVal NombreParametro As String, ByVal Multiple As Boolean)
        If Multiple = False Then
            Parametro = New CrystalDecisions.Shared.ParameterField
            Parametro.ParameterFieldName = NombreParametro
        End If

        ' A new discrete value is made on each call, so values already in CurrentValues keep their
        ' own objects.
        myDiscreteValue = New CrystalDecisions.Shared.ParameterDiscreteValue
        myDiscreteValue.Value = Valor
        Parametro.CurrentValues.Add(myDiscreteValue)

        If Multiple = False Then
            Parametros.Add(Parametro)
        End If
    End Sub


End Class
