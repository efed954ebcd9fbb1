Imports privivan
Namespace Global.ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class gasolinera_administracion_corteturno_reporte_inicial_aspx
        Inherits Global.privivan.gasolinera_administracion_corteturno_reporte_inicial
        Implements System.Web.SessionState.IRequiresSessionState

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/gasolinera/administracion/corteturno/reporte_inicial.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                Dim dependencies(1) As String
                dependencies(0) = "~/gasolinera/administracion/corteturno/reporte_inicial.aspx"
                dependencies(1) = "~/gasolinera/administracion/corteturno/reporte_inicial.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 Transitional//EN"">" & vbCrLf & "<html>" & vbCrLf & "  <head>" & vbCrLf & "    <title>Reporte Corte Turno</title>" & vbCrLf & "    <meta name=""GENERATOR"" content=""Microsoft Visual Studio.NET 7.0"">" & vbCrLf & "    <meta name=""CODE_LANGUAGE"" content=""Visual Basic 7.0"">" & vbCrLf & "    <meta name=vs_defaultClientScript content=""JavaScript"">" & vbCrLf & "    <meta name=vs_targetSchema content=""http://schemas.microsoft.com/intellisense/ie5"">" & vbCrLf & "  </head>" & vbCrLf & "  <body>" & vbCrLf & vbCrLf & "    ")
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf)
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCrystalReportViewer1() As CrystalDecisions.Web.CrystalReportViewer
            Dim viewer As New CrystalDecisions.Web.CrystalReportViewer()
            CrystalReportViewer1 = viewer
            viewer.ApplyStyleSheetSkin(Me)
            viewer.ID = "CrystalReportViewer1"
            viewer.AutoDataBind = True
            viewer.Height = New System.Web.UI.WebControls.Unit(50.0R, System.Web.UI.WebControls.UnitType.Pixel)
            viewer.ReportSourceID = "CrystalReportSource1"
            viewer.Width = New System.Web.UI.WebControls.Unit(350.0R, System.Web.UI.WebControls.UnitType.Pixel)
            Return viewer
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "    ")
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCrystalReportSource1() As CrystalDecisions.Web.CrystalReportSource
            Dim source As New CrystalDecisions.Web.CrystalReportSource()
            CrystalReportSource1 = source
            source.ID = "CrystalReportSource1"
            Return source
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & "    ")
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlForm1() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            Form1 = form
            form.ID = "Form1"
            form.Method = "post"
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(__BuildControl__control3())
            parser.AddParsedSubObject(__BuildControlCrystalReportViewer1())
            parser.AddParsedSubObject(__BuildControl__control4())
            parser.AddParsedSubObject(__BuildControlCrystalReportSource1())
            parser.AddParsedSubObject(__BuildControl__control5())
            Return form
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As System.Web.UI.LiteralControl
            Dim literal As New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "  </body>" & vbCrLf & "</html>")
            Return literal
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As gasolinera_administracion_corteturno_reporte_inicial_aspx)
            InitializeCulture()
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(__BuildControl__control2())
            parser.AddParsedSubObject(__BuildControlForm1())
            parser.AddParsedSubObject(__BuildControl__control6())
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1581745357
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
