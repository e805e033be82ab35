' Exposes the hdd_popup hidden field to content pages through the samm_web.MasterPage overrides,
' which read its client ID and value or set that value. On the first request only, Page_Load1
' wires bubble script onto img_menuAnterior.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports samm_controles
Imports Microsoft.VisualBasic

Public Class master_mas_grillaFormularioVertical
    Inherits samm_web.MasterPage
    'Metodos necesarios para la comunicación entre el MasterPage y sus paginas contenido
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
            ' Onclick and onfocus both show the res_etiquetas text under key cambioMenu, placed
            ' inside a single-quoted script argument.
            img_menuAnterior.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "cambioMenu") & "')"
            img_menuAnterior.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "cambioMenu") & "')"
            ' Clearing document.onmousedown while hovering keeps a mousedown on the image from
            ' reaching ocultar_bocadillo, and mouseout restores it.
            img_menuAnterior.Attributes("onmouseover") = "document.onmousedown = null;"
            img_menuAnterior.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"

        End If
    End Sub

End Class
