' Exposes the hdd_popup hidden field's client ID and value through override accessors, and on Init
' sets the script manager's async postback timeout from the configured httpRuntime execution
' timeout.
Imports System.Web.UI
Imports System.Configuration
Imports System.Web.Configuration
Partial Public Class master_mas_FormularioSinGrilla
    Inherits MasterPage


    Public Overrides Function s_clientHiddenPOPUP() As String

        Return Me.hdd_popup.ClientID

    End Function

    Public Overrides Function f_hdd_HiddenPOPUP() As String

        Return Me.hdd_popup.Value

    End Function

    Public Overrides Sub s_establecerHiddenPOPUP(ByVal p_str_value As String)

        Me.hdd_popup.Value = p_str_value

    End Sub

    Protected Sub Page_Init1(sender As Object, e As EventArgs) Handles Me.Init

        Dim httpRuntime As HttpRuntimeSection
        ' Stays 0 when the httpRuntime section is missing, so the timeout is then left unchanged.
        Dim nr_timeoutScript As Integer = Nothing

        'Recoger el timeout del Web.config.
        httpRuntime = CType(ConfigurationManager.GetSection("system.web/httpRuntime"), HttpRuntimeSection)
        If Not httpRuntime Is Nothing Then
            nr_timeoutScript = CInt(httpRuntime.ExecutionTimeout.TotalSeconds) 'Cantidad de segundos.
        End If

        ' A zero result keeps the script manager's own timeout; an executionTimeout of 110 seconds
        ' gives AsyncPostBackTimeout 110.
        If nr_timeoutScript > 0 Then
            Me.scm_general.AsyncPostBackTimeout = nr_timeoutScript
        End If

    End Sub

    Protected Sub Page_Load1(sender As Object, e As EventArgs) Handles Me.Load

        If Not IsPostBack Then

        End If

    End Sub

End Class
