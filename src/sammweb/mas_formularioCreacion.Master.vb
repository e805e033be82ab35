' Backs the base master's overrides with the hdd_popup control, returning its client-side ID,
' reading its current value, and replacing that value.
Partial Public Class mas_formularioNuevo
    Inherits MasterPage
    Public Overrides Function s_clientHiddenPOPUP() As String
        Return hdd_popup.ClientID
    End Function

    Public Overrides Function f_hdd_HiddenPOPUP() As String
        Return hdd_popup.Value
    End Function
    Public Overrides Sub s_establecerHiddenPOPUP(ByVal p_str_value As String)
        hdd_popup.Value = p_str_value
    End Sub
End Class
