<%@ Page Language="C#" AutoEventWireup="true" MasterPageFile="~/master/master/mas_grillaFormularioHorizontal.master" Inherits="obtetor.forms_seg_documento" %>
<asp:Content ContentPlaceHolderID="cph_grilla" runat="server">
    <uc:grilla ID="griPrincipal" runat="server" />
</asp:Content>
<asp:Content ContentPlaceHolderID="cph_general" runat="server">
    <asp:PlaceHolder ID="phd_formulario" runat="server" />
</asp:Content>
