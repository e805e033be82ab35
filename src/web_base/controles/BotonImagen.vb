Namespace controles

    ''' <summary>Botón de imagen de las páginas y los controles (una ImageButton).</summary>
    Public Class BotonImagen
        Inherits ImageButton
    End Class

End Namespace
