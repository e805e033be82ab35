Namespace Resources

    ''' <summary>Mensajes del recurso global App_GlobalResources/res_mensajes.resx.</summary>
    Friend Class res_mensajes

        ''' <summary>
        ''' Message text is resolved on every read, so it follows the UI culture current at that
        ''' moment.
        ''' </summary>
        Public Shared ReadOnly Property errorGuardar As String
            Get
                ' CStr passes a Nothing lookup result through unchanged, so a missing entry yields
                ' Nothing rather than empty text.
                Return CStr(HttpContext.GetGlobalResourceObject("res_mensajes", "errorGuardar"))
            End Get
        End Property

        Public Shared ReadOnly Property confirmarEliminacion As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_mensajes", "confirmarEliminacion"))
            End Get
        End Property

        ''' <summary>
        ''' Only the key literal links this property to the resx entry; renaming the property leaves
        ''' the lookup as it is.
        ''' </summary>
        Public Shared ReadOnly Property camposObligatorios As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_mensajes", "camposObligatorios"))
            End Get
        End Property

        Public Shared ReadOnly Property actualizacionSatisfactoria As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_mensajes", "actualizacionSatisfactoria"))
            End Get
        End Property

        ''' <summary>
        ''' Same pattern: one uncached lookup per read.
        ''' </summary>
        Public Shared ReadOnly Property horometroInvalido As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_mensajes", "horometroInvalido"))
            End Get
        End Property

    End Class

End Namespace
