''' <summary>
''' Base de las clases de datos de capadatos.samm_datos: un registro de una tabla.
''' Cada propiedad a_&lt;tipo&gt;_&lt;columna&gt; de la clase hija es una columna de la tabla (un "." del
''' nombre de la columna se escribe "_"). Cada escritura guarda las columnas de auditoría
''' fechaCreacion, id_usuario_creo, fechaModificacion, id_usuario_modifico y active.
''' </summary>
<Serializable>
Public MustInherit Class RegistroBD

    Private Shared ReadOnly m_dic_columnas As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly m_str_tabla As String
    Protected ReadOnly m_int_usuario As Integer

    Public Property a_int_id As Integer
    Public Property a_bol_active As Boolean = True

    ''' <summary>Registro nuevo, que guardará el usuario dado.</summary>
    Protected Sub New(ByVal p_str_tabla As String, ByVal p_int_usuario As Integer)
        m_str_tabla = p_str_tabla
        m_int_usuario = p_int_usuario
    End Sub

    ''' <summary>Carga el registro de id dado (0 o menos: registro nuevo).</summary>
    Protected Sub New(ByVal p_str_tabla As String, ByVal p_int_id As Integer, ByVal p_int_usuario As Integer)
        Me.New(p_str_tabla, p_int_usuario)
        If p_int_id <= 0 Then Return
        Dim l_dtt As DataTable = ConexionBD.f_dtt_consultar("select * from [" & m_str_tabla & "] where id=@p0", p_int_id)
        If l_dtt.Rows.Count = 0 Then Return
        For Each l_pro As PropertyInfo In f_arr_propiedades()
            Dim l_str_columna As String = f_str_columna(l_pro, l_dtt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
            If l_str_columna IsNot Nothing AndAlso Not IsDBNull(l_dtt.Rows(0)(l_str_columna)) Then
                l_pro.SetValue(Me, CTypeDynamic(l_dtt.Rows(0)(l_str_columna), l_pro.PropertyType), Nothing)
            End If
        Next
    End Sub

    Private Function f_arr_propiedades() As IEnumerable(Of PropertyInfo)
        Return Me.GetType().GetProperties().Where(Function(p) p.Name.StartsWith("a_") AndAlso p.CanWrite AndAlso p.GetIndexParameters().Length = 0)
    End Function

    ''' <summary>Columna de la propiedad a_&lt;tipo&gt;_&lt;columna&gt; entre las dadas, o Nothing.</summary>
    Private Shared Function f_str_columna(ByVal p_pro As PropertyInfo, ByVal p_arr_columnas As IEnumerable(Of String)) As String
        Dim l_str_nombre As String = p_pro.Name.Substring(p_pro.Name.IndexOf("_"c, 2) + 1)
        Return p_arr_columnas.FirstOrDefault(Function(c) String.Equals(c.Replace("."c, "_"c), l_str_nombre, StringComparison.OrdinalIgnoreCase))
    End Function

    Private Function f_arr_columnasTabla() As String()
        SyncLock m_dic_columnas
            If Not m_dic_columnas.ContainsKey(m_str_tabla) Then
                m_dic_columnas(m_str_tabla) = ConexionBD.f_dtt_consultar("select * from [" & m_str_tabla & "] where 1=0").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray()
            End If
            Return m_dic_columnas(m_str_tabla)
        End SyncLock
    End Function

    ''' <summary>Columnas de la tabla y sus valores: las propiedades, más los valores dados.</summary>
    Private Function f_dic_valores(ByVal p_dic_extra As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        Dim l_arr_columnas As String() = f_arr_columnasTabla()
        Dim l_dic As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For Each l_pro As PropertyInfo In f_arr_propiedades()
            Dim l_str_columna As String = f_str_columna(l_pro, l_arr_columnas)
            If l_str_columna Is Nothing OrElse l_str_columna.Equals("id", StringComparison.OrdinalIgnoreCase) Then Continue For
            Dim l_obj As Object = l_pro.GetValue(Me, Nothing)
            If TypeOf l_obj Is Date AndAlso CDate(l_obj) = Date.MinValue Then l_obj = Nothing
            l_dic(l_str_columna) = l_obj
        Next
        For Each l_par As KeyValuePair(Of String, Object) In p_dic_extra
            If l_arr_columnas.Contains(l_par.Key, StringComparer.OrdinalIgnoreCase) Then l_dic(l_par.Key) = l_par.Value
        Next
        Return l_dic
    End Function

    ''' <summary>Inserta el registro; deja su id en a_int_id. Devuelve "" o el texto del error.</summary>
    Public Function f_strInsertar(ByVal p_str_licencia As String, ByVal p_str_empresa As String, ByVal p_tra As DbTransaction) As String
        Try
            Dim l_dic As Dictionary(Of String, Object) = f_dic_valores(New Dictionary(Of String, Object) From {
                {"fechaCreacion", Date.Now}, {"id_usuario_creo", m_int_usuario}, {"id_empresa", If(p_str_empresa = "", Nothing, p_str_empresa)}})
            Dim l_arr_columnas As String() = l_dic.Keys.ToArray()
            Dim l_str_sql As String = "insert into [" & m_str_tabla & "] (" & String.Join(",", l_arr_columnas.Select(Function(c) "[" & c & "]")) &
                ") values (" & String.Join(",", l_arr_columnas.Select(Function(c, i) "@p" & i)) & "); select scope_identity()"
            a_int_id = CInt(ConexionBD.f_obj_ejecutar(p_tra, l_str_sql, l_dic.Values.ToArray()))
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>Guarda los valores del registro. Devuelve "" o el texto del error.</summary>
    Public Function f_strActualizar(ByVal p_tra As DbTransaction) As String
        Return f_str_guardar(p_tra, f_dic_valores(f_dic_modificacion()))
    End Function

    ''' <summary>Guarda solo el estado activo (a_bol_active) del registro. Devuelve "" o el texto del error.</summary>
    Public Function f_strActivar(ByVal p_tra As DbTransaction) As String
        Dim l_dic As Dictionary(Of String, Object) = f_dic_modificacion()
        l_dic("active") = a_bol_active
        Return f_str_guardar(p_tra, l_dic)
    End Function

    Private Function f_dic_modificacion() As Dictionary(Of String, Object)
        Return New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {{"fechaModificacion", Date.Now}, {"id_usuario_modifico", m_int_usuario}}
    End Function

    Private Function f_str_guardar(ByVal p_tra As DbTransaction, ByVal p_dic As Dictionary(Of String, Object)) As String
        Try
            Dim l_arr_columnas As String() = p_dic.Keys.ToArray()
            Dim l_str_sql As String = "update [" & m_str_tabla & "] set " &
                String.Join(",", l_arr_columnas.Select(Function(c, i) "[" & c & "]=@p" & i)) & " where id=@p" & l_arr_columnas.Length
            ConexionBD.f_obj_ejecutar(p_tra, l_str_sql, p_dic.Values.Concat({CObj(a_int_id)}).ToArray())
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Consulta la vista view_&lt;tabla&gt;: columnas (todas si ""), filtro y orden tal como vienen, y
    ''' solo las filas de la empresa dada, si no es "".
    ''' </summary>
    Protected Shared Function f_dtt_consultar(ByVal p_str_tabla As String, ByVal p_str_filtro As String, ByVal p_str_orden As String,
                                              ByVal p_str_columnas As String, ByVal p_str_empresa As String) As DataTable
        Dim l_lst_condiciones As New List(Of String)
        If Not String.IsNullOrEmpty(p_str_filtro) AndAlso p_str_filtro.Trim() <> "" Then l_lst_condiciones.Add("(" & p_str_filtro & ")")
        If Not String.IsNullOrEmpty(p_str_empresa) Then l_lst_condiciones.Add("id_empresa=@p0")
        Dim l_str_sql As String = "select " & If(String.IsNullOrEmpty(p_str_columnas) OrElse p_str_columnas.Trim() = "", "*", p_str_columnas) &
            " from [view_" & p_str_tabla & "]" &
            If(l_lst_condiciones.Count > 0, " where " & String.Join(" and ", l_lst_condiciones), "") &
            If(String.IsNullOrEmpty(p_str_orden), "", " order by " & p_str_orden)
        Return ConexionBD.f_dtt_consultar(l_str_sql, If(String.IsNullOrEmpty(p_str_empresa), New Object() {}, New Object() {p_str_empresa}))
    End Function

End Class
