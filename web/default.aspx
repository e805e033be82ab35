<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/master/master/mas_Publica.master" Inherits="samm_web._default" %>
<asp:Content ContentPlaceHolderID="cph_general" runat="server">
    <asp:Panel ID="pan_ingreso" runat="server" DefaultButton="btn_ingresar">
        <img src="images/login_samm.aspx?k=1" alt="" />
        <table>
            <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, usuario %>" /></td><td><asp:TextBox ID="txt_usuario" runat="server" /></td></tr>
            <tr><td><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, clave %>" /></td><td><asp:TextBox ID="txt_clave" runat="server" TextMode="Password" /></td></tr>
        </table>
        <asp:Button ID="btn_ingresar" runat="server" Text="<%$ Resources:res_etiquetas, ingresar %>" />
    </asp:Panel>
    <asp:Label ID="lbl_mensaje" runat="server" />
</asp:Content>
