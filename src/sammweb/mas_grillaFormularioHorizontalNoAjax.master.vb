' Master page that lets content pages work with the hidden field hdd_popup through overridden
' accessors for its client id and value. On first load it also makes the previous-menu image show
' a bubble with a text taken from the res_etiquetas resource file.
Partial Class mas_grillaFormularioHorizontalNoAjax
    Inherits MasterPage

    ''' <summary>
    ''' Returns the rendered client id, so browser script can find the hidden field.
    ''' </summary>
    Public Overrides Function s_clientHiddenPOPUP() As String
        Return hdd_popup.ClientID
    End Function

    Public Overrides Function f_hdd_HiddenPOPUP() As String
        Return hdd_popup.Value
    End Function

    Public Overrides Sub s_establecerHiddenPOPUP(ByVal p_str_value As String)
        hdd_popup.Value = p_str_value
    End Sub


    Protected Sub Page_Load1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            ' Click and focus both open the same bubble; the resource text is placed inside single
            ' quotes in the script call.
            img_menuAnterior.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" + web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "cambioMenu") + "')"
            img_menuAnterior.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" + web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "cambioMenu") + "')"
            ' While the pointer is over the image, the page-wide mousedown handler is cleared. On
            ' mouseout it is set back to ocultar_bocadillo, so a click elsewhere hides the bubble.
            img_menuAnterior.Attributes("onmouseover") = "document.onmousedown = null;"
            img_menuAnterior.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"
        End If
    End Sub


End Class
