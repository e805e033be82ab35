<%@ Page Language="C#" AutoEventWireup="false" EnableEventValidation="false" Inherits="samm_web.forms_general_componente" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <link href="~/estilos/samm.css" rel="stylesheet" type="text/css" />
    <script type="text/javascript" src="../../js/Documento/Documentos.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="scm_general" runat="server" />
        <uc:popup ID="popupComponente" runat="server" />
        <asp:PlaceHolder ID="plh_tab" runat="server" />
    </form>
</body>
</html>
