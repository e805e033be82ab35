Namespace samm_datos

    ''' <summary>Tercero (cliente o proveedor). (tabla ter_tercero)</summary>
    <Serializable>
    Public Class ter_tercero
        Inherits RegistroBD

        Public Property a_str_tercero As String
        ''' <summary>
        ''' As a Boolean, it reads False until it is set.
        ''' </summary>
        Public Property a_bol_esProveedor As Boolean

        ''' <summary>
        ''' Both constructors give the base the table name "ter_tercero", and only this one also
        ''' passes a record id.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("ter_tercero", p_int_id, p_int_usuario)
        End Sub

        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("ter_tercero", p_int_usuario)
        End Sub

    End Class

End Namespace
