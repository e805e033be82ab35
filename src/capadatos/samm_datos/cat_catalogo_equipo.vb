Namespace samm_datos

    ''' <summary>Catálogo de equipo (si maneja horómetro). (tabla cat_catalogo)</summary>
    <Serializable>
    Public Class cat_catalogo_equipo
        Inherits RegistroBD

        ''' <summary>
        ''' Mapped to manejaHorometro. f_strActualizar writes it with every other mapped property,
        ''' so a value not loaded first is saved as False.
        ''' </summary>
        Public Property a_bol_manejaHorometro As Boolean

        ''' <summary>
        ''' Uses table cat_catalogo, which other classes here also use. Only the columns that its
        ''' properties name, plus id and active, are read or written.
        ''' </summary>
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
            MyBase.New("cat_catalogo", p_int_id, p_int_usuario)
        End Sub

        ''' <summary>
        ''' For inserting; f_strInsertar fills fechaCreacion, id_usuario_creo and id_empresa if the
        ''' table has them.
        ''' </summary>
        Public Sub New(ByVal p_int_usuario As Integer)
            MyBase.New("cat_catalogo", p_int_usuario)
        End Sub

        ''' <summary>
        ''' The record uses cat_catalogo, but the listing reads view_cat_catalogo_equipo.
        ''' </summary>
        Public Shared Function f_dttcat_catalogo_equipos(ByVal p_str_filtro As String, Optional ByVal p_str_orden As String = "", Optional ByVal p_str_columnas As String = "", Optional ByVal p_str_empresa As String = "") As DataTable
            Return f_dtt_consultar("cat_catalogo_equipo", p_str_filtro, p_str_orden, p_str_columnas, p_str_empresa)
        End Function

    End Class

End Namespace
