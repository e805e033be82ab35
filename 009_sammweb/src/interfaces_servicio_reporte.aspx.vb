Imports samm_logica
Imports samm_web.ConversorTexto
Imports samm_web.comunes
Imports capaDatos.ConexionBD
Imports System.Web.UI.WebControls
Imports samm_web.TextManager
Imports System.Web.UI

Partial Public Class interfaces_servicio_reporte
    Inherits FormularioASPX
#Region " Declaraciones "
    ''' <summary>
    ''' A single pipe character. Any value joined with it must not itself contain "|", or
    ''' splitting the joined text gives more parts than were stored. Being Private, it is
    ''' visible only inside this class.
    ''' </summary>
    Private Const m_str_separadorTecnicos As String = "|"
#End Region

#Region "Controles"
    ''' <summary>
    ''' Each field is filled by ASP.NET from the server control with the same ID in the .aspx
    ''' markup. Renaming a field without changing that ID leaves it Nothing at run time.
    ''' Removing one that the markup still declares fails when the page loads. The fields are
    ''' Protected because the page class built from the markup derives from this one and assigns
    ''' them. WithEvents lets Handles clauses elsewhere in this partial class attach to their
    ''' events; dropping it breaks those clauses at compile time.
    ''' </summary>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    ''' <summary>
    ''' A HiddenField holds only a string and comes back from the browser on every postback. Its
    ''' value has to be parsed and range-checked before it is used as a number.
    ''' </summary>
    Protected WithEvents hdd_oriY As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdd_oriX As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents img_sammLogo As Global.System.Web.UI.WebControls.Image
    Protected WithEvents hyp_link As Global.System.Web.UI.WebControls.HyperLink
    ''' <summary>
    ''' The field type must match the element in the markup. A runat="server" element without an
    ''' asp: prefix becomes an HtmlGenericControl, and a mismatch fails when the page loads.
    ''' </summary>
    Protected WithEvents lbl_infoOT As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Declared as HtmlGenericControl despite the txt_ prefix. It has InnerText and InnerHtml,
    ''' not the Text property of a TextBox.
    ''' </summary>
    Protected WithEvents txt_descripcionOT As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lnk_equipo As Global.System.Web.UI.WebControls.HyperLink
    Protected WithEvents sec_infoOT As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' An HtmlInputText, not a TextBox. Its content is read and written through Value.
    ''' </summary>
    Protected WithEvents txt_columnasH As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents rbl_columnas As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents Span2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' LinkButton clicks post the form back through client script, so they do nothing when
    ''' script is disabled. The same applies to lnk_guardar, lnk_firmar and lnk_cancela below.
    ''' </summary>
    Protected WithEvents lnk_Archivo As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents div_Archivo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents div2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents RadioButtonList1 As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents div3 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents saveIcon As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents loaderG As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lnk_guardar As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents signIconI As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents signIcon As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lnk_firmar As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents lnk_cancela As Global.System.Web.UI.WebControls.LinkButton
    ''' <summary>
    ''' The single server-side form. Every input control above posts back only if it sits inside
    ''' this element, and Web Forms allows only one such form per page.
    ''' </summary>
    Protected WithEvents frm_main As Global.System.Web.UI.HtmlControls.HtmlForm
#End Region

    ''' <summary>
    ''' Kept Public and parameterless because the page class that ASP.NET builds from the markup
    ''' derives from this class and calls this constructor. Controls are not created yet at this
    ''' point, so the fields above are still Nothing here.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
