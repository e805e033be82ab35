''' <summary>
''' Conexión a la base de datos: abre la conexión por la fábrica del proveedor que nombra la cadena
''' de conexión "samm" del web.config (providerName), y ejecuta sentencias con valores como
''' parámetros @p0, @p1, ...
''' </summary>
Public Class ConexionBD

    Private Shared ReadOnly Property a_obj_cadena As ConnectionStringSettings
        Get
            Return ConfigurationManager.ConnectionStrings("samm")
        End Get
    End Property

    ''' <summary>Abre una conexión nueva.</summary>
    Public Shared Function f_cnn_abrir() As DbConnection
        Dim l_cnn As DbConnection = DbProviderFactories.GetFactory(a_obj_cadena.ProviderName).CreateConnection()
        l_cnn.ConnectionString = a_obj_cadena.ConnectionString
        l_cnn.Open()
        Return l_cnn
    End Function

    Private Shared Function f_cmd_crear(ByVal p_cnn As DbConnection, ByVal p_str_sql As String, ByVal p_arr_valores() As Object) As DbCommand
        Dim l_cmd As DbCommand = p_cnn.CreateCommand()
        l_cmd.CommandText = p_str_sql
        For l_int As Integer = 0 To p_arr_valores.Length - 1
            Dim l_par As DbParameter = l_cmd.CreateParameter()
            l_par.ParameterName = "@p" & l_int
            l_par.Value = If(p_arr_valores(l_int), DBNull.Value)
            l_cmd.Parameters.Add(l_par)
        Next
        Return l_cmd
    End Function

    ''' <summary>Ejecuta una consulta y devuelve sus filas.</summary>
    Public Shared Function f_dtt_consultar(ByVal p_str_sql As String, ByVal ParamArray p_arr_valores() As Object) As DataTable
        Dim l_dtt As New DataTable
        ' Las claves que el lector dice de las columnas (p. ej. el id de una subconsulta, que puede ser nulo) no se exigen.
        Dim l_dts As New DataSet With {.EnforceConstraints = False}
        l_dts.Tables.Add(l_dtt)
        Using l_cnn As DbConnection = f_cnn_abrir(), l_cmd As DbCommand = f_cmd_crear(l_cnn, p_str_sql, p_arr_valores)
            Using l_rdr As DbDataReader = l_cmd.ExecuteReader()
                l_dtt.Load(l_rdr)
            End Using
        End Using
        l_dts.Tables.Remove(l_dtt)
        l_dtt.PrimaryKey = New DataColumn() {}
        For Each l_col As DataColumn In l_dtt.Columns
            l_col.ReadOnly = False
            l_col.AllowDBNull = True
            l_col.Unique = False
        Next
        Return l_dtt
    End Function

    ''' <summary>Ejecuta una sentencia, en la transacción dada si no es Nothing, y devuelve el valor de la
    ''' primera columna de la primera fila, si la hay.</summary>
    Public Shared Function f_obj_ejecutar(ByVal p_tra As DbTransaction, ByVal p_str_sql As String, ByVal ParamArray p_arr_valores() As Object) As Object
        If p_tra IsNot Nothing Then
            Using l_cmd As DbCommand = f_cmd_crear(p_tra.Connection, p_str_sql, p_arr_valores)
                l_cmd.Transaction = p_tra
                Return l_cmd.ExecuteScalar()
            End Using
        End If
        Using l_cnn As DbConnection = f_cnn_abrir(), l_cmd As DbCommand = f_cmd_crear(l_cnn, p_str_sql, p_arr_valores)
            Return l_cmd.ExecuteScalar()
        End Using
    End Function

End Class
