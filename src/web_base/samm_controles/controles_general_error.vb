Namespace samm_controles

    ''' <summary>
    ''' Cuadro de error de las páginas maestras (controles/general/error.ascx): muestra el error de una
    ''' devolución asíncrona (UpdatePanel) en la página; su lógica es de cliente.
    ''' </summary>
    Public Class controles_general_error
        Inherits UserControl
    End Class

End Namespace
