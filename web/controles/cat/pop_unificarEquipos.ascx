<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_cat_pop_unificarEquipos" %>
<%@ Register Src="~/controles/general/unificar.ascx" TagPrefix="uc" TagName="unificar" %>
<uc:unificar ID="uni_unificar" runat="server" />
