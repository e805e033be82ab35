<%@ Page Language="C#" AutoEventWireup="false" Inherits="samm_web.images_login_samm" %>
