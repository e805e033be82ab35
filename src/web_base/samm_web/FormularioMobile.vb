Namespace samm_web

    ''' <summary>Base de las páginas para el móvil (mob/).</summary>
    Public Class FormularioMobile
        Inherits Page

        ''' <summary>Texto de la clave en el recurso global p_str_archivo.</summary>
        Protected Function f_str_textoRecurso(ByVal p_str_archivo As String, ByVal p_str_clave As String) As String
            Return web.f_str_textoDesdeArchivoRecurso(p_str_archivo, p_str_clave)
        End Function

    End Class

End Namespace
