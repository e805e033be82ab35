' Sets the head title at Init to the text web.f_str_textoDesdeArchivoRecurso returns for
' res_etiquetas and tituloPagina.
Partial Public Class mas_repIndicador
    Inherits System.Web.UI.MasterPage

    Protected Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        Head1.Title = web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "tituloPagina")
    End Sub

End Class
