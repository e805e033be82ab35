Namespace samm_datos

    ''' <summary>Registro de la tabla doc_estadoTipoDocumento.</summary>
    <Serializable>
    Public Class doc_estadoTipoDocumento
        Inherits RegistroBD

        ''' <summary>
        ''' Short code of the state. The read-only alias below exposes this same value.
        ''' </summary>
        Public Property a_str_codigo As String
        Public Property a_str_estadoTipoDocumento As String

        ''' <summary>Código del estado (NUE, APR, CER, CAN).</summary>
        Public ReadOnly Property a_str_estadoTipoDocumento_codigo As String
            Get
                ' Has no setter and returns a_str_codigo, so writes must go through a_str_codigo
                ' and the two always match.
                Return a_str_codigo
            End Get
        End Property

        ''' <summary>
        ''' Passes the table name doc_estadoTipoDocumento, the row id and the acting user to the
        ''' base constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("doc_estadoTipoDocumento", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("doc_estadoTipoDocumento", p_int_usuario)
        End Sub

    End Class

End Namespace
