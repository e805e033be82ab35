<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_general_informacionMovil" %>
<div class="informacionMovil">
    <asp:Label ID="lbl_titulo" runat="server" CssClass="lbl_etiquetaInformacion" />
    <asp:Literal ID="lit_html" runat="server" />
</div>
