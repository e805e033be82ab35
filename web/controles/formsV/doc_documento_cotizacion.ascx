<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_web.formularioASCX" %>
<asp:HiddenField ID="hid_id_tipoDocumento" runat="server" Value="2" />
<asp:HiddenField ID="hid_id_estadoTipoDocumento" runat="server" Value="31" />
<table class="formulario">
    <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, documento %>" /></td><td><asp:TextBox ID="txt_documento" runat="server" /></td></tr>
    <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, fecha %>" /></td><td><asp:TextBox ID="txt_fecha" runat="server" /></td></tr>
    <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, valor %>" /></td><td><asp:TextBox ID="txt_valor" runat="server" /></td></tr>
    <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, trm %>" /></td><td><asp:TextBox ID="txt_trm" runat="server" /></td></tr>
    <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_metadata, doc_documento_id_tercero_cliente %>" /></td><td><uc:busquedaAvanzada ID="bus_tercero_cliente" runat="server" a_str_tabla="ter_tercero" a_str_campo="tercero" /></td></tr>
    <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_metadata, doc_documento_id_sucursal %>" /></td><td><uc:busquedaAvanzada ID="bus_sucursal" runat="server" a_str_tabla="ter_sucursal" a_str_campo="sucursal" /></td></tr>
    <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, observaciones %>" /></td><td><asp:TextBox ID="txt_observaciones" runat="server" /></td></tr>
</table>
<asp:Button ID="btn_guardar" runat="server" Text="<%$ Resources:res_controles, guardar %>" />
<asp:Label ID="lbl_error" runat="server" CssClass="error" EnableViewState="false" />
