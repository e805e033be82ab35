Namespace Resources

    ''' <summary>Textos del recurso global App_GlobalResources/res_metadata.resx.</summary>
    Friend Class res_metadata

        Public Shared ReadOnly Property cat_subtipocatalogo_subtipocatalogo As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "cat_subtipocatalogo_subtipocatalogo"))
            End Get
        End Property

        Public Shared ReadOnly Property doc_documento_documento As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_documento"))
            End Get
        End Property

        Public Shared ReadOnly Property doc_documento_trm As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "doc_documento_trm"))
            End Get
        End Property

        Public Shared ReadOnly Property dis_evento_evento As String
            Get
                Return CStr(HttpContext.GetGlobalResourceObject("res_metadata", "dis_evento_evento"))
            End Get
        End Property

    End Class

End Namespace
