' Master page with no extra members. On first load it gives the previous-menu image the same
' bubble behaviour as the grid master: click or focus shows a text from the resource file.
Partial Class master_master_mas_fomularioSinGrillaNoAjax
    Inherits MasterPage

    Protected Sub Page_Load1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            img_menuAnterior.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" + web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "cambioMenu") + "')"
            img_menuAnterior.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" + web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "cambioMenu") + "')"
            ' Clearing document.onmousedown while the pointer is over the image, then restoring
            ' ocultar_bocadillo on mouseout, stops the click on the image from hiding its own
            ' bubble.
            img_menuAnterior.Attributes("onmouseover") = "document.onmousedown = null;"
            img_menuAnterior.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"
        End If
    End Sub


End Class
