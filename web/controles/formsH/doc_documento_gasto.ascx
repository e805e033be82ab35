<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_web.formularioASCX" %>
<asp:HiddenField ID="hid_id_tipoDocumento" runat="server" Value="7" />
<asp:HiddenField ID="hid_id_estadoTipoDocumento" runat="server" Value="51" />
<table class="formularioH">
    <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, documento %>" /></td><td><asp:TextBox ID="txt_documento" runat="server" /></td><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, fecha %>" /></td><td><asp:TextBox ID="txt_fecha" runat="server" /></td><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, valor %>" /></td><td><asp:TextBox ID="txt_valor" runat="server" /></td><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, observaciones %>" /></td><td><asp:TextBox ID="txt_observaciones" runat="server" /></td></tr>
</table>
<asp:Button ID="btn_guardar" runat="server" Text="<%$ Resources:res_controles, guardar %>" />
<asp:Label ID="lbl_error" runat="server" CssClass="error" EnableViewState="false" />
