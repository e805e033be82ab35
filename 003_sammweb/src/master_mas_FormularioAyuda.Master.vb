Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports samm_controles
Imports Microsoft.VisualBasic
''' <summary>
''' Has no Load handler, so it adds no tooltip script and only exposes hdd_popup to content pages.
''' </summary>
Public Class master_master_mas_FormularioAyuda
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
End Class
