<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_general_menuFinal" %>
<div class="menu">
    <asp:Repeater ID="rpt_menu" runat="server">
        <ItemTemplate><a class="menuEntrada" style="border-left-color:#<%# Eval("color") %>" href="<%# f_str_enlace(Container.DataItem) %>"><%# Eval("funcionalidad") %></a></ItemTemplate>
    </asp:Repeater>
    <asp:Panel ID="pan_reciente" runat="server" CssClass="menuReciente">
        <asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, menuReciente %>" />:
        <asp:HyperLink ID="hyp_reciente" runat="server" CssClass="menuEntrada" />
    </asp:Panel>
</div>
