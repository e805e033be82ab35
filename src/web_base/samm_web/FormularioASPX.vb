Namespace samm_web

    ''' <summary>Base de las páginas de la aplicación.</summary>
    Public Class FormularioASPX
        Inherits Page

        ''' <summary>La ventana emergente de la página (su controles_general_popup).</summary>
        Public Property popup As samm_controles.controles_general_popup

        ''' <summary>
        ''' Guarda una preferencia del usuario dado: p_str_preferencia es "&lt;nombre&gt;;::;&lt;valor&gt;", y el
        ''' valor reemplaza al que el usuario tenía para ese nombre.
        ''' </summary>
        Public Shared Sub s_guardaPreferencia(ByVal p_str_preferencia As String, ByVal p_str_usuario As String)
            Dim l_int_pos As Integer = p_str_preferencia.IndexOf(";::;")
            Dim l_str_nombre As String = If(l_int_pos < 0, p_str_preferencia, p_str_preferencia.Substring(0, l_int_pos))
            Dim l_dtt As DataTable = ConexionBD.f_dtt_consultar("select id from seg_preferencia where id_usuario=@p0 and preferencia=@p1", CInt(p_str_usuario), l_str_nombre)
            Dim l_obj As New seg_preferencia(If(l_dtt.Rows.Count = 0, 0, CInt(l_dtt.Rows(0)("id"))), CInt(p_str_usuario))
            l_obj.a_int_id_usuario = CInt(p_str_usuario)
            l_obj.a_str_preferencia = l_str_nombre
            l_obj.a_str_valor = If(l_int_pos < 0, "", p_str_preferencia.Substring(l_int_pos + 4))
            l_obj.a_bol_active = True
            Dim l_str_error As String = If(l_obj.a_int_id = 0, l_obj.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual("seg_preferencia"), Nothing), l_obj.f_strActualizar(Nothing))
            If l_str_error <> "" Then Throw New ApplicationException(l_str_error)
        End Sub

        ''' <summary>Cierra la sesión de usuario cuyo registro de seg_sesion tiene el id dado: su usuario deberá ingresar de nuevo.</summary>
        Public Sub s_cerrarSesionBD(ByVal p_str_sesion As String)
            Dim l_obj As New seg_sesion(CInt(p_str_sesion), web.f_int_usuarioActual())
            l_obj.a_bol_active = False
            Dim l_str_error As String = l_obj.f_strActivar(Nothing)
            If l_str_error <> "" Then Throw New ApplicationException(l_str_error)
        End Sub

        ''' <summary>Guarda la preferencia p_str_nombre del usuario actual con el valor dado.</summary>
        Protected Sub s_guardarPreferencia(ByVal p_str_nombre As String, ByVal p_str_valor As String)
            s_guardaPreferencia(p_str_nombre & ";::;" & p_str_valor, CStr(web.f_int_usuarioActual()))
        End Sub

    End Class

End Namespace
