Namespace samcore

    ''' <summary>Las sesiones de los usuarios, guardadas en seg_sesion.</summary>
    Public Interface ISesionUsuario

        ''' <summary>Registra la sesión p_str_sesion del usuario que acaba de entrar.</summary>
        Sub s_registrarSesion(ByVal p_int_usuario As Integer, ByVal p_str_sesion As String, ByVal p_str_empresa As String)

        ''' <summary>True si la sesión p_str_sesion está registrada y no se ha cerrado.</summary>
        Function f_bln_sesionActiva(ByVal p_str_sesion As String) As Boolean

        ''' <summary>Cantidad de registros de sesión guardados (abiertos y cerrados).</summary>
        Function f_int_obtenerCantidadRegistros() As Integer

        ''' <summary>Borra los registros de las sesiones ya cerradas.</summary>
        Sub s_depurarSesiones()

    End Interface

    ''' <summary>Crea el objeto que maneja las sesiones de los usuarios.</summary>
    Public Class FabricaSesionUsuario

        Public Shared Function obtenerSesion(ByVal p_str As String) As ISesionUsuario
            Return New SesionUsuario()
        End Function

    End Class

    ''' <summary>Sesiones de los usuarios en la tabla seg_sesion: un registro activo por sesión abierta.</summary>
    Friend Class SesionUsuario
        Implements ISesionUsuario

        Public Sub s_registrarSesion(ByVal p_int_usuario As Integer, ByVal p_str_sesion As String, ByVal p_str_empresa As String) Implements ISesionUsuario.s_registrarSesion
            Dim l_obj_sesion As New seg_sesion(p_int_usuario)
            l_obj_sesion.a_str_sesion = p_str_sesion
            l_obj_sesion.a_int_id_usuario = p_int_usuario
            l_obj_sesion.a_dat_inicio_fh = Date.Now
            Dim l_str_error As String = l_obj_sesion.f_strInsertar("", p_str_empresa, Nothing)
            If l_str_error <> "" Then Throw New ApplicationException(l_str_error)
        End Sub

        Public Function f_bln_sesionActiva(ByVal p_str_sesion As String) As Boolean Implements ISesionUsuario.f_bln_sesionActiva
            Return ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from seg_sesion where sesion=@p0 and active=1", p_str_sesion) > 0
        End Function

        Public Function f_int_obtenerCantidadRegistros() As Integer Implements ISesionUsuario.f_int_obtenerCantidadRegistros
            Return CInt(ConexionBD.f_obj_ejecutar(Nothing, "select count(*) from seg_sesion"))
        End Function

        Public Sub s_depurarSesiones() Implements ISesionUsuario.s_depurarSesiones
            ConexionBD.f_obj_ejecutar(Nothing, "delete from seg_sesion where active=0")
        End Sub

    End Class

End Namespace
