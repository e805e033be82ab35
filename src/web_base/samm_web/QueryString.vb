Namespace samm_web

    ''' <summary>Claves de la cadena de consulta de las páginas (el formulario de salida la nombra; no lee ninguna).</summary>
    Public Class QueryString
    End Class

End Namespace
