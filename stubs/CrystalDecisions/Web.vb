' Stand-in for CrystalDecisions.Web (Crystal Reports runtime): CrystalReportViewer, CrystalReportSource,
' Report and Parameter. The viewer shows the report's name, its parameters and the rows given to the
' report with SetDataSource as plain HTML tables.
Imports System.IO
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Web

    Public Enum PrintMode
        Pdf
        ActiveX
    End Enum

    ''' <summary>A report parameter given in CrystalReportSource.Report.Parameters (Name, DefaultValue).</summary>
    Public Class Parameter
        Inherits System.Web.UI.WebControls.Parameter
    End Class

    ''' <summary>The report a CrystalReportSource loads: its .rpt file and parameter values.</summary>
    Public Class Report
        Public Property FileName As String = ""
        Public ReadOnly Property Parameters As New List(Of Parameter)
    End Class

    ''' <summary>Loads Report.FileName (relative paths from the page's folder) with Report.Parameters.</summary>
    Public Class CrystalReportSource
        Inherits Control

        Public ReadOnly Property Report As New Report
        Private Documento As ReportDocument

        Public ReadOnly Property ReportDocument As ReportDocument
            Get
                Dim Ruta As String = PhysicalPath(Report.FileName)
                If Documento Is Nothing OrElse Documento.FileName <> Ruta Then
                    Documento = New ReportDocument()
                    If Ruta <> "" Then Documento.Load(Ruta)
                End If
                For Each Parametro As Parameter In Report.Parameters
                    Dim Valores As New ParameterValues
                    Valores.Add(New ParameterDiscreteValue With {.Value = Parametro.DefaultValue})
                    Documento.ParameterFields(Parametro.Name).CurrentValues = Valores
                Next
                Return Documento
            End Get
        End Property

        Private Function PhysicalPath(ByVal fileName As String) As String
            If String.IsNullOrEmpty(fileName) OrElse Page Is Nothing OrElse Context Is Nothing OrElse
               Path.IsPathRooted(fileName) OrElse fileName.Contains(":") Then Return If(fileName, "")
            Try
                Return Context.Server.MapPath(VirtualPathUtility.Combine(TemplateSourceDirectory & "/", fileName.Replace("\"c, "/"c)))
            Catch ex As HttpException
                Return fileName
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Shows a report (ReportSource, or the CrystalReportSource named by ReportSourceID): its name, its
    ''' parameters (ParameterFieldInfo over the report's own) and its data as HTML tables.
    ''' </summary>
    Public Class CrystalReportViewer
        Inherits WebControl

        Public Property ReportSourceID As String = ""
        ''' <summary>A ReportDocument, a CrystalReportSource or the path of a report file.</summary>
        Public Property ReportSource As Object
        Public Property ParameterFieldInfo As ParameterFields
        Public Property HasCrystalLogo As Boolean = True
        Public Property AutoDataBind As Boolean
        ''' <summary>
        ''' AutoDataBind and PrintMode are only stored, and nothing in this stub reads them, while
        ''' the real viewer binds its report by itself when AutoDataBind is set and prints through
        ''' PDF or ActiveX as PrintMode says.
        ''' </summary>
        Public Property PrintMode As PrintMode

        Private Function FindDocument() As ReportDocument
            Dim Fuente As Object = ReportSource
            If Fuente Is Nothing AndAlso Not String.IsNullOrEmpty(ReportSourceID) Then
                Fuente = If(NamingContainer IsNot Nothing, NamingContainer.FindControl(ReportSourceID), Nothing)
                If Fuente Is Nothing AndAlso Page IsNot Nothing Then Fuente = Page.FindControl(ReportSourceID)
                If Fuente Is Nothing Then Throw New HttpException("The ReportSourceID '" & ReportSourceID & "' of '" & ID & "' does not name a CrystalReportSource.")
            End If
            If TypeOf Fuente Is CrystalReportSource Then Return CType(Fuente, CrystalReportSource).ReportDocument
            If TypeOf Fuente Is String Then
                Dim Documento As New ReportDocument()
                Documento.Load(CStr(Fuente))
                Return Documento
            End If
            Return TryCast(Fuente, ReportDocument)
        End Function

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Div
            End Get
        End Property

        Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
            ' Height and Width are left out: like the real viewer, it grows with the report.
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID)
            writer.AddAttribute(HtmlTextWriterAttribute.Class, "crystalReportViewer" & If(String.IsNullOrEmpty(CssClass), "", " " & CssClass))
        End Sub

        ''' <summary>
        ''' Draws the whole report at once as HTML, with no toolbar, page navigation, export or
        ''' print buttons, all of which the real viewer draws around the report.
        ''' </summary>
        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            Dim Documento As ReportDocument = FindDocument()
            If Documento Is Nothing OrElse Not Documento.IsLoaded Then Return
            Dim E = Function(Texto As String) HttpUtility.HtmlEncode(Texto)

            ' The viewer's ParameterFieldInfo is applied over the report's own parameters.
            Dim Parametros As New List(Of ParameterField)(Documento.ParameterFields)
            If ParameterFieldInfo IsNot Nothing Then
                For Each Campo As ParameterField In ParameterFieldInfo
                    Parametros.RemoveAll(Function(P) String.Equals(P.Name, Campo.Name, StringComparison.OrdinalIgnoreCase))
                    Parametros.Add(Campo)
                Next
            End If

            writer.Write("<div class=""crystalReportTitle"" style=""font-weight:bold;font-size:larger"">" & E(Documento.Title) & "</div>")
            If Parametros.Count > 0 Then
                writer.Write("<table class=""crystalReportParameters"">")
                For Each Campo As ParameterField In Parametros
                    writer.Write("<tr><th style=""text-align:left"">" & E(Campo.Name) & "</th><td>" & E(Campo.ValueText()) & "</td></tr>")
                Next
                writer.Write("</table>")
            End If
            For Each Tabla As DataTable In Documento.DataTables
                writer.Write("<table class=""crystalReportData"" border=""1"" cellspacing=""0"" cellpadding=""2"" style=""border-collapse:collapse;margin-top:8px"">")
                If Documento.DataTables.Count > 1 Then writer.Write("<caption>" & E(Tabla.TableName) & "</caption>")
                writer.Write("<tr>")
                For Each Columna As DataColumn In Tabla.Columns
                    writer.Write("<th>" & E(Columna.ColumnName) & "</th>")
                Next
                writer.Write("</tr>")
                For Each Fila As DataRow In Tabla.Rows
                    writer.Write("<tr>")
                    For Each Valor As Object In Fila.ItemArray
                        writer.Write("<td>" & E(ReportDocument.CellText(Valor)) & "</td>")
                    Next
                    writer.Write("</tr>")
                Next
                writer.Write("</table>")
            Next
            If HasCrystalLogo Then writer.Write("<div style=""font-size:smaller;color:gray"">Crystal Reports</div>")
        End Sub
    End Class

End Namespace
