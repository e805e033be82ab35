<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_equ_inc_horometroEquipo" %>
<uc:bocadillo ID="Bocadillo" runat="server" />
<asp:Label ID="Label1" runat="server" CssClass="lbl_docResaltado" />
<table>
    <tr><td><asp:Label ID="Label2" runat="server" Text="<%$ Resources:res_metadata, equ_trazabilidad_horometro %>" /></td>
        <td><asp:Label ID="lbl_horometro_busDesde" runat="server" /> <asp:TextBox ID="txtNuevoHorometro" runat="server" />
            <asp:RequiredFieldValidator ID="rfv_horometro" runat="server" ControlToValidate="txtNuevoHorometro" Display="Dynamic" ErrorMessage="<%$ Resources:res_mensajes, horometroReporte %>" />
            <ajaxToolkit:FilteredTextBoxExtender ID="ftb_horometro" runat="server" TargetControlID="txtNuevoHorometro" />
            <asp:Label ID="lbl_horometro_busA" runat="server" /> <asp:TextBox ID="txtHorometro_bus" runat="server" /></td></tr>
    <tr><td><asp:Label ID="Label3" runat="server" Text="<%$ Resources:res_etiquetas, fecha %>" /></td>
        <td><asp:Label ID="lbl_fecha_busDesde" runat="server" /> <uc:fechaAvanzada ID="fecFecha" runat="server" />
            <asp:Label ID="lbl_fecha_busA" runat="server" /> <uc:fechaAvanzada ID="fecFecha_bus" runat="server" /></td></tr>
    <tr><td><asp:Label ID="lbl_ciclo" runat="server" /></td>
        <td><uc:busquedaAvanzada ID="bus_cicloHorometro" runat="server" a_str_tabla="equ_cicloHorometro" a_str_campo="cicloHorometro" /></td></tr>
</table>
<controles:BotonImagen ID="btiAceptar" runat="server" CssClass="boton" ImageUrl="~/images/botones/aceptar.gif" AlternateText="<%$ Resources:res_etiquetas, aceptar %>" ToolTip="<%$ Resources:res_etiquetas, aceptar %>" />
<asp:Label ID="lblmensaje" runat="server" CssClass="error" />
<div>
    <controles:BotonImagen ID="btnNuevo" runat="server" CssClass="boton" CausesValidation="false" ImageUrl="~/images/botones/nuevo.gif" AlternateText="<%$ Resources:res_controles, nuevo %>" ToolTip="<%$ Resources:res_controles, nuevo %>" />
    <controles:BotonImagen ID="btnBuscar" runat="server" CssClass="boton" CausesValidation="false" ImageUrl="~/images/botones/buscar.gif" AlternateText="<%$ Resources:res_controles, buscar %>" ToolTip="<%$ Resources:res_controles, buscar %>" />
    <controles:BotonImagen ID="btnEliminar" runat="server" CssClass="boton" CausesValidation="false" ImageUrl="~/images/botones/eliminar.gif" AlternateText="<%$ Resources:res_controles, eliminar %>" ToolTip="<%$ Resources:res_controles, eliminar %>" />
    <asp:HyperLink ID="lnk_exportar" runat="server" Text="<%$ Resources:res_controles, exportar %>" />
</div>
<asp:GridView ID="grd_horometro" runat="server" AutoGenerateColumns="false" CssClass="gdv_grilla" SelectedRowStyle-CssClass="filaSeleccionada" EmptyDataText="<%$ Resources:res_mensajes, sinRegistros %>">
    <Columns>
        <asp:TemplateField><ItemTemplate><asp:Label ID="lbl_id" runat="server" Text='<%# Eval("id") %>' Visible="false" /></ItemTemplate></asp:TemplateField>
        <asp:TemplateField><ItemTemplate><asp:Label ID="lbl_estadoEquipo" runat="server" Text='<%# Eval("id_estadoEquipo") %>' Visible='<%# !(Eval("id_estadoEquipo") is DBNull) && Convert.ToInt32(Eval("id_estadoEquipo")) != 0 %>' /></ItemTemplate></asp:TemplateField>
        <asp:BoundField DataField="fecha" HeaderText="<%$ Resources:res_etiquetas, fecha %>" DataFormatString="{0:dd/MM/yyyy HH:mm}" />
        <asp:BoundField DataField="horometro" />
        <asp:BoundField DataField="ciclo" />
        <asp:TemplateField>
            <ItemTemplate>
                <asp:HyperLink ID="hyp_evento" runat="server" Text='<%# Eval("id_evento") %>' Visible='<%# !(Eval("id_evento") is DBNull) && Convert.ToInt32(Eval("id_evento")) != 0 %>' />
                <asp:HyperLink ID="hyp_reporte" runat="server" Text='<%# Eval("id_reportetecnico") %>' Visible='<%# !(Eval("id_reportetecnico") is DBNull) && Convert.ToInt32(Eval("id_reportetecnico")) != 0 %>' />
                <asp:HyperLink ID="hyp_documento" runat="server" Text='<%# Eval("id_documento") %>' Visible='<%# !(Eval("id_documento") is DBNull) && Convert.ToInt32(Eval("id_documento")) != 0 %>' />
                <asp:HyperLink ID="hyp_alquiler" runat="server" Text='<%# Eval("id_alquiler") %>' Visible='<%# !(Eval("id_alquiler") is DBNull) && Convert.ToInt32(Eval("id_alquiler")) != 0 %>' />
            </ItemTemplate>
        </asp:TemplateField>
        <asp:TemplateField><ItemTemplate><asp:Image ID="imbEliminar" runat="server" ImageUrl="~/images/botones/eliminar.gif" /></ItemTemplate></asp:TemplateField>
    </Columns>
</asp:GridView>
