<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_barraHerramientas" %>
<div class="barraHerramientas"><asp:PlaceHolder ID="plh_botones" runat="server" /></div>
