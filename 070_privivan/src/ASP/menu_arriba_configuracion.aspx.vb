' Builds a configuration page's top menu as raw HTML and JavaScript, showing only the entries the
' current session's user is allowed to see. Render reads the user key from session state and the
' connection string from application state. It then queries the user table joined to the
' granted-options table and turns each returned option code into a local flag. Finally it writes a
' fixed sequence of aI(...) calls, some always and some only when a flag is set. Because those
' calls come after the script tag for menu_arriba_configuracion.aspx.js, the browser loads that
' file before running them.
Imports privivan
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Namespace Global.ASP
Partial Public Class comunes_menu_arriba_configuracion_aspx
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Returning False turns off automatic wiring of Page_* handlers by name, so all work happens
    ''' in Render.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get

    End Property
    ''' <summary>
    ''' Shadows the base property to expose the application instance typed as ASP.global_asax; the
    ''' cast throws if the running application object is of another type.
    ''' </summary>
    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property


    ''' <summary>
    ''' Same pattern as ApplicationInstance, exposing the current profile typed as DefaultProfile.
    ''' </summary>
    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Writes the whole response itself and never calls MyBase.Render, so nothing declared in the
    ''' page markup is rendered.
    ''' </summary>
    Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
        ' CStr gives Nothing when the session has no "idenvalidar" entry; the parameter below
        ' turns that into an empty string.
        Dim clave As String = CStr(Session("idenvalidar"))
        Dim conx As SqlConnection = Nothing
        Dim com As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        ' If this setting is missing, conx.Open fails inside the Try, and the exception propagates
        ' after Finally runs, so no menu is written.
        Dim strconn As String = CStr(Application("Conexion"))
        Dim consulta1 As String = ""
        Dim login As String = ""
        ' Every flag starts False, so a user with no matching option rows gets only the menus
        ' written unconditionally.
        Dim opc12 As Boolean = False
        Dim opc95 As Boolean = False
        Dim opc20 As Boolean = False
        Dim opc111 As Boolean = False
        Dim opc112 As Boolean = False
        Dim opc113 As Boolean = False
        Dim opc114 As Boolean = False
        Dim opc91 As Boolean = False
        Dim opc107 As Boolean = False
        Dim opc57 As Boolean = False
        Dim opc59 As Boolean = False
        Dim opc61 As Boolean = False
        Dim opc63 As Boolean = False
        Dim opc137 As Boolean = False
        Dim opc130 As Boolean = False
        Dim opc131 As Boolean = False
        Dim opc69 As Boolean = False

        conx = New SqlConnection(strconn)
        ' The connection is created before Try so the Finally block can always reach conx to close
        ' it.
        Try
        conx.Open()
        com.Connection = conx
        ' The left outer join keeps the user row even when no options are granted; opcion is then
        ' DBNull, and Convert.ToString returns an empty string that matches no Case.
        consulta1 = "select * from Tusuarios left outer join TOpcionesAut on Tusuarios.numusuario=TopcionesAut.numusuario where identificador=@identificador"
        com.CommandText = consulta1
        ' Passing Nothing to AddWithValue leaves the parameter without a value and the command
        ' fails, so a missing session key is sent as a string instead.
        com.Parameters.AddWithValue("@identificador", If(clave, ""))
        dr = com.ExecuteReader()
        ' One row is returned per granted option. For rows with opcion 91 and 63, opc91 and opc63
        ' become True. Row order and duplicate rows make no difference, and codes not listed are
        ' ignored.
        While dr.Read()
            ' Comparing as strings lets the same cases work whether opcion is stored as a number
            ' or as text.
            Select Case Convert.ToString(dr("opcion"))
                Case "12"
                    opc12 = True
                Case "69"
                    opc69 = True
                Case "95"
                    opc95 = True
                Case "91"
                    opc91 = True
                Case "111"
                    opc111 = True
                Case "112"
                    opc112 = True
                Case "113"
                    opc113 = True
                Case "114"
                    opc114 = True
                Case "57"
                    opc57 = True
                Case "59"
                    opc59 = True
                Case "61"
                    opc61 = True
                Case "63"
                    opc63 = True
                Case "137"
                    opc137 = True
                Case "130"
                    opc130 = True
                Case "131"
                    opc131 = True
                Case "107"
                    opc107 = True
            End Select
        End While
        Finally
            ' dr is still Nothing if ExecuteReader threw. The reader is closed before the
            ' connection that it reads from.
            If dr IsNot Nothing Then dr.Close()
            conx.Close()
        End Try

        ' Starts the document and the inline script; the Base de Datos menu and its items are
        ' written for every user, whatever options they hold.
        writer.Write(vbCrLf & "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.0 //EN"">" & vbCrLf &
            "<html>" & vbCrLf &
            "<head>" & vbCrLf &
            "</head>" & vbCrLf &
            "<script language='javascript' src='menu_arriba_configuracion.aspx.js'></script>" & vbCrLf &
            "<script language='javascript'>" & vbCrLf &
            "aI(""image=/privivan/design/carpeta.gif;extraParams=onMouseOut='hidemenu()' onMouseOver='hidemenu();'; showmenu=МortalesП;"");" & vbCrLf &
            "aI(""showmenu=Base de Datos;text=Base de Datos;"");" & vbCrLf &
            "aI(""image=/privivan/design/base.gif;text=Backup Base;url=/privivan/facturacion/guardabase/guarda_base.aspx;"");" & vbCrLf &
            "aI(""text=Bitacora;url=/privivan/comunes/bitacora.aspx;"");" & vbCrLf &
            "aI(""text=SQL;url=/privivan/comunes/sql.aspx;"");" & vbCrLf &
            "aI(""text=Conexiones;url=/privivan/conexiones.aspx;"");" & vbCrLf &
            "aI(""text=Subir Archivo;url=/privivan/comunes/subir_vellaro0.aspx;"");" & vbCrLf)
        ' Option 91 gates three separate blocks: this Configuracion menu, the Facturacion series
        ' item, and the Detallado export item further down.
        If opc91 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/configuracion.gif;showmenu=Configuracion;text=Configuracion;"");" & vbCrLf &
                "aI(""text=Estacion de Servicio;url=/privivan/gasolinera/configuracion/estacionservicio/estacionservicio.aspx;"");" & vbCrLf &
                "aI(""text=Estaciones de Trabajo;url=/privivan/gasolinera/configuracion/estaciontrabajo/listar_estaciones_trabajo.aspx;"");" & vbCrLf &
                "aI(""text=Kioscos;url=/privivan/gasolinera/configuracion/kioscos/listar_kioscos.aspx;"");" & vbCrLf &
                "aI(""text=Zonas;url=/privivan/gasolinera/configuracion/zonasgasolinera/listar_zonas.aspx;"");" & vbCrLf &
                "aI(""text=Terminales VF;url=/privivan/gasolinera/configuracion/vf/listar_vf.aspx;"");" & vbCrLf &
                "aI(""text=Procesos;url=/privivan/gasolinera/configuracion/procesos/listar_procesos.aspx;"");" & vbCrLf &
                "aI(""text=Tipos de Transaccion de Pago Electronico;url=/privivan/gasolinera/configuracion/TipoTransaccionPagoElectronico/tipo_transaccion_pago_electronico.aspx;"");" & vbCrLf &
                "aI(""text=Exportar Ventas Pago Electronico;url=/privivan/gasolinera/operacion/exportarventaspagoelectronico/exportar_ventas_pago_electronico.aspx;"");" & vbCrLf &
                "aI(""text=Tipo de Cambio;url=/privivan/gasolinera/configuracion/tipocambio/tipo_cambio.aspx;"");" & vbCrLf &
                "aI(""text=Formato de Factura;url=/privivan/facturacion/formatos/formato_factura.aspx;"");" & vbCrLf &
                "aI(""text=Detalles de Cortes;url=/privivan/selvoto_configuracion_detalles_de_cortes.aspx;"");" & vbCrLf &
                "aI(""text=Tipos de Venta;url=/privivan/gasolinera/configuracion/tipoventas/tipo_ventas.aspx;"");" & vbCrLf &
                "aI(""text=Favoritos;url=/privivan/gasolinera/configuracion/favoritos/favoritos_configuracion.aspx;"");" & vbCrLf &
                "aI(""text=Exhibidores;url=/privivan/gasolinera/configuracion/exhibidoresproductos/listar_exhibidores.aspx;"");" & vbCrLf &
                "aI(""text=Liberar Chips;url=/privivan/gasolinera/configuracion/identificadores/liberar_chipst.aspx;"");" & vbCrLf)
        End If
        ' Option 63 adds the Reportes menu with its five report-format items.
        If opc63 Then
            writer.Write(vbCrLf & "aI(""showmenu=Reportes;text=Reportes;"");" & vbCrLf &
                "aI(""text=Formatos de Reportes;url=/privivan/reportes/reportespersonalizados/listar_formatos_reportes.aspx;"");" & vbCrLf &
                "aI(""text=Nuevo Reporte SQL;url=/privivan/reportes/reportespersonalizados/nuevo_reporte_SQL.aspx;"");" & vbCrLf &
                "aI(""text=Nuevo Reporte Personalizado;url=/privivan/reportes/reportespersonalizados/nuevo_reporte_personalizado3.aspx;"");" & vbCrLf &
                "aI(""text=Sincronizar Reportes;url=/privivan/reportes/reportespersonalizados/sincronziar_reportes_bd.aspx;"");" & vbCrLf &
                "aI(""text=Formatos de Texto;url=/privivan/reportes/texto/formatos_texto/modifica_formato.aspx;"");" & vbCrLf)
        End If
        ' Written for every user, with no items of its own directly after it.
        writer.Write(vbCrLf & "aI(""showmenu=Centros Selvoto;text=Centros Selvoto;"");" & vbCrLf)
        If opc91 Then
            writer.Write(vbCrLf & "aI(""showmenu=Facturacion;text=Facturacion;"");" & vbCrLf &
                "aI(""text=Series de Facturas;url=/privivan/facturacion/series/series_facturas_configuracion.aspx;"");" & vbCrLf)
        End If
        ' Option 137 adds the Vales menu with its single formats item.
        If opc137 Then
            writer.Write(vbCrLf & "aI(""showmenu=Vales;text=Vales;"");" & vbCrLf &
                "aI(""text=Formatos de Vales;url=/privivan/vales/formatos/formatos.aspx;"");" & vbCrLf)
        End If
        ' The Historiales header and these six items are written for every user; the conditional
        ' items after this point follow them.
        writer.Write(vbCrLf & "aI(""showmenu=Historiales;text=Historiales;"");" & vbCrLf &
            "aI(""text=Configuracion;url=/privivan/gasolinera/administracion/configuracion/configuracion_equipo.aspx;"");" & vbCrLf &
            "aI(""text=Costos;url=/privivan/gasolinera/administracion/costos/costos.aspx;"");" & vbCrLf &
            "aI(""text=Afiliados;url=/privivan/gasolinera/administracion/afiliados/listar_afiliados_gasolinera.aspx;"");" & vbCrLf &
            "aI(""text=Contratos;url=/privivan/gasolinera/administracion/contratos/listar_contratos_gas.aspx;"");" & vbCrLf &
            "aI(""text=Empresas Grupos;url=/privivan/gasolinera/administracion/grupodeempresas/listar_empresas_gas.aspx;"");" & vbCrLf &
            "aI(""text=Empresas Confianza;url=/privivan/gasolinera/administracion/empresasde_confianza/listar_empresas_confianza.aspx;"");" & vbCrLf)
        ' Option 113 writes two items, Alta here and Modificacion below. The write order fixes the
        ' displayed order: Alta, Baja, Consulta, Modificacion.
        If opc113 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Nuevo.jpg;text=Alta;url=/privivan/gasolinera/administracion/centrosradec/alta_centro.aspx;"");" & vbCrLf)
        End If
        If opc111 Then
            ' Baja, Consulta and Modificacion all open listar_centros.aspx; the opcion query value
            ' passes the option number that granted the item.
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Eliminar.gif;text=Baja;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=111;"");" & vbCrLf)
        End If
        If opc114 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Consultar.gif;text=Consulta;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=114;"");" & vbCrLf)
        End If
        If opc113 Then
            writer.Write(vbCrLf & "aI(""image=/privivan/design/menu1/Modificar.gif;text=Modificacion;url=/privivan/gasolinera/administracion/centrosradec/listar_centros.aspx?opcion=113;"");" & vbCrLf)
        End If
        ' Shown when any one of the three centre options is granted. For example, a user holding
        ' only 114 gets Consulta plus Usuarios Remotos.
        If opc113 Or opc111 Or opc114 Then
            writer.Write(vbCrLf & "aI(""text=Usuarios Remotos;url=/privivan/usuarios/usuarioscentro/alta_usuario_centro.aspx;"");" & vbCrLf)
        End If
        ' Only a line break is added here, so the script output does not change.
        writer.Write(vbCrLf)
        ' Option 95 adds the department-transfer item.
        If opc95 Then
            writer.Write(vbCrLf & "aI(""text=Transferir Departamento a otra Empresa;url=/privivan/gasolinera/administracion/transfieredepto/transfiere_depto.aspx;"");" & vbCrLf)
        End If
        ' Option 12 adds the company-import item.
        If opc12 Then
            writer.Write(vbCrLf & "aI(""text=Importar Empresas;url=/privivan/gasolinera/administracion/importarempresas/importar_empresas.aspx;"");" & vbCrLf)
        End If
        ' Option 112 adds the Baja history export, listed with the same excel icon as Detallado.
        If opc112 Then
            writer.Write(vbCrLf & "aI(""text=Baja ;image=/privivan/design/menu1/excel.gif;url=/privivan/reportes/historiales/detallado/listar_gas_baja.aspx;"");" & vbCrLf)
        End If
        If opc91 Then
            writer.Write(vbCrLf & "aI(""text=Detallado ;image=/privivan/design/menu1/excel.gif;url=/privivan/reportes/historiales/detallado/listar_gas_detallado.aspx;"");" & vbCrLf)
        End If
        ' Option 107 adds both billing-balance items together.
        If opc107 Then
            writer.Write(vbCrLf & "aI(""text=Ajuste de Saldo por Facturar;url=/privivan/facturacion/marcar_desmarcar/listar_marcar_desmarcar.aspx;"");" & vbCrLf &
                "aI(""text=Corte a Empresas de Credito;url=/privivan/facturacion/marcar_desmarcar/listar_corte_empresas.aspx;"");" & vbCrLf)
        End If
        ' Closes the inline script and opens the body with its background image; this is the last
        ' output of the page.
        writer.Write(vbCrLf & "</script>" & vbCrLf &
            "<body  background=""/privivan/design/fondoconf.jpg"" topmargin=""0"" leftmargin=""0"">")
    End Sub
End Class
End Namespace
