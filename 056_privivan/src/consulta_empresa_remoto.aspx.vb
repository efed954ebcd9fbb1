Partial Public Class consulta_empresa_remoto 
    Inherits Global.remoto.selvoto_remoto

#Region " Código generado por el Diseñador de Web Forms "

#End Region

End Class
