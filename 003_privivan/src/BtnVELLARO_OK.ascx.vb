Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Drawing
Imports System.Threading
'''<summary>
''' Botón que se pone en Deshabilitado luego. Al final del proceso hay que ponerlo de nuevo en normal.
''' </summary>
Partial Class controles_BtnVELLARO_OK
    Inherits System.Web.UI.UserControl


#Region "Declaracion Eventos"

    Public Event AceptarClicked As EventHandler

#End Region

#Region "Declaración de propiedades"

    Private CauseValidation2_ As Boolean
    Public Property CauseValidation2() As Boolean
        Get
            Return CauseValidation2_
        End Get
        Set(ByVal value As Boolean)
            CauseValidation2_ = value
        End Set
    End Property

#End Region

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The onclick and the validation group are set on first load only.
        If Page.IsPostBack Then
            'CUIDADO NO PONER NADA AQUI DENTRO PORQUE NO PASA POR ELLO
        Else
            'ESTA INICIALIZADO DESDE LOS CONTROLES QUE LO REFERENCIAN O POR DEFECTO SI ES LA PRIMERA VEZ
            BtnBueno.Attributes.Add("onclick", "javascript:Enviar_BotonEnviar('" & BtnBueno.ClientID & "','" & div1_BtnBueno.ClientID & "','" & div2_BtnMalo.ClientID & "')")

            ' CauseValidation2 defaults to False, so the hosting page must set it before Load on
            ' the first request to keep page validation.
            If Not CauseValidation2 Then
                ' The only validator in this group checks the hidden lbl box, which already holds
                ' text, so the click always passes.
                BtnBueno.ValidationGroup = "NoExiste"
            End If
        End If

    End Sub

    Protected Sub BtnBueno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBueno.Click
        BtnBueno.Text = "Paso por CLick"
        Threading.Thread.Sleep(5000)

    End Sub


End Class
