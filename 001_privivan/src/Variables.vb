''' <summary>
''' Holds shared settings: the SQL Server values that WS_ReportesPersonalizados uses to build its
''' connection string, the key each report request is checked against, and enums for permission
''' results and dispatcher movement types.
''' </summary>
Public Module Variables
	Public NombreBD As String = "Selvoto"
	Public PassBD As String = "<DB_PASSWORD>"
	Public UserBD As String = "SQLAdmin"
	Public ServidorSQL As String = "127.0.0.1"
	Public TimeOutCommand As Integer = 60
	Public ClaveReportes As String = "<REPORTS_SERVICE_KEY>"

	Public Enum Estado
		SinCambiar = 1
	End Enum

	' Resultado de ClassSelvoto.Permiso.
	Public Enum Permiso
		NoOtorgado = -1
		Denegar = 0
		Autorizado = 1
		Suspendido = 2
	End Enum

	' Valores de la lista TipoMovimiento de abono_cargo_despachador.
	Public Enum Tipo_Mov
		Abono_Despachador = 1
		Cargo_Despachador = 2
	End Enum
End Module
