Namespace samm_datos

    ''' <summary>Traza de un equipo: una lectura de horómetro, su fecha, su ciclo y su origen (documento, reporte, evento...). (tabla equ_trazabilidad)</summary>
    <Serializable>
    Public Class equ_trazabilidad
        Inherits RegistroBD

        ''' <summary>
        ''' Id of the equipment this trace belongs to.
        ''' </summary>
        Public Property a_int_id_equipo As Integer
        Public Property a_int_id_tipoTrazabilidad As Integer
        ''' <summary>
        ''' Date of the trace. It stays at Date.MinValue until it is set.
        ''' </summary>
        Public Property a_dat_fecha_ff As Date
        ''' <summary>
        ''' Horómetro reading recorded with the trace. This class does not copy it into the
        ''' equipment's current reading.
        ''' </summary>
        Public Property a_dbl_horometro As Double
        Public Property a_bol_esSoporte As Boolean
        Public Property a_int_id_sucursal As Integer
        Public Property a_int_id_tercero As Integer
        ''' <summary>
        ''' Origin ids for the trace. Each one reads 0 until it is assigned, so a trace can carry
        ''' any of them or none.
        ''' </summary>
        Public Property a_int_id_documento As Integer
        Public Property a_int_id_reporteTecnico As Integer
        Public Property a_int_id_estadoEquipo As Integer
        ''' <summary>
        ''' Id of the horómetro cycle the reading falls in.
        ''' </summary>
        Public Property a_int_id_cicloHorometro As Integer
        Public Property a_str_observacion As String

        ''' <summary>
        ''' Passes the table name equ_trazabilidad, the row id and the acting user to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("equ_trazabilidad", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("equ_trazabilidad", p_int_usuario)
        End Sub

        Public Shared Function f_dttequ_trazabilidades(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            ' Order, columns and company default to empty strings, so a filter alone is enough.
            Return f_dtt_consultar("equ_trazabilidad", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
