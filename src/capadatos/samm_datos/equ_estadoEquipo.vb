Namespace samm_datos

    ''' <summary>Estado de un equipo. (tabla equ_estadoEquipo)</summary>
    <Serializable>
    Public Class equ_estadoEquipo
        Inherits RegistroBD

        ''' <summary>
        ''' Name of the state.
        ''' </summary>
        Public Property a_str_estadoEquipo As String

        ''' <summary>
        ''' This is the only constructor, so every instance must be built with a row id.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("equ_estadoEquipo", p_int_id, p_int_usuario)
        End Sub

    End Class

End Namespace
