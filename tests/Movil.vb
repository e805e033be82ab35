''' <summary>The mobile pages: the technician's open requests and a report's worked times.</summary>
<Collection("sitio")>
Public Class Movil

    Private ReadOnly m_sit As Sitio

    Public Sub New(ByVal p_sit As Sitio)
        m_sit = p_sit
    End Sub

    ''' <summary>The requests (SOL - n) listed in the page.</summary>
    Private Shared Function f_arr_solicitudes(ByVal p_str_html As String) As String()
        ' Captures the number after each "SOL - " and sorts the numbers as strings, so page order
        ' does not matter. Duplicates are kept, so a request shown twice is counted twice.
        Return Regex.Matches(p_str_html, "SOL - (\d+)").Cast(Of Match).Select(Function(m) m.Groups(1).Value).OrderBy(Function(s) s).ToArray()
    End Function

    ''' <summary>
    ''' Signs in with the user name as the password too and reads the request list. It then posts
    ''' the page back raising chb_verTodas with the box on, and returns the ids before and after
    ''' that toggle, in that order.
    ''' </summary>
    Private Shared Function f_arr_listas(ByVal p_str_usuario As String, ByVal p_sit As Sitio) As String()()
        Dim l_nav As New Navegador(p_sit)
        l_nav.Ingresar(p_str_usuario, p_str_usuario)
        Dim l_res As Respuesta = l_nav.Obtener("mob/app/sols.aspx")
        Assert.Equal(200, l_res.Codigo)
        ' The postback is built from the first response's HTML, so the second list comes from the
        ' page state the first request returned.
        Dim l_res2 As Respuesta = l_nav.Postback("mob/app/sols.aspx", l_res.Texto, "__EVENTTARGET=chb_verTodas", "chb_verTodas=on")
        Assert.Equal(200, l_res2.Codigo)
        Return {f_arr_solicitudes(l_res.Texto), f_arr_solicitudes(l_res2.Texto)}
    End Function

    <Fact>
    Public Sub Solicitudes_delTecnico_lasAbiertasDeSusOrdenesEntreSusClientes_yVerTodasLasDeSusClientes()
        Dim l_arr As String()() = f_arr_listas("tecnico", m_sit)
        ' Index 0 is the default list and index 1 the list with ver todas on.
        Assert.Equal({"501"}, l_arr(0))
        Assert.Equal({"501", "504"}, l_arr(1))
    End Sub

    <Fact>
    Public Sub Solicitudes_sinContactos_caenALasDeSusOrdenes_yVerTodasALasAbiertasDeLaEmpresa()
        Dim l_arr As String()() = f_arr_listas("admin", m_sit)
        Assert.Equal({"502"}, l_arr(0))
        Assert.Equal({"501", "502", "504", "505"}, l_arr(1))
    End Sub

    <Fact>
    Public Sub Tiempos_seGuardanParaLosTecnicosDeCadaActividadYSigueAlPaso3()
        ' Report 1 is checked before posting: it shows its order and client, the first time box
        ' holds 09:30, and tecnico gets no lbl_firmar on this non-Android agent.
        Dim l_nav As New Navegador(m_sit)
        l_nav.Ingresar("tecnico", "tecnico")
        Dim l_res As Respuesta = l_nav.Obtener("mob/app/rep_2.aspx?r=1")
        Assert.Contains(">OT - 702<", l_res.Texto)
        Assert.Contains(">Hotel Las Palmas<", l_res.Texto)
        Assert.Contains("value=""09:30""", l_res.Texto)
        Assert.DoesNotContain("lbl_firmar", l_res.Texto)
        ' ctl02 and ctl03 are the first two rows of the times grid. Valid end times for both, with
        ' Aceptar, redirect to step 3 of the same report.
        l_res = l_nav.Postback("mob/app/rep_2.aspx?r=1", l_res.Texto, "grvTiempos$ctl02$txtCantidad=10:00", "grvTiempos$ctl03$txtCantidad=11:15", "btnAceptar=Aceptar")
        Assert.Equal(302, l_res.Codigo)
        Assert.EndsWith("/mob/app/rep_3.aspx?r=1", l_res.Ubicacion)
        Dim l_dtt As DataTable = m_sit.Consultar("select id, duracion, id_usuario_modifico from ort_programacion where id_reporteTecnico=1 order by id")
        ' Rows are formatted with the invariant culture so decimals use a dot. Four rows of report
        ' 1 receive the two durations, 2 and 1.75 hours alternately, and each is stamped with
        ' modifier user 2.
        Assert.Equal({"3 2 2", "4 1.75 2", "5 2 2", "6 1.75 2"}, l_dtt.Rows.Cast(Of DataRow).Select(Function(r) String.Format(Globalization.CultureInfo.InvariantCulture, "{0} {1} {2}", r(0), r(1), r(2))).ToArray())
    End Sub

    <Fact>
    Public Sub Tiempos_deUnReporteHechoEnLaPaginaDeReporte_seGuardan()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Yesterday in dd/MM/yyyy is posted as both txt_inicio and txt_fin, so the report saved
        ' through reporte.aspx carries a past date.
        Dim l_str_ayer As String = Date.Today.AddDays(-1).ToString("dd/MM/yyyy")
        Dim l_str_ruta As String = "interfaces/servicio/reporte.aspx?idot=21"
        ' Reuses Reporte's helpers: it ticks ACT-01 and ACT-02 on order 21, then saves a full
        ' report. The newest ort_reporteTecnico id is taken as that report, which assumes nothing
        ' else saved one in between.
        Dim l_str As String = Reporte.f_res_enviar(l_nav, l_str_ruta, l_nav.Obtener(l_str_ruta).Texto, "cbl_actividades$1", "cbl_actividades$1=ACT-01", "cbl_actividades$2=ACT-02").Texto
        Reporte.f_res_enviar(l_nav, l_str_ruta, l_str, "lnk_guardar", Reporte.m_arr_reporte.Concat({"txt_inicio=" & l_str_ayer, "txt_fin=" & l_str_ayer}).ToArray())
        Dim l_str_rep As String = "mob/app/rep_2.aspx?r=" & CStr(m_sit.Valor("select max(id) from ort_reporteTecnico"))
        l_nav.Postback(l_str_rep, l_nav.Obtener(l_str_rep).Texto, "grvTiempos$ctl02$txtCantidad=09:30", "grvTiempos$ctl03$txtCantidad=10:15", "btnAceptar=Aceptar")
        ' The stored durations match spans from the 08:00 start in m_arr_reporte: 08:00 to 09:30
        ' is 1.5 hours and 08:00 to 10:15 is 2.25 hours.
        Assert.Equal("1.5 2.25", m_sit.Valor("select group_concat(duracion, ' ') from ort_programacion where id_reporteTecnico=(select max(id) from ort_reporteTecnico)"))
    End Sub

    <Theory>
    <InlineData("abc", "style=""color:Red;"">Escriba la hora como hh:mm")>
    <InlineData("07:00", "La hora final de cada actividad debe ser posterior a su hora de inicio.")>
    Public Sub Tiempos_horaNoValidaOAnteriorAlInicio_seRechazanSinGuardar(ByVal p_str_hora As String, ByVal p_str_aviso As String)
        Dim l_nav As New Navegador(m_sit)
        l_nav.Ingresar("tecnico", "tecnico")
        ' Concatenates every duration with its modification stamp, so the final comparison proves
        ' that no row of ort_programacion was written at all.
        Dim l_obj_antes As Object = m_sit.Valor("select group_concat(duracion || fechaModificacion) from ort_programacion")
        Dim l_res As Respuesta = l_nav.Obtener("mob/app/rep_2.aspx?r=1")
        ' Only the first row gets the bad time. "abc" fails the hh:mm format and 07:00 is before
        ' that row's start; each gives its own message with a 200 instead of a redirect.
        l_res = l_nav.Postback("mob/app/rep_2.aspx?r=1", l_res.Texto, "grvTiempos$ctl02$txtCantidad=" & p_str_hora, "btnAceptar=Aceptar")
        Assert.Equal(200, l_res.Codigo)
        Assert.Contains(p_str_aviso, l_res.Texto)
        Assert.Equal(l_obj_antes, m_sit.Valor("select group_concat(duracion || fechaModificacion) from ort_programacion"))
    End Sub

    <Fact>
    Public Sub Firmar_enAndroid_elEnlaceSoloParaElRolConPermiso()
        ' An Android user agent makes the page render the signing link as an intent URL instead of
        ' a plain link.
        Dim l_nav As New Navegador(m_sit) With {.AgenteUsuario = "Mozilla/5.0 (Linux; Android 13)"}
        l_nav.Ingresar("tecnico", "tecnico")
        Dim l_str As String = l_nav.Obtener("mob/app/rep_2.aspx?r=1").Texto
        ' The intent carries the record and table, the loopback address with the fixture's port,
        ' the return URL of this page, and the order details.
        Assert.Contains("href='intent://signature-app.example/firmar#Intent;scheme=http;package=com.example.sammfirma;S.par=1|ort_reportetecnico|http://127.0.0.1:" &
                        m_sit.Puerto & "|2;S.reg=http://127.0.0.1:" & m_sit.Puerto & "/mob/app/rep_2.aspx?r=1;S.det=OT-702,OT-702,OT-702,OT-702|Mantenimiento preventivo del chiller|", l_str)
        Assert.Contains(">Firmar</a>", l_str)
        ' A second navigator with the same agent but the admin role gets the label rendered
        ' disabled and empty, so the link depends on the role, not on the agent alone.
        Dim l_nav2 As New Navegador(m_sit) With {.AgenteUsuario = l_nav.AgenteUsuario}
        l_nav2.Ingresar("admin", "admin")
        Assert.Matches("<span id=""lbl_firmar"" class=""aspNetDisabled""></span>", l_nav2.Obtener("mob/app/rep_2.aspx?r=1").Texto)
    End Sub

End Class
