<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_general_popup" %>
<asp:Panel ID="pan_popup" runat="server" Visible="false" CssClass="popup">
    <div class="popupTitulo">
        <asp:Image ID="img_samm" runat="server" ImageUrl="~/images/login_samm.aspx?k=3" Visible="false" />
        <asp:Label ID="lbl_titulo" runat="server" />
        <asp:Button ID="btn_cerrar" runat="server" Text="X" CausesValidation="false" />
    </div>
    <asp:PlaceHolder ID="plh_control" runat="server" />
    <asp:Panel ID="pan_confirmar" runat="server" Visible="false">
        <asp:Label ID="lbl_confirmar" runat="server" />
        <asp:Button ID="btn_aceptar" runat="server" Text="<%$ Resources:res_etiquetas, aceptar %>" CausesValidation="false" />
    </asp:Panel>
</asp:Panel>
