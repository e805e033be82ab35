Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports samm_controles
Imports Microsoft.VisualBasic
''' <summary>
''' Exposes hdd_popup to content pages and, on first load, gives img_menuAnterior its tooltip script.
''' </summary>
Partial Public Class master_master_mas_FormularioAyuda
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
        ' Attributes are kept in view state, so setting them once survives postbacks.
        If IsPostBack = False Then
            img_menuAnterior.Attributes("onclick") = "javascript:s_mostrarBocadillo(event,'" & web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "cambioMenu") & "')"
            img_menuAnterior.Attributes("onfocus") = "javascript:s_mostrarBocadillo(event,'" & web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "cambioMenu") & "')"
            ' Hover clears the page-wide mousedown hide, so clicking the icon keeps its bubble
            ' open; leaving restores it.
            img_menuAnterior.Attributes("onmouseover") = "document.onmousedown = null;"
            img_menuAnterior.Attributes("onmouseout") = "document.onmousedown=ocultar_bocadillo;"
        End If
    End Sub
End Class
