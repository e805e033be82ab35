<%@ Page Language="C#" AutoEventWireup="false" Inherits="samm_mobile.mob_app_rep_2" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title><asp:Literal runat="server" Text="<%$ Resources:res_etiquetas_mobile, txt_paso2 %>" /></title>
    <meta name="viewport" content="width=device-width, initial-scale=1" />
    <link href="../../estilos/samm.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
        <asp:HyperLink ID="HyperLink2" runat="server" NavigateUrl="~/default.aspx" />
        <asp:HyperLink ID="HyperLink1" runat="server" />
        <asp:Label ID="lbl_firmar" runat="server" />
        <h3><asp:Label ID="lbl_paso2" runat="server" /></h3>
        <asp:Label ID="lbl_otT" runat="server" /> <asp:Label ID="lblOT" runat="server" /><br />
        <asp:Label ID="lbl_clienteT" runat="server" /> <asp:Label ID="lblCliente" runat="server" />
        <asp:GridView ID="grvTiempos" runat="server" AutoGenerateColumns="false">
            <Columns>
                <asp:BoundField DataField="desde_fh" HeaderText="res_etiquetas_mobile,inicio" DataFormatString="{0:dd/MM/yyyy HH:mm}" />
                <asp:TemplateField HeaderText="res_etiquetas_mobile,fin">
                    <ItemTemplate>
                        <asp:TextBox ID="txtCantidad" runat="server" Text='<%# Eval("hasta_h") %>' Columns="5" MaxLength="5" />
                        <asp:RegularExpressionValidator runat="server" ControlToValidate="txtCantidad" ValidationExpression="([01]?\d|2[0-3]):[0-5]\d"
                            Display="Dynamic" Text="<%$ Resources:res_etiquetas_mobile, horaNoValida %>" />
                    </ItemTemplate>
                </asp:TemplateField>
                <asp:BoundField DataField="cat_catalogo.actividad_catalogo.actividad" HeaderText="res_etiquetas_mobile,actividad" />
                <asp:BoundField DataField="seg_usuario_nombre" HeaderText="res_etiquetas_mobile,tecnico" />
            </Columns>
        </asp:GridView>
        <asp:Button ID="btnAceptar" runat="server" />
        <asp:Label ID="lbl_mensaje" runat="server" />
    </form>
</body>
</html>
