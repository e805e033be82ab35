<%@ Page Language="C#" AutoEventWireup="false" Inherits="samm_mobile.mob_app_sols" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas_mobile, solicitudes %>" /></title>
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <link href="../../estilos/samm.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
        <asp:HyperLink ID="HyperLink1" runat="server" NavigateUrl="~/default.aspx" />
        <asp:CheckBox ID="chb_verTodas" runat="server" AutoPostBack="true" />
        <asp:GridView ID="grvSolicitudes" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="10">
            <Columns>
                <asp:TemplateField HeaderText="<%$ Resources:res_etiquetas_mobile, solicitud %>">
                    <ItemTemplate><%# Eval("prefijo") %> - <%# Eval("numero") %></ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="prefijo_OT" HeaderText="<%$ Resources:res_etiquetas_mobile, ot_Abreviado %>" />
                <asp:BoundField DataField="Cliente" HeaderText="<%$ Resources:res_etiquetas_mobile, ter_tercero_tercero_cliente %>" />
                <asp:BoundField DataField="Equipo" HeaderText="<%$ Resources:res_etiquetas_mobile, equipo %>" />
            </Columns>
        </asp:GridView>
    </form>
</body>
</html>
