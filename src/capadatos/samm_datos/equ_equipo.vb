Namespace samm_datos

    ''' <summary>Equipo: su catálogo, su tercero de servicio, su estado y su último horómetro. (tabla equ_equipo)</summary>
    <Serializable>
    Public Class equ_equipo
        Inherits RegistroBD

        ''' <summary>
        ''' Columns of the equipment row, each mapped to a typed property.
        ''' </summary>
        Public Property a_str_equipo As String
        Public Property a_int_id_catalogo_equipo As Integer
        Public Property a_int_id_tercero_servicio As Integer
        Public Property a_int_id_estadoEquipo As Integer
        ''' <summary>
        ''' The current horómetro reading is paired with the date of the last reading. This class
        ''' does not update either one when the other changes.
        ''' </summary>
        Public Property a_dbl_horometroActual As Double
        Public Property a_dat_ultimaLectura_fh As Date
        ''' <summary>
        ''' A further equipment id held as a column, separate from the record id that the
        ''' constructor receives.
        ''' </summary>
        Public Property a_int_id_equipo As Integer
        Public Property a_str_equipo_serial As String
        Public Property a_int_id_sucursal As Integer
        ''' <summary>
        ''' Ids read 0 until they are assigned.
        ''' </summary>
        Public Property a_int_id_tercero As Integer

        ''' <summary>
        ''' Passes the table name equ_equipo, the row id and the acting user to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("equ_equipo", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("equ_equipo", p_int_usuario)
        End Sub

        Public Shared Function f_dttequ_equipos(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            ' Order, columns and company default to empty strings, so a filter alone is enough.
            Return f_dtt_consultar("equ_equipo", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
