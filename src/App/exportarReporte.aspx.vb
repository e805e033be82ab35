Imports System.Web.UI

Partial Public Class exportarReporte
    Inherits System.Web.UI.Page
End Class
