Namespace samm_datos

    ''' <summary>Registro de la tabla seg_cargo.</summary>
    <Serializable>
    Public Class seg_cargo
        Inherits RegistroBD

        ''' <summary>
        ''' Reads False until it is set.
        ''' </summary>
        Public Property a_bol_esAdministrativo As Boolean

        ''' <summary>
        ''' Passes the table name seg_cargo, the row id and the acting user to the base constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("seg_cargo", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("seg_cargo", p_int_usuario)
        End Sub

    End Class

End Namespace
