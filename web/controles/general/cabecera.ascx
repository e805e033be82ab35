<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_general_cabecera" %>
<div class="cabecera">
    <asp:Label ID="lbl_usuario" runat="server" CssClass="cabeceraUsuario" />
    <asp:Label ID="lbl_empresa" runat="server" CssClass="cabeceraEmpresa" />
</div>
