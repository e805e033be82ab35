<%@ Application Language="C#" Inherits="samm_web.Global" %>
