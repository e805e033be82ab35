<%@ Page Language="C#" AutoEventWireup="false" Inherits="exportarReporte" %>
<%@ Register Src="~/controles/rep/reportView.ascx" TagPrefix="uc" TagName="reportView" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <link href="~/estilos/samm.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="scm_general" runat="server" />
        <uc:reportView ID="ReportView1" runat="server" />
    </form>
</body>
</html>
