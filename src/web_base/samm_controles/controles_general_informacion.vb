Namespace samm_controles

    ''' <summary>
    ''' Recuadro de información de las páginas (controles/general/informacion.ascx): el nombre de la
    ''' tabla del registro y el HTML que la página arma con sus datos.
    ''' </summary>
    Public Class controles_general_informacion
        Inherits UserControl

        Protected WithEvents lbl_titulo As Label
        Protected WithEvents lit_html As Literal

        Public Property a_str_tabla As String
        Public Property a_int_id As Integer

        Public Property a_str_textoHtml As String
            Get
                Return lit_html.Text
            End Get
            Set(ByVal value As String)
                lit_html.Text = value
            End Set
        End Property

        ''' <summary>Titula el recuadro con el nombre de la tabla (res_etiquetas), si hay registro.</summary>
        Public Sub s_eligeTabla()
            lbl_titulo.Text = If(a_int_id > 0, samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas", a_str_tabla), "")
        End Sub

    End Class

    ''' <summary>El recuadro de información en su forma para pantallas pequeñas (controles/general/informacionMovil.ascx).</summary>
    Public Class controles_general_informacionMovil
        Inherits controles_general_informacion
    End Class

End Namespace
