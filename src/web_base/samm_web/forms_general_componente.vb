Namespace samm_web

    ''' <summary>
    ''' Anfitrión de los controles que ninguna página de las partes muestra (forms/general/componente.aspx):
    ''' c=&lt;ruta bajo controles/&gt; se abre en la ventana emergente con el parámetro p; t=&lt;ruta&gt; se muestra
    ''' como pestaña del registro de id p (s_enlazar).
    ''' </summary>
    Public Class forms_general_componente
        Inherits FormularioASPX

        Protected WithEvents popupComponente As samm_controles.controles_general_popup
        Protected WithEvents plh_tab As PlaceHolder

        Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            popup = popupComponente
            If Request.QueryString("t") <> "" Then
                Dim l_cmp As Componente = CType(LoadControl("~/controles/" & Request.QueryString("t")), Componente)
                l_cmp.ID = "ctl_tab"
                plh_tab.Controls.Add(l_cmp)
                If Not IsPostBack Then l_cmp.s_enlazar(CInt(Request.QueryString("p")))
            ElseIf Not IsPostBack Then
                popupComponente.a_str_control = Request.QueryString("c")
                popupComponente.a_str_parametro = Request.QueryString("p")
                popupComponente.a_bol_visible = True
            End If
        End Sub

    End Class

End Namespace
