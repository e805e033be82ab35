<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_generales_tabs" %>
<div class="tabs"><asp:PlaceHolder ID="plh_tabs" runat="server" /></div>
