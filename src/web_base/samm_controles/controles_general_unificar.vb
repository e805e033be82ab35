Namespace samm_controles

    ''' <summary>
    ''' Unificación de equipos (controles/general/unificar.ascx): el equipo de origen (a_int_idOrigen)
    ''' se une al equipo que el usuario elige. Lo que era del origen (documentos, trazas, ciclos de
    ''' horómetro, componentes montados, eventos, variables de reportes y respuestas de listas de
    ''' chequeo) pasa al elegido y el origen queda inactivo.
    ''' </summary>
    Public Class controles_general_unificar
        Inherits UserControl

        Protected WithEvents lbl_origen As Label
        Protected WithEvents bus_destino As controles_busquedaAvanzada
        Protected WithEvents btn_unificar As Button
        Protected WithEvents lbl_mensaje As Label

        ''' <summary>Id del equipo que se unifica en otro.</summary>
        Public Property a_int_idOrigen As Integer
            Get
                Return CInt(If(ViewState("a_int_idOrigen"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("a_int_idOrigen") = value
            End Set
        End Property

        ''' <summary>Muestra el equipo de origen y los equipos en que se puede unificar (todos menos él).</summary>
        Public Sub s_enlazar()
            lbl_origen.Text = New equ_equipo(a_int_idOrigen, samm_web.web.f_int_usuarioActual()).a_str_equipo
            bus_destino.a_str_filtros = "id<>" & a_int_idOrigen
            bus_destino.s_enlazar()
        End Sub

        Protected Sub btn_unificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_unificar.Click
            If bus_destino.ValorSeleccionado = 0 Then
                lbl_mensaje.Text = CStr(HttpContext.GetGlobalResourceObject("res_mensajes", "seleccioneEquipo"))
                Return
            End If
            Dim l_int_usuario As Integer = samm_web.web.f_int_usuarioActual()
            Using l_cnn As Common.DbConnection = ConexionBD.f_cnn_abrir(), l_tra As Common.DbTransaction = l_cnn.BeginTransaction()
                For Each l_str_tabla As String In {"doc_documento", "equ_trazabilidad", "equ_cicloHorometro", "equ_equipo", "dis_evento", "ort_reporteTecnico_variable", "[doc_documento.ot_atributo]"}
                    ConexionBD.f_obj_ejecutar(l_tra, "update " & l_str_tabla & " set id_equipo=@p1, fechaModificacion=@p2, id_usuario_modifico=@p3 where id_equipo=@p0",
                                              a_int_idOrigen, bus_destino.ValorSeleccionado, Date.Now, l_int_usuario)
                Next
                ConexionBD.f_obj_ejecutar(l_tra, "update equ_equipo set active=0, fechaModificacion=@p1, id_usuario_modifico=@p2 where id=@p0", a_int_idOrigen, Date.Now, l_int_usuario)
                l_tra.Commit()
            End Using
            btn_unificar.Enabled = False
            lbl_mensaje.Text = CStr(HttpContext.GetGlobalResourceObject("res_mensajes", "actualizacionSatisfactoria"))
        End Sub

    End Class

End Namespace
