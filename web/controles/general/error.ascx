<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_general_error" %>
<div id="div_error" class="error" style="display:none"></div>
<script type="text/javascript">
    if (typeof (Sys) !== 'undefined' && Sys.WebForms) {
        Sys.WebForms.PageRequestManager.getInstance().add_endRequest(function (s, a) {
            var d = document.getElementById('div_error');
            d.style.display = a.get_error() ? 'block' : 'none';
            if (a.get_error()) { d.innerHTML = a.get_error().message; a.set_errorHandled(true); }
        });
    }
</script>
