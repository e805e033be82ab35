Namespace samm_datos

    ''' <summary>Formatos de valores para escribirlos dentro de una sentencia SQL.</summary>
    Public Class Idae

        ''' <summary>La fecha y hora como literal SQL, entre comillas, listo para comparar con una columna.</summary>
        Public Shared Function f_str_fechaBD_hora(ByVal p_dat_fecha As Date) As String
            Return "'" & p_dat_fecha.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'"
        End Function

    End Class

End Namespace
