Namespace samm_datos

    ''' <summary>
    ''' Documento de salida (tipo 6) de la tabla doc_documento, con los campos de su formulario
    ''' (controles/seg/doc/documento_salida.ascx); la consulta lista los de su tipo.
    ''' </summary>
    <Serializable>
    Public Class doc_documento_salida
        Inherits doc_documento

        ''' <summary>
        ''' Form fields of the exit document, added to those that doc_documento already has.
        ''' </summary>
        Public Property a_str_documento_salida As String
        Public Property a_str_telefonoEntrega As String
        Public Property a_str_direccionEntrega As String
        Public Property a_str_asunto As String
        Public Property a_str_solicitante As String
        Public Property a_int_id_usuario_recibe As Integer
        Public Property a_int_id_tercero_transportador As Integer
        Public Property a_str_documento_codigo As String
        ''' <summary>
        ''' This class only stores the amounts. No member here derives subtotal, iva, total or
        ''' rentabilidad from the others, so any caller that changes one has to keep the rest
        ''' consistent.
        ''' </summary>
        Public Property a_dbl_subtotal As Double
        Public Property a_dbl_descuento As Double
        Public Property a_dbl_iva As Double
        Public Property a_dbl_total As Double
        Public Property a_dbl_costo As Double
        Public Property a_dbl_rentabilidad As Double
        ''' <summary>
        ''' A date that is never assigned stays at Date.MinValue, the default for a Visual Basic
        ''' Date, so an empty date and that value look the same here.
        ''' </summary>
        Public Property a_dat_fecha_fh As Date
        Public Property a_dat_fechaSugerida_fh As Date
        Public Property a_dat_fechaCierre_ff As Date
        Public Property a_dat_fechaLimite_fh As Date
        ''' <summary>
        ''' These ids read 0 until they are assigned, which is how an empty reference looks to
        ''' callers.
        ''' </summary>
        Public Property a_int_id_subtipoDocumento As Integer
        Public Property a_int_id_prioridadDocumento As Integer
        Public Property a_int_id_moneda As Integer
        Public Property a_int_id_motivoestado As Integer
        ''' <summary>
        ''' Storage for the source document. The a_int_id_documento property below reads and writes
        ''' this same value.
        ''' </summary>
        Public Property a_int_id_documentoFuente As Integer

        ''' <summary>Documento origen (lista bus_documento del formulario): se guarda en id_documentoFuente.</summary>
        Public Property a_int_id_documento As Integer
            Get
                ' Has no field of its own and returns the source-document id, so both names always
                ' give the same number.
                Return a_int_id_documentoFuente
            End Get
            Set(ByVal value As Integer)
                ' Setting either name changes both. After a_int_id_documento = 42 is set,
                ' a_int_id_documentoFuente also reads 42.
                a_int_id_documentoFuente = value
            End Set
        End Property

        ''' <summary>
        ''' Hands the id and the user to the doc_documento constructor unchanged. This class passes
        ''' no table name of its own.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New(p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' Takes only the user, which also goes straight to the doc_documento constructor.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New(p_int_usuario)
        End Sub

        Public Shared Function f_dttdoc_documento_salidas(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
            ' Queries under the name doc_documento_salida. All four arguments are required here,
            ' unlike sibling classes where order, columns and company are optional.
            Return f_dtt_consultar("doc_documento_salida", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
