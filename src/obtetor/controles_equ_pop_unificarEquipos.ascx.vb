' Parses the incoming parameter as an integer origin id and rebinds the uni_unificar control with
' it.
Partial Class controles_equ_pop_unificarEquipos
    Inherits Componente

#Region "Metodos Heredados"

    Public Overrides Sub s_establecerParametro(ByVal p_str As String)
        MyBase.s_establecerParametro(p_str)
        ' Integer.Parse throws on empty or non-numeric text; the id is set before s_enlazar runs.
        uni_unificar.a_int_idOrigen = Integer.Parse(p_str)
        uni_unificar.s_enlazar()
    End Sub

#End Region

End Class
