' Control ~/controles/controlfacturacionelectronica.ascx: dónde se imprime la factura electrónica
' (OpcionesFE: 1 = Original, 2 = OriginalMasCopia, 3 = CopiaEnImpresoraEtiquetas).
Partial Public Class controles_controlfacturacionelectronica
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' A radio list of options 1 to 3, built in FrameworkInitialize. Cambiar sets it and DameValor
    ''' reads it back.
    ''' </summary>
    Protected WithEvents OpcionFE As System.Web.UI.WebControls.RadioButtonList

    ' Marcar = True propone original más copia; False, sólo el original.
    Public Sub Cambiar(ByVal Marcar As Boolean)
        ' Cambiar only ever preselects "1" or "2"; option "3" is left for the user to pick.
        If Marcar Then
            OpcionFE.SelectedValue = "2"
        Else
            OpcionFE.SelectedValue = "1"
        End If
    End Sub

    Public Function DameValor() As Integer
        ' With nothing selected the result falls back to 1, Original. Otherwise the selected value
        ' is converted, so it must stay numeric.
        If OpcionFE.SelectedValue = "" Then Return 1
        Return CInt(OpcionFE.SelectedValue)
    End Function

End Class

Namespace Global.ASP
    Public Class controles_controlfacturacionelectronica_ascx
        Inherits Global.privivan.controles_controlfacturacionelectronica

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            OpcionFE = New RadioButtonList
            OpcionFE.ID = "OpcionFE"
            OpcionFE.CssClass = "Labels"
            OpcionFE.RepeatDirection = RepeatDirection.Horizontal
            ' These item values are what Cambiar assigns and DameValor parses, so they must keep
            ' these exact strings.
            OpcionFE.Items.Add(New ListItem("Original", "1"))
            OpcionFE.Items.Add(New ListItem("Original más copia", "2"))
            OpcionFE.Items.Add(New ListItem("Copia en impresora de etiquetas", "3"))
            Controls.Add(OpcionFE)
        End Sub
    End Class
End Namespace
