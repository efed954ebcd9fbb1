' Builds the parameter set for a Crystal Reports file from the query string and shows it in a
' viewer. Page_Load and AgregarParametro share the page fields Parametro, myDiscreteValue and
' Parametros, so the order of their calls decides which field receives each value.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Web
Imports System.Data.SqlClient
Imports System.IO

Partial Class gasolinera_administracion_corteturno_reporte_final
    Inherits System.Web.UI.Page
    Public Parametros As ParameterFields = New ParameterFields()
    Public Parametro As ParameterField = New ParameterField()
    Public myDiscreteValue As ParameterDiscreteValue = New ParameterDiscreteValue()

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Response.Expires = 0
        Dim reporte As String = "corte_despues.rpt"
        Dim Estacion As Integer = Request("NumEs")
        Dim Despac As String = Request("despachadores")
        Parametro.ParameterFieldName = "NumEs"
        myDiscreteValue.Value = Estacion 'select estación
        Parametro.CurrentValues.Add(myDiscreteValue)
        Parametros.Add(Parametro)
        ' A new field has to exist before the loop, because AgregarParametro with Multiple True
        ' only adds values to the current Parametro.
        Parametro = New ParameterField()
        Parametro.ParameterFieldName = "NumDesp"
        Dim s As Integer, tmp As Array

        ' For "3,7" the loop adds the values 3 and 7 under NumDesp, and CInt throws on an empty or
        ' non-numeric item.
        tmp = Split(Despac, ",")

        For s = 0 To UBound(tmp)
            ' Con Multiple = True se pueden agrupar varios valores bajo el mismo nombre 
            ' de campo. Y no crear un registro en la tabla de parámetros 
            ' multiple veces. 
            AgregarParametro(CInt(tmp(s)), "NumDesp", True)
        Next
        ' The dispatcher field is added only once, after all its values.
        Parametros.Add(Parametro)

        ' Sets a one-hour window before FechaFinal.
        AgregarParametro(DateAdd("H", -1, Now()), "fecha_ant", False)
        AgregarParametro(Now(), "FechaFinal", False)
        ' Now being the REAL file name.
        CrystalReportSource1.Report.FileName = reporte
        CrystalReportViewer1.DataBind()
        CrystalReportViewer1.ParameterFieldInfo = Parametros
    End Sub

    Public Sub AgregarParametro(ByVal Valor As Object, ByVal NombreParametro As String, ByVal Multiple As Boolean)
        If Multiple = False Then
            Parametro = New ParameterField()
            Parametro.ParameterFieldName = NombreParametro
        End If
        ' A new value object on each call keeps earlier values unchanged.
        myDiscreteValue = New ParameterDiscreteValue()
        myDiscreteValue.Value = Valor
        Parametro.CurrentValues.Add(myDiscreteValue)
        If Multiple = False Then
            Parametros.Add(Parametro)
        End If
    End Sub

End Class
