Namespace controles

    ''' <summary>Caja de texto de varias líneas; Texto es su contenido.</summary>
    Public Class TextoMultilinea
        Inherits TextBox

        Public Sub New()
            TextMode = TextBoxMode.MultiLine
        End Sub

        Public Property Texto As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

    End Class

End Namespace
