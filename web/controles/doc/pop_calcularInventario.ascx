<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_doc_pop_calcularInventario" %>
<asp:Panel ID="pnl_inventario" runat="server">
    <div id="contenido_grilla" runat="server" class="grilla">
        <asp:GridView ID="grv_programacion" runat="server" AutoGenerateColumns="false" CssClass="gdv_grilla" EmptyDataText="<%$ Resources:res_mensajes, sinRegistros %>">
            <Columns>
                <asp:TemplateField HeaderText="<%$ Resources:res_etiquetas_doc, item %>">
                    <ItemTemplate><asp:Label ID="lbl_id" runat="server" Text='<%# Eval("id") %>' Visible="false" /><%# Eval("itemDocumento") %></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="<%$ Resources:res_etiquetas_doc, cantidadPlaneada %>">
                    <ItemTemplate><asp:Label ID="lbl_cantidadPlaneada" runat="server" Text='<%# Eval("cantidadPlaneado") %>' /></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="cantidadEjecutado" HeaderText="<%$ Resources:res_etiquetas_doc, cantidadEjecutada %>" />
                <asp:TemplateField HeaderText="<%$ Resources:res_etiquetas_doc, cantidadEjecutar %>">
                    <ItemTemplate><asp:TextBox ID="txt_cantidadPlaneado" runat="server" CssClass="txt_numero" /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField HeaderText="<%$ Resources:res_etiquetas_doc, cantidadAjuste %>">
                    <ItemTemplate><asp:Label ID="lbl_cantidadAjuste" runat="server" Text='<%# Eval("cantidad_ajuste") %>' /></ItemTemplate>
                </asp:TemplateField>
                <asp:TemplateField>
                    <ItemTemplate><asp:Label ID="lbl_mensaje" runat="server" CssClass="error" /></ItemTemplate>
                </asp:TemplateField>
            </Columns>
        </asp:GridView>
    </div>
    <controles:BotonImagen ID="bti_aceptar" runat="server" CssClass="boton" ImageUrl="~/images/botones/aceptar.gif" AlternateText="<%$ Resources:res_etiquetas, aceptar %>" ToolTip="<%$ Resources:res_etiquetas, aceptar %>" />
</asp:Panel>
