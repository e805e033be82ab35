Namespace samm_logica

    ''' <summary>
    ''' Perfil del usuario: si su rol es de cliente o de proveedor (seg_rol), el tercero del que es
    ''' contacto (ter_contacto) y las sucursales de ese contacto (ter_contacto_sucursal).
    ''' </summary>
    Public Class Perfil

        Public Shared Function f_bool_esCliente(ByVal p_int_rol As Integer, ByVal p_str_empresaUsuario As String) As Boolean
            Return CInt(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from seg_rol where id=@p0 and esCliente=1", p_int_rol)) > 0
        End Function

        Public Shared Function f_bool_esProveedor(ByVal p_int_rol As Integer, ByVal p_str_empresaUsuario As String) As Boolean
            Return CInt(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from seg_rol where id=@p0 and esProveedor=1", p_int_rol)) > 0
        End Function

        ''' <summary>Tercero del que el usuario es contacto; 0 si no lo es.</summary>
        Public Shared Function f_int_terceroAutenticado(ByVal p_int_usuario As Integer, ByVal p_str_empresa As String) As Integer
            Return CInt(If(ConexionBD.f_obj_ejecutar(Nothing, "select id_tercero from ter_contacto where id_usuario=@p0 and active=1", p_int_usuario), 0))
        End Function

        ''' <summary>Condición "id_sucursal in (...)" de las sucursales del contacto del usuario; "" si no tiene.</summary>
        Public Shared Function f_str_sucursalAutenticado(ByVal p_int_usuario As Integer, ByVal p_str_empresa As String) As String
            Dim l_str As String = Miscelanea.f_str_campoToComas(ConexionBD.f_dtt_consultar("select distinct cs.id_sucursal from ter_contacto_sucursal cs join ter_contacto c on c.id=cs.id_contacto" &
                                                                " where c.id_usuario=@p0 and cs.active=1", p_int_usuario), "id_sucursal", ",")
            Return If(l_str = "", "", "id_sucursal in (" & l_str & ")")
        End Function

    End Class

    ''' <summary>Sucursales de los terceros.</summary>
    Public Class Sucursal

        ''' <summary>El usuario es comercial y la empresa limita las cotizaciones a los clientes asociados (CotClientesAsociados).</summary>
        Public Shared Function f_bol_esComercial_esCotClientesAsociados(ByVal p_int_usuario As Integer, ByVal p_str_empresa As String) As Boolean
            Return Aplicacion.f_str_parametroGeneral("CotClientesAsociados", "documentos", p_str_empresa) = "1" AndAlso Tercero.f_bol_escomercial(p_int_usuario, p_str_empresa)
        End Function

    End Class

    ''' <summary>Terceros (clientes, proveedores) y sus contactos.</summary>
    Public Class Tercero

        ''' <summary>Indica si el cargo del usuario es comercial (asesor).</summary>
        Public Shared Function f_bol_escomercial(ByVal p_int_usuario As Integer, ByVal p_str_empresa As String) As Boolean
            Return CInt(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from seg_usuario u join seg_cargo c on c.id=u.id_cargo where u.id=@p0 and c.esComercial=1", p_int_usuario)) > 0
        End Function

    End Class

End Namespace
