Namespace Resources

    ''' <summary>Textos del recurso global App_GlobalResources/res_etiquetas_ort.resx.</summary>
    Friend Class res_etiquetas_ort

        ''' <summary>
        ''' Reads key pop_registrarParametros under the current UI culture on each access; a missing
        ''' entry comes back through CStr as Nothing.
        ''' </summary>
        Public Shared ReadOnly Property pop_registrarParametros As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_etiquetas_ort", "pop_registrarParametros"))
            End Get
        End Property

    End Class

End Namespace
