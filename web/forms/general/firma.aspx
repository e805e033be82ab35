<%@ Page Language="C#" AutoEventWireup="false" Inherits="samm_web.forms_general_firma" %>
<%@ Register Src="~/controles/general/Firma.ascx" TagPrefix="uc" TagName="Firma" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <link href="~/estilos/samm.css" rel="stylesheet" type="text/css" />
</head>
<body>
    <form id="form1" runat="server">
        <uc:Firma ID="Firma1" runat="server" />
    </form>
</body>
</html>
