// Stand-in for AjaxControlToolkit's FilteredTextBoxExtender (the package is not served here).
// In the browser, the text box named by TargetControlID keeps only digits and the ValidChars.
using System.Web.UI;

namespace AjaxControlToolkit
{
    public class FilteredTextBoxExtender : Control
    {
        private const string Funcion =
            "function s_filtrarTexto(id, validos) { var t = document.getElementById(id); if (!t) return;" +
            " t.addEventListener('input', function () { var v = ''; for (var i = 0; i < t.value.length; i++) {" +
            " var c = t.value.charAt(i); if ((c >= '0' && c <= '9') || validos.indexOf(c) >= 0) v += c; }" +
            " if (v !== t.value) t.value = v; }); }";

        public string TargetControlID { get; set; }
        public string ValidChars { get; set; }

        protected override void OnPreRender(System.EventArgs e)
        {
            base.OnPreRender(e);
            Control objetivo = NamingContainer.FindControl(TargetControlID);
            // A target that cannot be found is skipped silently here, whereas the toolkit's
            // extender throws an InvalidOperationException naming the invalid TargetControlID.
            if (objetivo == null || !objetivo.Visible) return;
            ScriptManager.RegisterClientScriptBlock(this, typeof(FilteredTextBoxExtender), "s_filtrarTexto", Funcion, true);
            ScriptManager.RegisterStartupScript(this, typeof(FilteredTextBoxExtender), ClientID,
                "s_filtrarTexto('" + objetivo.ClientID + "', '" + (ValidChars ?? "").Replace("\\", "\\\\").Replace("'", "\\'") + "');", true);
        }
    }
}
