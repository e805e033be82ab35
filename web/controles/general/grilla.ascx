<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_grilla" %>
<div class="grilla">
    <asp:Label ID="lbl_mensajeFiltro" runat="server" CssClass="lbl_mensajeFiltro" />
    <asp:GridView ID="gdv_grilla" runat="server" DataKeyNames="id" AutoGenerateColumns="true" AutoGenerateSelectButton="true"
        AllowPaging="true" PageSize="10" AllowSorting="true" CssClass="gdv_grilla" SelectedRowStyle-CssClass="filaSeleccionada"
        EmptyDataText="<%$ Resources:res_mensajes, sinRegistros %>" />
    <asp:Label ID="lbl_cantidad" runat="server" CssClass="lbl_cantidad" />
</div>
