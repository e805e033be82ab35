Namespace Resources

    ''' <summary>Títulos de las páginas del recurso global App_GlobalResources/res_tituloPagina.resx.</summary>
    Friend Class res_tituloPagina

        Public Shared ReadOnly Property ayuda As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_tituloPagina", "ayuda"))
            End Get
        End Property

    End Class

End Namespace
