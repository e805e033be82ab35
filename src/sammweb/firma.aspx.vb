Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Profile
Imports System.Web.Security
Imports System.Web.SessionState
Imports System.Web.Configuration

Partial Class forms_general_firma
    Inherits System.Web.UI.Page
End Class
