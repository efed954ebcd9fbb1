Public Class Arreglos
#Region "Variables Privadas"
    Private d As Array
    Private v As Array
    Private c As Array
#End Region

#Region "Getter y Setters"
    Public Property Desripcions() As Array
        Get
            Return d
        End Get
        Set(ByVal value As Array)
            d = value
        End Set
    End Property

    Public Property Values() As Array
        Get
            Return v
        End Get
        Set(ByVal value As Array)
            v = value
        End Set
    End Property

    Public Property Codigos() As Array
        Get
            Return c
        End Get
        Set(ByVal value As Array)
            c = value
        End Set
    End Property
#End Region

#Region "Setea Arreglo Descripcions"
    ''' <summary>
    ''' Setea array de descripciones, 
    ''' si se lee la cadena y es ""
    ''' crea un arreglo de 1 posicion 
    ''' con el string "" para asegurar el funcionamiento 
    ''' de NO hay elementos adentro
    ''' si la cadena contiene informacion coloca dichos elementos
    ''' en el arreglo, este solo recibe valores 
    ''' de la forma "Valor#Descripcion, Valor#Descripcion..."
    ''' </summary>
    ''' <param name="Cadena"></param>
    ''' <remarks></remarks>
    Public Sub Descripcion(ByVal Cadena As String)
        Dim A As Array
        Dim i As Integer
        Dim B As Array

        A = Split(Cadena, ",")
        If A.GetValue(0).ToString <> "" Then

            Dim v As Array
            v = Array.CreateInstance(GetType(String), A.Length)

            For i = 0 To A.Length - 1
                If A.GetValue(i) <> "" Then
                    B = Split(A(i), "#")
                    v.SetValue(B(1).ToString, i)
                End If
            Next

            d = v
        Else
            Dim va As Array
            va = Array.CreateInstance(GetType(String), 1)
            va.SetValue("", 0)
            d = va
        End If

    End Sub
#End Region

#Region "Setea Arreglo Values"
    ''' <summary>
    ''' Setea array de valores, 
    ''' si se lee la cadena y es ""
    ''' crea un arreglo de 1 posicion 
    ''' con el string "" para asegurar el funcionamiento 
    ''' de NO hay elementos adentro
    ''' si la cadena contiene informacion coloca dichos elementos
    ''' en el arreglo
    ''' </summary>
    ''' <param name="Cadena"></param>
    ''' <remarks></remarks>
    Public Sub Value(ByVal Cadena As String)
        Dim A As Array
        Dim i As Integer
        Dim B As Array

        A = Split(Cadena, ",")
        If A.GetValue(0).ToString <> "" Then

            Dim v As Array
            v = Array.CreateInstance(GetType(String), A.Length)

            For i = 0 To A.Length - 1
                If A.GetValue(i) <> "" Then
                    B = Split(A(i), "#")
                    v.SetValue(B(0).ToString, i)
                End If
            Next

            Me.v = v
        Else
            Dim va As Array
            va = Array.CreateInstance(GetType(String), 1)
            va.SetValue("", 0)
            Me.v = va
        End If

    End Sub
#End Region

#Region "Setea Arreglo Codigos"
    ''' <summary>
    ''' Setea array de codigos,
    ''' cuando se lee la cadena y es "" 
    ''' crea un arreglo de 1 posicion
    ''' con el string "" para asegurar el funcionamiento
    ''' de NO hay elementos adentro
    ''' si la cadena contiene informacion coloca dichos elementos
    ''' en el arreglo
    ''' </summary>
    ''' <param name="Cadena"></param>
    ''' <remarks></remarks>
    Public Sub Codigo(ByVal Cadena As String)
        Try
            Dim A As Array
            Dim i As Integer
            Dim B As Array

            A = Split(Cadena, ",")
            If A.GetValue(0).ToString <> "" Then

                Dim v As Array
                v = Array.CreateInstance(GetType(String), A.Length)

                For i = 0 To A.Length - 1
                    If A.GetValue(i) <> "" Then
                        B = Split(A(i), "#")
                        v.SetValue(B(4).ToString, i)
                    End If
                Next

                c = v
            Else
                Dim va As Array
                va = Array.CreateInstance(GetType(String), 1)
                va.SetValue("", 0)
                c = va
            End If
        Catch

        End Try


    End Sub
#End Region
End Class
