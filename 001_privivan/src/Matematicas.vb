Public Module Matematicas

    Public Function Entero(Numero1 As Decimal) As Boolean

        If Numero1 = CInt(Numero1) Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function Truncate(value As Double, decimals As Integer) As Double
        ' Scaling up, dropping the fraction and scaling back cuts the value toward zero, e.g. Truncate(2.348, 2):
        ' 234.8 truncates to 234, which gives 2.34.
        Return Math.Truncate(value * 10 ^ decimals) / 10 ^ decimals
    End Function

    Private ReadOnly Generador As New Random

    Public Function Aleatorio(Minimo As Integer, Maximo As Integer) As Integer


        ' Maximo is exclusive.
        SyncLock Generador
            Return Generador.Next(Minimo, Maximo)
        End SyncLock


    End Function

End Module
