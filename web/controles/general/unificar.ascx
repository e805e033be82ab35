<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_general_unificar" %>
<asp:Label ID="lbl_origen" runat="server" CssClass="lbl_docResaltado" />
<asp:Literal runat="server" Text="<%$ Resources:res_controles, unificarEn %>" />
<uc:busquedaAvanzada ID="bus_destino" runat="server" a_str_tabla="equ_equipo" a_str_campo="equipo" />
<asp:Button ID="btn_unificar" runat="server" Text="<%$ Resources:res_controles, unificar %>" />
<asp:Label ID="lbl_mensaje" runat="server" CssClass="error" EnableViewState="false" />
