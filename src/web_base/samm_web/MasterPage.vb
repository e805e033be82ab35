Namespace samm_web

    ''' <summary>
    ''' Base de las páginas maestras: da a las páginas de contenido el campo oculto hdd_popup de la
    ''' maestra (su id en el cliente, su valor). Las maestras que lo declaran lo sobrescriben; sin él
    ''' (mas_materialize) no hay valor.
    ''' </summary>
    Public Class MasterPage
        Inherits System.Web.UI.MasterPage

        Private ReadOnly Property a_hdd_popup As HiddenField
            Get
                Return TryCast(FindControl("hdd_popup"), HiddenField)
            End Get
        End Property

        ''' <summary>Id en el cliente del campo oculto hdd_popup; "" si la maestra no lo tiene.</summary>
        Public Overridable Function s_clientHiddenPOPUP() As String
            Return If(a_hdd_popup Is Nothing, "", a_hdd_popup.ClientID)
        End Function

        ''' <summary>Valor del campo oculto hdd_popup; "" si la maestra no lo tiene.</summary>
        Public Overridable Function f_hdd_HiddenPOPUP() As String
            Return If(a_hdd_popup Is Nothing, "", a_hdd_popup.Value)
        End Function

        ''' <summary>Da valor al campo oculto hdd_popup, si la maestra lo tiene.</summary>
        Public Overridable Sub s_establecerHiddenPOPUP(ByVal p_str_value As String)
            If a_hdd_popup IsNot Nothing Then a_hdd_popup.Value = p_str_value
        End Sub

    End Class

End Namespace
