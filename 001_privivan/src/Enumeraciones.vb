' Números de opción (TOpcionesAut.Opcion) y códigos que las páginas usan por su nombre.

' Resultado de ClassSelvoto.Permiso.
Public Enum ESTADO_USR
    ERR_DB = 0
    SIN_PERMISO = -1
    USR_OK = 1
    USR_SUSPENDIDO = 2
End Enum

' Tipo de identificador que pide Identificador.ObtenerIdentificador.
Public Enum TipoIdentificador
    Denegar = 0
    DeUsoUnico = 1
    Normal = 2
End Enum

Public Enum egAdmin
    selvoto_operacion = 1
End Enum

Public Enum Tipo
    PaginaPrincipal = 1
End Enum

' Opciones de los centros Selvoto.
Public Enum OpcionesSelvoto
    DC_Baja = 111
    DC_Cambio = 113
    DC_Consulta = 114
End Enum

Public Enum egPermisos
    CorteTurnoE = 53
End Enum

Public Enum EnumPermisos
    Formatofactura = 73
    FacturaServicio = 75
    Facturaartículos = 77
    Seriedefacturas = 79
End Enum

Public Enum PRIVILEGIOS
    ABONO_CARGO_A_DESPACHADOR = 23
End Enum

' Códigos de la página de error.
Public Enum PTmp
    Abono_Despachador = 110
    Cargo_Despachador = 111
End Enum

Public Class Enumeraciones
    Public Enum Privilegio
        ManejoProductos = 69
    End Enum
End Class
