Namespace samm_logica

    ''' <summary>Búsqueda en las páginas de ayuda.</summary>
    Public Class Ayuda

        ''' <summary>
        ''' Busca p_str_palabra (sin distinguir mayúsculas) en el texto de las páginas de ayuda
        ''' p_arr_rutas, cuyos contenidos son p_arr_textos. Cada aparición da una fila: valorancore, el
        ''' enlace a la página y al ancla de la sección donde está, y textobuscar, el texto alrededor.
        ''' </summary>
        Public Shared Function f_str_buscar(ByVal p_arr_rutas As String(), ByVal p_arr_textos As String(), ByVal p_str_palabra As String, ByVal p_str_sitioWeb As String) As DataTable
            Dim l_dtt As New DataTable
            l_dtt.Columns.Add("valorancore", GetType(String))
            l_dtt.Columns.Add("textobuscar", GetType(String))
            If p_str_palabra Is Nothing OrElse p_str_palabra.Trim() = "" Then Return l_dtt
            For l_int As Integer = 0 To p_arr_rutas.Length - 1
                Dim l_str_pagina As String = p_str_sitioWeb & "/ayuda/" & IO.Path.GetFileName(IO.Path.GetDirectoryName(p_arr_rutas(l_int))) & "/" & IO.Path.GetFileName(p_arr_rutas(l_int))
                ' cada sección empieza en un ancla (id o name) y llega hasta la siguiente
                Dim l_arr_secciones As String() = Regex.Split(p_arr_textos(l_int), "(?=<[^>]+\s(?:id|name)=""[^""]+"")")
                For Each l_str_seccion As String In l_arr_secciones
                    Dim l_mat_ancla As Match = Regex.Match(l_str_seccion, "^<[^>]+\s(?:id|name)=""([^""]+)""")
                    Dim l_str_texto As String = Regex.Replace(Web.HttpUtility.HtmlDecode(Regex.Replace(l_str_seccion, "<head.*?</head>|<[^>]*>", " ", RegexOptions.Singleline)), "\s+", " ")
                    Dim l_int_pos As Integer = l_str_texto.IndexOf(p_str_palabra.Trim(), StringComparison.CurrentCultureIgnoreCase)
                    If l_int_pos < 0 Then Continue For
                    Dim l_int_desde As Integer = Math.Max(0, l_int_pos - 60)
                    l_dtt.Rows.Add(l_str_pagina & If(l_mat_ancla.Success, "#" & l_mat_ancla.Groups(1).Value, ""),
                                   l_str_texto.Substring(l_int_desde, Math.Min(l_str_texto.Length - l_int_desde, 160)).Trim())
                Next
            Next
            Return l_dtt
        End Function

    End Class

End Namespace
