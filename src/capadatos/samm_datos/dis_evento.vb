Namespace samm_datos

    ''' <summary>Evento de la agenda de un equipo. (tabla dis_evento)</summary>
    <Serializable>
    Public Class dis_evento
        Inherits RegistroBD

        ''' <summary>
        ''' Mapped to the column evento.
        ''' </summary>
        Public Property a_str_evento As String
        ''' <summary>
        ''' The column name is taken after the second "_": fechaHoraInicio_ff, which matches
        ''' fechaHoraInicio_ff or fechaHoraInicio.ff. Date.MinValue is saved as NULL.
        ''' </summary>
        Public Property a_dat_fechaHoraInicio_ff As Date
        ''' <summary>
        ''' Mapped to id_equipo. 0 is saved as 0, not NULL.
        ''' </summary>
        Public Property a_int_id_equipo As Integer

        ''' <summary>
        ''' Only loading by id; an id of 0 gives an empty record.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("dis_evento", p_int_id, p_int_usuario)
        End Sub

    End Class

End Namespace
