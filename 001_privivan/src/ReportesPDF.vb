Imports CrystalDecisions.Web
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Module ReportesPDF
    ''' <summary>
    ''' Loads one of two report files, binds four parameters, and writes the report as a PDF to
    ''' PathDestinoArchivoPDF. "0" is returned only after the export succeeds; an export exception
    ''' still propagates.
    ''' </summary>
    Public Function CrearArchivoPDF(ByVal PathDestinoArchivoPDF As String, ByVal NumFactura As Integer, ByVal NumSerie As Integer, ByVal NumEmpresa As Integer, ByVal NumEs As Integer, ByVal Flotilla As Integer) As String


        Dim pCrystalReportSource1 As CrystalReportSource
        Dim pParameter As CrystalDecisions.Web.Parameter
        pParameter = New Parameter
        Dim pathString As String
        pathString = ""
        ' Only Flotilla = 1 selects the Reporte_Movs_Factura2 layout. Any other value selects
        ' Reporte_Movs_Factura.
        If (Flotilla = 1) Then
            pathString = "D:\SistemasDesarrollo\VS2008\selvoto\www\privivan/facturacion/mantenimiento_facturas/Reporte_Movs_Factura2.rpt"

        Else
            pathString = "D:\SistemasDesarrollo\VS2008\selvoto\www\privivan/facturacion/mantenimiento_facturas/Reporte_Movs_Factura.rpt"
        End If

        pCrystalReportSource1 = New CrystalReportSource
        pCrystalReportSource1.Report.FileName = pathString
        ' Each value is matched by name, so NumES, NumFactura, Serie and Empresa must stay in step
        ' with the parameter names defined in the report file.
        pParameter = New Parameter
        pParameter.DefaultValue = NumEs
        pParameter.Name = "NumES"
        pCrystalReportSource1.Report.Parameters.Add(pParameter)


        pParameter = New Parameter
        pParameter.DefaultValue = NumFactura
        pParameter.Name = "NumFactura"
        pCrystalReportSource1.Report.Parameters.Add(pParameter)

        pParameter = New Parameter
        pParameter.DefaultValue = NumSerie
        pParameter.Name = "Serie"
        pCrystalReportSource1.Report.Parameters.Add(pParameter)

        pParameter = New Parameter
        pParameter.DefaultValue = NumEmpresa
        pParameter.Name = "Empresa"
        pCrystalReportSource1.Report.Parameters.Add(pParameter)


        Try
            pCrystalReportSource1.ReportDocument.ExportToDisk(ExportFormatType.PortableDocFormat, PathDestinoArchivoPDF)
        Finally
            pCrystalReportSource1.ReportDocument.Close()
            pCrystalReportSource1.ReportDocument.Dispose()
        End Try

        CrearArchivoPDF = "0"
    End Function


    Public Sub AgregarParametro(ByVal Valor As Object, ByVal NombreParametro As String, ByVal Multiple As Boolean)
        Dim pParameter As Parameter
        pParameter = New CrystalDecisions.Web.Parameter()

        If (Multiple = False) Then
            pParameter = New CrystalDecisions.Web.Parameter()
            pParameter.Name = NombreParametro
        End If
        pParameter.DefaultValue = Valor

    End Sub
End Module
