Option Strict On
Option Explicit On


Imports privivan
Namespace Global.ASP
Partial Public Class abrir_coves_aspx

    '''<summary>
    '''Objeto Profile de solicitud.
    '''</summary>
    '''<remarks>
    '''Objeto de tipo dinámico generado automáticamente
    '''</remarks>
    Protected Shadows ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Declaración de la instancia de la aplicación.
    '''</summary>
    '''<remarks>
    '''Propiedad generada automáticamente
    '''</remarks>
    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
End Namespace
