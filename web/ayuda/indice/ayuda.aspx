<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/master/master/master_mas_FormularioSinGrilla.master" Inherits="samm_web.ayuda_indice_ayuda" %>
<asp:Content ContentPlaceHolderID="cph_tituloPagina" runat="server">
    <asp:Label ID="lbl_tituloPagina" runat="server" />
</asp:Content>
<asp:Content ContentPlaceHolderID="cph_general" runat="server">
    <uc:popup ID="popupInterno" runat="server" />
    <uc:tabsPersonalizados ID="tbp" runat="server" />
    <table class="marco"><tr>
        <td class="grilla">
            <div id="divarbol" runat="server">
                <asp:Label ID="lab_formulePregunta" runat="server" Text="<%$ Resources:res_ayuda, formulePregunta %>" /><br />
                <asp:TextBox ID="txt_ayuda" runat="server" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txt_ayuda" ValidationGroup="pregunta"
                    Display="Dynamic" ErrorMessage="<%$ Resources:res_mensajes, textoObligatorio %>" />
                <controles:BotonImagen ID="btn_agregarPregunta" runat="server" CssClass="boton" ValidationGroup="pregunta" ImageUrl="~/images/login_samm.aspx?k=0"
                    AlternateText="<%$ Resources:res_etiquetas, agregar %>" ToolTip="<%$ Resources:res_etiquetas, agregar %>" />
                <asp:TreeView ID="trvIndice" runat="server" PopulateNodesFromClient="false" />
            </div>
            <div id="divbuscar" runat="server">
                <asp:TextBox ID="txt_buscar" runat="server" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txt_buscar" ValidationGroup="buscar"
                    Display="Dynamic" ErrorMessage="<%$ Resources:res_mensajes, textoObligatorio %>" />
                <controles:BotonImagen ID="btn_buscar" runat="server" CssClass="boton" ValidationGroup="buscar" ImageUrl="~/images/login_samm.aspx?k=0"
                    AlternateText="<%$ Resources:res_etiquetas, buscar %>" ToolTip="<%$ Resources:res_etiquetas, buscar %>" />
                <asp:GridView ID="grid" runat="server" AutoGenerateColumns="false" ShowHeader="false" EmptyDataText="<%$ Resources:res_mensajes, sinResultados %>">
                    <Columns>
                        <asp:HyperLinkField DataNavigateUrlFields="valorancore" DataTextField="valorancore" Target="ifrContenido" />
                        <asp:BoundField DataField="textobuscar" />
                    </Columns>
                </asp:GridView>
            </div>
            <div id="divPagina" runat="server">
                <asp:LinkButton ID="hpk_manual" runat="server" CausesValidation="false" Text="<%$ Resources:res_ayuda, manual %>" /><br />
                <asp:LinkButton ID="hpy_capacitacion" runat="server" CausesValidation="false" Text="<%$ Resources:res_ayuda, capacitacion %>" /><br />
                <asp:LinkButton ID="lnk_versiones" runat="server" CausesValidation="false" Text="<%$ Resources:res_ayuda, versiones %>" /><br />
                <asp:HyperLink ID="hpr_recursos" runat="server" NavigateUrl="http://soporte.example/posv/recursos.aspx" Target="ifrContenido" Text="<%$ Resources:res_ayuda, recursos %>" />
            </div>
        </td>
        <td class="detalle">
            <div id="frmContenido" runat="server">
                <iframe id="ifrContenido" runat="server" name="ifrContenido" class="ifrAyuda"></iframe>
            </div>
        </td>
    </tr></table>
</asp:Content>
