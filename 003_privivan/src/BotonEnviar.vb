Imports System.Web.UI

' Botón de envío: al pulsarlo (y pasar la validación de la forma) muestra TextoEnviando
' y no deja que la forma se envíe dos veces.
Namespace Global.BtnVELLARO
    Public Class BotonEnviar
        Inherits System.Web.UI.WebControls.Button

        ''' <summary>
        ''' The caption shown once the button is clicked. It is kept in ViewState so it survives
        ''' postbacks, and is "Enviando..." while never set.
        ''' </summary>
        Public Property TextoEnviando() As String
            Get
                If ViewState("TextoEnviando") Is Nothing Then Return "Enviando..."
                Return ViewState("TextoEnviando")
            End Get
            Set(ByVal value As String)
                ViewState("TextoEnviando") = value
            End Set
        End Property

        Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
            Dim Validar As String = ""
            If CausesValidation Then
                ' The button's own ValidationGroup is checked first, so a failed validation stops
                ' the click before the button is marked as sent.
                Validar = "if (typeof(Page_ClientValidate) == 'function' && !Page_ClientValidate('" & ValidationGroup & "')) return false;"
            End If
            ' The data-enviado attribute marks the first click and makes every later click return
            ' false, so the form posts once. The caption is encoded as a quoted JavaScript string.
            ' This assignment replaces any OnClientClick given to the control.
            OnClientClick = Validar & "if (this.getAttribute('data-enviado')) return false; this.setAttribute('data-enviado', '1'); this.value = " & _
                            HttpUtility.JavaScriptStringEncode(TextoEnviando, True) & ";"
            MyBase.AddAttributesToRender(writer)
        End Sub
    End Class
End Namespace

Namespace Global.BtnCADISA
    ''' <summary>
    ''' The same button under a second namespace, with no changes.
    ''' </summary>
    Public Class BotonEnviar
        Inherits Global.BtnVELLARO.BotonEnviar
    End Class
End Namespace
