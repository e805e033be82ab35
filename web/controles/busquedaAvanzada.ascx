<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_busquedaAvanzada" %>
<asp:DropDownList ID="drd_lista" runat="server" AutoPostBack="true" />
