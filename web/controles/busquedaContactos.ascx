<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_busquedaContactos" %>
<asp:DropDownList ID="drd_lista" runat="server" />
