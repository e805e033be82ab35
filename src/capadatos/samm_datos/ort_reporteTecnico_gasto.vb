Namespace samm_datos

    ''' <summary>Gasto reportado en un reporte técnico. (tabla ort_reporteTecnico_gasto)</summary>
    <Serializable>
    Public Class ort_reporteTecnico_gasto
        Inherits RegistroBD

        Public Property a_int_id_reporteTecnico As Integer
        Public Property a_int_id_catalogo As Integer
        ''' <summary>
        ''' Quantity and value are stored apart, and no line total is computed here.
        ''' </summary>
        Public Property a_dbl_cantidad As Double
        Public Property a_dbl_valor As Double

        ''' <summary>
        ''' Passes the table name ort_reporteTecnico_gasto, the row id and the acting user to the
        ''' base constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico_gasto", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the acting user, with no row id.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("ort_reporteTecnico_gasto", p_int_usuario)
        End Sub

    End Class

End Namespace
