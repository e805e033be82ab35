''' <summary>
''' Master page that, on Init, sets the head title to the text returned by
''' web.f_str_textoDesdeArchivoRecurso for "res_etiquetas" and "tituloPagina".
''' </summary>
Public Class mas_Publica
    Inherits System.Web.UI.MasterPage

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Head1.Title = web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "tituloPagina")
    End Sub

End Class
