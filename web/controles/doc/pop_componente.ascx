<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_doc_pop_componente" %>
<table>
    <tr><td><asp:Label ID="lbl_equipo_1" runat="server" Text="<%$ Resources:res_metadata, equ_equipo_equipo %>" /></td>
        <td><asp:Label ID="lbl_equipo" runat="server" CssClass="lbl_docResaltado" /></td></tr>
    <tr><td><asp:Label ID="Label2" runat="server" Text="<%$ Resources:res_etiquetas, fecha %>" /></td>
        <td><uc:fechaAvanzada ID="fec_fecha" runat="server" /></td></tr>
    <tr><td><asp:Label ID="Label1" runat="server" Text="<%$ Resources:res_controles, montarEn %>" /></td>
        <td><uc:busquedaAvanzada ID="bus_equipo" runat="server" a_str_tabla="equ_equipo" a_str_campo="equipo" /></td></tr>
    <tr><td><asp:Label ID="Label4" runat="server" Text="<%$ Resources:res_metadata, equ_trazabilidad_horometro %>" /></td>
        <td><asp:TextBox ID="txt_horometro" runat="server" CssClass="txt_numero" />
            <asp:RequiredFieldValidator ID="rfv" runat="server" ControlToValidate="txt_horometro" Display="Dynamic" Text="*" ErrorMessage="<%$ Resources:res_mensajes, horometroReporte %>" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_horometro" runat="server" TargetControlID="txt_horometro" /></td></tr>
</table>
<controles:BotonImagen ID="bti_montar" runat="server" CssClass="boton" ImageUrl="~/images/botones/montar.gif" AlternateText="<%$ Resources:res_controles, montar %>" ToolTip="<%$ Resources:res_controles, montar %>" />
<controles:BotonImagen ID="bti_desmontar" runat="server" CssClass="boton" ImageUrl="~/images/botones/desmontar.gif" AlternateText="<%$ Resources:res_controles, desmontar %>" ToolTip="<%$ Resources:res_controles, desmontar %>" />
<asp:ValidationSummary ID="vls" runat="server" />
<asp:Label ID="lbl_mensaje" runat="server" CssClass="error" />
