<%@ Control Language="C#" AutoEventWireup="false" Inherits="samm_controles.controles_rep_reportView" %>
<asp:Label ID="lbl_mensaje" runat="server" />
<asp:Literal ID="ltl_reporte" runat="server" />
<asp:Image ID="img_firma" runat="server" Visible="false" />
<br />
<asp:HyperLink ID="hyp_exportar" runat="server" Text="PDF" />
