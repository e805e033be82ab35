<%@ Page Language="C#" AutoEventWireup="false" Inherits="samm_web.servicios_img_rdrmnu" %>
<!DOCTYPE html>
<html>
<body>
    <form id="form1" runat="server"></form>
</body>
</html>
