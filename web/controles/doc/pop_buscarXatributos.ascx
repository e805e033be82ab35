<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_doc_pop_buscarXatributos" %>
<table>
    <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, estado %>" /></td>
        <td><asp:DropDownList ID="ddl_estado" runat="server" DataValueField="id" DataTextField="estadoTipoDocumento" /></td></tr>
    <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, fecha %>" /></td>
        <td><asp:TextBox ID="txt_desde" runat="server" /> - <asp:TextBox ID="txt_hasta" runat="server" /></td></tr>
    <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, documento %>" /></td><td><asp:TextBox ID="txt_texto" runat="server" /></td></tr>
</table>
<asp:CheckBox ID="chk_formulario" runat="server" />
<asp:Button ID="btn_aceptar" runat="server" Text="<%$ Resources:res_etiquetas, aceptar %>" />
