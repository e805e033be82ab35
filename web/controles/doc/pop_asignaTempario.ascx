<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_doc_pop_asignaTempario" %>
<asp:Panel ID="pan_formulario" runat="server">
    <asp:CheckBoxList ID="cbl_" runat="server" />
    <controles:BotonImagen ID="imbGuardar" runat="server" CssClass="boton" ImageUrl="~/images/botones/guardar.gif" AlternateText="<%$ Resources:res_controles, guardar %>" ToolTip="<%$ Resources:res_controles, guardar %>" />
</asp:Panel>
