<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_doc_pop_cambiarEstado" %>
<asp:Literal runat="server" Text="<%$ Resources:res_etiquetas, estado %>" />
<asp:DropDownList ID="ddl_estado" runat="server" DataValueField="id" DataTextField="estadoTipoDocumento" />
<asp:Button ID="btn_aceptar" runat="server" Text="<%$ Resources:res_etiquetas, aceptar %>" />
<asp:Label ID="lbl_error" runat="server" CssClass="error" EnableViewState="false" />
