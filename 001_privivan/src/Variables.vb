Public Module Variables
	Public NombreBD As String = "Selvoto"
	Public PassBD As String = "<DB_PASSWORD>"
	Public UserBD As String = "SQLAdmin"
	Public ServidorSQL As String = "127.0.0.1"
	Public TimeOutCommand As Integer = 60
End Module
