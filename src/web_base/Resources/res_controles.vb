Namespace Resources

    ''' <summary>Textos del recurso global App_GlobalResources/res_controles.resx.</summary>
    Friend Class res_controles

        ''' <summary>
        ''' Read again from the global resource file on every access, so the text follows the UI
        ''' culture of the current thread; nothing is cached here.
        ''' </summary>
        Public Shared ReadOnly Property eliminar As String
            Get
                ' A lookup that yields Nothing stays Nothing through CStr rather than becoming an
                ' empty string.
                Return CStr(HttpContext.GetGlobalResourceObject("res_controles", "eliminar"))
            End Get
        End Property

        Public Shared ReadOnly Property seleccioneLista As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_controles", "seleccioneLista"))
            End Get
        End Property

        Public Shared ReadOnly Property desde As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_controles", "desde"))
            End Get
        End Property

        ''' <summary>
        ''' The key literal, not the property name, decides which entry is read.
        ''' </summary>
        Public Shared ReadOnly Property a As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_controles", "a"))
            End Get
        End Property

    End Class

End Namespace
