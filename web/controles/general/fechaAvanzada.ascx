<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_general_fechaAvanzada" %>
<div id="dv_fecha" runat="server" class="fechaAvanzada">
    <asp:TextBox ID="txt_fecha" runat="server" CssClass="txt_fecha" MaxLength="10" placeholder="dd/mm/aaaa" />
    <asp:TextBox ID="txt_hora" runat="server" CssClass="txt_hora" MaxLength="5" placeholder="hh:mm" />
    <asp:RequiredFieldValidator ID="rfv_fecha" runat="server" ControlToValidate="txt_fecha" Display="Dynamic" Enabled="false"
        ErrorMessage="<%$ Resources:res_mensajes, fechaObligatoria %>" />
</div>
