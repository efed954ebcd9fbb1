Public Module Matematicas

    Public Function Entero(Numero1 As Decimal) As Boolean

        If Numero1 = CInt(Numero1) Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function Truncate(value As Double, decimals As Integer) As Double
        ' Subtracting half a unit before rounding cuts the value down, e.g. Truncate(2.348, 2):
        ' 2.348 - 0.005 = 2.343, which rounds to 2.34.
        Return Math.Round(value - 0.5 / 10 ^ decimals, decimals)
    End Function

    Public Function Aleatorio(Minimo As Integer, Maximo As Integer) As Integer


        Dim Rnd As New Random


        ' Maximo is exclusive.
        Return Rnd.Next(Minimo, Maximo)


    End Function

End Module
