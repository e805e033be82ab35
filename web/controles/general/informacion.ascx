<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_general_informacion" %>
<div class="informacion">
    <asp:Label ID="lbl_titulo" runat="server" CssClass="lbl_etiquetaInformacion" />
    <asp:Literal ID="lit_html" runat="server" />
</div>
