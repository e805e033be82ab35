<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/master/master/master_mas_FormularioSinGrilla.master" Inherits="samm_web.forms_general_auditoria" %>
<asp:Content ContentPlaceHolderID="cph_tituloPagina" runat="server">
    <asp:Label ID="titulo" runat="server" Text="<%$ Resources:res_tituloPagina, forms_general_auditoria %>" />
</asp:Content>
<asp:Content ContentPlaceHolderID="cph_general" runat="server">
    <uc:popup ID="popupInterno" runat="server" />
    <table class="formulario">
        <tr><td><asp:Label ID="lbl_usuario" runat="server" /></td>
            <td><uc:busquedaAvanzada ID="bus_usuario" runat="server" a_str_tabla="seg_usuario" a_str_campo="nombre" /></td></tr>
        <tr><td><asp:Label ID="Label1" runat="server" /></td><td><asp:DropDownList ID="drd_tablas" runat="server" /></td></tr>
        <tr><td><asp:Label ID="lblFecha" runat="server" /></td><td><uc:fechaAvanzada ID="fec_desde" runat="server" a_bln_obligatorio="true" /></td></tr>
        <tr><td><asp:Label ID="lblfechaFin" runat="server" /></td><td><uc:fechaAvanzada ID="fec_hasta" runat="server" a_bln_obligatorio="true" /></td></tr>
        <tr><td><asp:Label ID="Label2" runat="server" /></td><td><asp:RadioButtonList ID="rdb_tipoOperacion" runat="server" RepeatDirection="Horizontal" /></td></tr>
        <tr><td><asp:Label ID="lbl_descripcion" runat="server" /></td><td><asp:TextBox ID="txt_descripcion" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label4" runat="server" /></td>
            <td><asp:RadioButtonList ID="rdb_tipoBusqueda" runat="server" RepeatDirection="Horizontal" AutoPostBack="true" /></td></tr>
        <tr><td><asp:Label ID="lbl_numeroSesiones" runat="server" /></td><td><asp:LinkButton ID="lnk_depurar" runat="server" CausesValidation="false" /></td></tr>
        <tr><td colspan="2"><controles:BotonImagen ID="bti_aceptar" runat="server" CssClass="boton" ImageUrl="~/images/login_samm.aspx?k=0"
            AlternateText="<%$ Resources:res_etiquetas, aceptar %>" ToolTip="<%$ Resources:res_etiquetas, aceptar %>" />
            <asp:Label ID="lbl_mensaje" runat="server" CssClass="mensaje" /></td></tr>
    </table>
    <table class="marco">
        <tr><td id="td_res" runat="server" visible="false"><asp:Label ID="lbl_res_bus" runat="server" /></td>
            <td><asp:LinkButton ID="lbk_exportar" runat="server" /></td></tr>
        <tr><td colspan="2">
            <asp:GridView ID="grd_resultados" runat="server" AutoGenerateColumns="false" Visible="false"
                EmptyDataText="<%$ Resources:res_mensajes, sinResultados %>">
                <Columns>
                    <asp:BoundField DataField="fechaMovimiento" HeaderText="fechaMovimiento" />
                    <asp:BoundField DataField="usuario" HeaderText="usuario" />
                    <asp:BoundField DataField="tabla" HeaderText="tabla" />
                    <asp:BoundField DataField="tipoOperacion" HeaderText="tipoOperacion" />
                    <asp:BoundField DataField="campoPrincipal" HeaderText="campoPrincipal" />
                    <asp:BoundField DataField="identificador" HeaderText="identificador" />
                    <asp:TemplateField>
                        <ItemTemplate>
                            <asp:ImageButton ID="img_restaurar" runat="server" CssClass="boton" CommandName="Restaurar" CausesValidation="false"
                                CommandArgument='<%# Eval("id") + "|" + Eval("tablaconsulta") %>' ImageUrl="~/images/login_samm.aspx?k=0"
                                AlternateText="<%$ Resources:res_etiquetas, restaurar %>" ToolTip="<%$ Resources:res_etiquetas, restaurar %>" />
                        </ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
        </td></tr>
        <tr><td id="td_ses" runat="server" visible="false" colspan="2"><asp:Label ID="Label3" runat="server" /></td></tr>
        <tr><td colspan="2">
            <asp:GridView ID="gri_sesionActiva" runat="server" AutoGenerateColumns="false" Visible="false"
                EmptyDataText="<%$ Resources:res_mensajes, sinResultados %>">
                <Columns>
                    <asp:TemplateField HeaderText="id"><ItemTemplate><asp:Label ID="lbl_id_sesion" runat="server" Text='<%# Eval("id") %>' /></ItemTemplate></asp:TemplateField>
                    <asp:BoundField DataField="seg_usuario_usuario" HeaderText="<%$ Resources:res_etiquetas, usuario %>" />
                    <asp:BoundField DataField="seg_usuario_nombre" HeaderText="<%$ Resources:res_etiquetas, nombre %>" />
                    <asp:BoundField DataField="inicio_fh" HeaderText="<%$ Resources:res_etiquetas, inicio %>" />
                    <asp:TemplateField>
                        <ItemTemplate>
                            <controles:BotonImagen ID="bti_cerrarSesion" runat="server" CssClass="boton" CausesValidation="false" OnClick="bti_bti_cerrarSesion_Click"
                                ImageUrl="~/images/login_samm.aspx?k=0" AlternateText="<%$ Resources:res_etiquetas, cerrarSesion %>" ToolTip="<%$ Resources:res_etiquetas, cerrarSesion %>" />
                        </ItemTemplate>
                    </asp:TemplateField>
                </Columns>
            </asp:GridView>
        </td></tr>
    </table>
</asp:Content>
