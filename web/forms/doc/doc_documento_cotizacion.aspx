<%@ Page Language="C#" AutoEventWireup="false" MasterPageFile="~/master/master/mas_grillaFormularioVertical.master" Inherits="samm_web.frm_doc_documento_cotizacion" %>
<asp:Content ContentPlaceHolderID="cph_tituloPagina" runat="server">
    <asp:Label ID="lbl_tituloPagina" runat="server" />
</asp:Content>
<asp:Content ContentPlaceHolderID="cph_botones" runat="server">
    <controles:BotonImagen ID="imbNuevo" runat="server" CssClass="boton" ImageUrl="~/images/botones/nuevo.gif" ToolTip="<%$ Resources:res_controles, nuevo %>" AlternateText="<%$ Resources:res_controles, nuevo %>" />
    <controles:BotonImagen ID="imbDuplicar" runat="server" CssClass="boton" ImageUrl="~/images/botones/duplicar.gif" AlternateText="<%$ Resources:res_controles, duplicar %>" />
    <controles:BotonImagen ID="imbBuscar" runat="server" CssClass="boton" ImageUrl="~/images/botones/buscar.gif" ToolTip="<%$ Resources:res_controles, buscar %>" AlternateText="<%$ Resources:res_controles, buscar %>" />
    <controles:BotonImagen ID="imbEliminar" runat="server" CssClass="boton" ImageUrl="~/images/botones/eliminar.gif" ToolTip="<%$ Resources:res_controles, eliminar %>" AlternateText="<%$ Resources:res_controles, eliminar %>" />
    <controles:BotonImagen ID="imbImprimir" runat="server" CssClass="boton" ImageUrl="~/images/botones/imprimir.gif" ToolTip="<%$ Resources:res_controles, imprimir %>" AlternateText="<%$ Resources:res_controles, imprimir %>" />
    <controles:BotonImagen ID="imbColumnas" runat="server" CssClass="boton" ImageUrl="~/images/botones/columnas.gif" ToolTip="<%$ Resources:res_controles, columnas %>" AlternateText="<%$ Resources:res_controles, columnas %>" />
    <controles:BotonImagen ID="imbCompartir" runat="server" CssClass="boton" ImageUrl="~/images/botones/compartir.gif" ToolTip="<%$ Resources:res_controles, compartir %>" AlternateText="<%$ Resources:res_controles, compartir %>" />
    <controles:BotonImagen ID="imbExportar" runat="server" CssClass="boton" ImageUrl="~/images/botones/exportar.gif" ToolTip="<%$ Resources:res_controles, exportar %>" AlternateText="<%$ Resources:res_controles, exportar %>" />
    <controles:BotonImagen ID="imbGirar" runat="server" CssClass="boton" ToolTip="<%$ Resources:res_controles, girar %>" AlternateText="<%$ Resources:res_controles, girar %>" />
    <controles:BotonImagen ID="imbAyuda" runat="server" CssClass="boton" ImageUrl="~/images/botones/ayuda.gif" ToolTip="<%$ Resources:res_controles, ayuda %>" AlternateText="<%$ Resources:res_controles, ayuda %>" />
</asp:Content>
<asp:Content ContentPlaceHolderID="cph_barraHerramientas" runat="server">
    <uc:barraHerramientas ID="barraHerramientas" runat="server" />
    <uc:popup ID="popupInterno" runat="server" />
</asp:Content>
<asp:Content ContentPlaceHolderID="cph_grilla" runat="server">
    <uc:grilla ID="griPrincipal" runat="server" OnSeleccionar="s_seleccionarItemGrilla" />
    <asp:LinkButton ID="lnk_nuevoDoc" runat="server" />
</asp:Content>
<asp:Content ContentPlaceHolderID="cph_informacionMovil" runat="server">
    <uc:informacionMovil ID="InformacionMovil" runat="server" />
</asp:Content>
<asp:Content ContentPlaceHolderID="cph_informacion" runat="server">
    <uc:informacion ID="infPrincipal" runat="server" />
</asp:Content>
<asp:Content ContentPlaceHolderID="cph_general" runat="server">
    <uc:tabs ID="Tabs" runat="server" OnMostrarTab="s_mostrarTab" />
</asp:Content>
