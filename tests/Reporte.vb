''' <summary>The service report interfaces/servicio/reporte.aspx: a work order or a scheduled visit, its sections, save and sign.</summary>
<Collection("sitio")>
Public Class Reporte

    ''' <summary>
    ''' Work order 21, which most tests here open, post back and save against.
    ''' </summary>
    Private Const m_str_ot As String = "interfaces/servicio/reporte.aspx?idot=21"
    Private ReadOnly m_sit As Sitio

    Public Sub New(ByVal p_sit As Sitio)
        m_sit = p_sit
    End Sub

    ''' <summary>The fields a browser sends with the form: text boxes, ticked boxes, chosen options and text areas, then the given ones.</summary>
    Private Shared Function f_arr_formulario(ByVal p_str_html As String, ByVal ParamArray p_arr_campos() As String) As String()
        Dim l_lst As New List(Of String)
        ' Hidden, submit and image inputs and inputs without a name are left out. Unchecked
        ' checkboxes and radios are skipped, as a browser does not send them.
        For Each l_mat As Match In Regex.Matches(p_str_html, "<input([^>]*)>")
            Dim l_str As String = l_mat.Groups(1).Value
            ' An input with no type attribute yields an empty type and is treated like a text box.
            Dim l_str_tipo As String = Regex.Match(l_str, "type=""([^""]*)""").Groups(1).Value
            Dim l_mat_nombre As Match = Regex.Match(l_str, "name=""([^""]*)""")
            If Not l_mat_nombre.Success OrElse {"hidden", "submit", "image"}.Contains(l_str_tipo) Then Continue For
            If (l_str_tipo = "checkbox" OrElse l_str_tipo = "radio") AndAlso Not l_str.Contains("checked") Then Continue For
            ' Name and value are HTML-decoded. An input without a value attribute is sent as
            ' "name=".
            l_lst.Add(Web.HttpUtility.HtmlDecode(l_mat_nombre.Groups(1).Value) & "=" & Web.HttpUtility.HtmlDecode(Regex.Match(l_str, "value=""([^""]*)""").Groups(1).Value))
        Next
        ' Each select sends its selected option, or else its first option. A select with no option
        ' adds nothing, and the selected pattern expects selected="selected" right before value.
        For Each l_mat As Match In Regex.Matches(p_str_html, "<select[^>]*name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim l_mat_opcion As Match = Regex.Match(l_mat.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not l_mat_opcion.Success Then l_mat_opcion = Regex.Match(l_mat.Groups(2).Value, "<option value=""([^""]*)""")
            If l_mat_opcion.Success Then l_lst.Add(l_mat.Groups(1).Value & "=" & Web.HttpUtility.HtmlDecode(l_mat_opcion.Groups(1).Value))
        Next
        For Each l_mat As Match In Regex.Matches(p_str_html, "<textarea[^>]*name=""([^""]*)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            ' Textarea content is HTML-decoded and its leading CR/LF trimmed, since a line break
            ' right after the opening tag is not part of the value.
            l_lst.Add(l_mat.Groups(1).Value & "=" & Web.HttpUtility.HtmlDecode(l_mat.Groups(2).Value).TrimStart(ControlChars.Cr, ControlChars.Lf))
        Next
        ' The given fields go after all collected ones. A given name that was also collected from
        ' the page is therefore present twice, the given value last.
        l_lst.AddRange(p_arr_campos)
        Return l_lst.ToArray()
    End Function

    ''' <summary>Posts the page back as a browser does, raising p_str_evento, with the given fields changed.</summary>
    Friend Shared Function f_res_enviar(ByVal p_nav As Navegador, ByVal p_str_ruta As String, ByVal p_str_html As String, ByVal p_str_evento As String, ByVal ParamArray p_arr_campos() As String) As Respuesta
        ' Appends __EVENTTARGET naming the control whose event the server should raise. Callers
        ' pass "" when the postback is driven by a posted button field instead, as with
        ' imb_actualizar.
        Return p_nav.Postback(p_str_ruta, p_str_html, f_arr_formulario(p_str_html, p_arr_campos.Concat({"__EVENTTARGET=" & p_str_evento}).ToArray()))
    End Function

    ''' <summary>The fields of a complete report of the work order, for 08:00 to 10:00.</summary>
    Friend Shared ReadOnly m_arr_reporte As String() = {"txt_horaInicio=08:00", "txt_horaFin=10:00", "txt_trabajos=Cambio de aceite del compresor",
                                                           "grd_chequeo$ctl02$txt_valor=110", "txt_horometro=1500"}

    ''' <summary>
    ''' Reads a scalar from the fixture's database as an Integer. The assertions use it for counts
    ''' and ids.
    ''' </summary>
    Private Function f_int(ByVal p_str_sql As String) As Integer
        Return CInt(m_sit.Valor(p_str_sql))
    End Function

    <Fact>
    Public Sub Inicio_muestraEncabezadoSeccionesTecnicosDelDiaYListaDeChequeo()
        ' f_nav_ingresado is used here, as elsewhere, in place of a new navigator followed by
        ' Ingresar.
        Dim l_str As String = m_sit.f_nav_ingresado("admin").Obtener(m_str_ot).Texto
        Assert.Contains("OT-1001", l_str)
        Assert.Contains("Compresor planta 1", l_str)
        ' The technicians' grid is cut from its id up to the first </table>, so the name is
        ' checked inside that grid only. The é arrives HTML-encoded as &#233;.
        Assert.Contains("T&#233;cnico de servicio", Regex.Match(l_str, "id=""grd_tecnicos"".*?</table>", RegexOptions.Singleline).Value)
        Assert.Contains("Presi&#243;n de trabajo (psi)", l_str)
        ' The start date defaults to today in dd/MM/yyyy. The pattern needs value to come before
        ' name inside the tag.
        Assert.Matches("value=""" & Date.Now.ToString("dd/MM/yyyy") & """[^>]*name=""txt_inicio""", l_str)
        Assert.Contains("Último horómetro: ", l_str)
    End Sub

    <Fact>
    Public Sub Guardar_deOrden_creaElReporteConSusSeccionesYVuelveALaOrden()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = l_nav.Obtener(m_str_ot).Texto
        ' Ticking ACT-01 is a postback of its own. Its returned HTML is the base for the save, so
        ' the activity stays ticked when saving.
        l_str = f_res_enviar(l_nav, m_str_ot, l_str, "cbl_actividades$1", "cbl_actividades$1=ACT-01").Texto
        Dim l_res As Respuesta = f_res_enviar(l_nav, m_str_ot, l_str, "lnk_guardar", m_arr_reporte.Concat({"drp_evaluacion=1", "dtlDatos$ctl00$rbl_respuesta=5", "rpt_variables$ctl00$txt_valor=80", "txt_horometro=1510",
                                                                                              "drp_canalServicio=2", "txt_compromisos=Volver el lunes", "chb_recordarCompromiso=on"}).ToArray())
        ' A successful save redirects to the work order's document page.
        Assert.Equal(302, l_res.Codigo)
        Assert.Equal("/forms/doc/doc_documento_ot.aspx", l_res.RutaUbicacion)
        ' The report is found by its works text, taking the highest id in case earlier tests saved
        ' the same text.
        Dim l_int_rep As Integer = f_int("select max(id) from ort_reporteTecnico where trabajos='Cambio de aceite del compresor'")
        ' Each section posted lands in its own table keyed by the new report id: the activity row
        ' for order 21, checklist value 110, evaluation answer 5, variable 80, hour meter 1510 in
        ' equipment traceability, service channel 2 and the commitment as an order comment.
        Assert.Equal(1, f_int("select count(*) from ort_programacion where id_reportetecnico=" & l_int_rep & " and [id_documento.ot]=21 and id_usuario=2 and [id_catalogo.actividad]=22"))
        Assert.Equal("110", m_sit.Valor("select valor from [doc_documento.ot_atributo] where [id_documento.ot]=21 and id_reporteTecnico=" & l_int_rep & " and id_atributo=1"))
        Assert.Equal(1, f_int("select count(*) from ort_reporteTecnico_evaluacion where id_reporteTecnico=" & l_int_rep & " and respuesta='5'"))
        Assert.Equal(1, f_int("select count(*) from ort_reporteTecnico_variable where id_reporteTecnico=" & l_int_rep & " and valor='80'"))
        Assert.Equal(1, f_int("select count(*) from equ_trazabilidad where id_documento=21 and horometro=1510 and id_tipoTrazabilidad=1"))
        Assert.Equal(2, f_int("select id_canalAtencion from ort_reporteTecnico where id=" & l_int_rep))
        Assert.Equal(1, f_int("select count(*) from doc_documentoComentario where id_documento=21 and comentario='Volver el lunes'"))
    End Sub

    <Fact>
    Public Sub Guardar_deVisita_creaElReporteSinOrdenYVuelveAlCalendario()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' idProgramacion instead of idot opens a scheduled visit rather than an order.
        Dim l_str_ruta As String = "interfaces/servicio/reporte.aspx?idProgramacion=22"
        Dim l_str As String = l_nav.Obtener(l_str_ruta).Texto
        ' Nothing extra is posted. The save returns to the calendar, and the stored activity row
        ' has order 0.
        Dim l_res As Respuesta = f_res_enviar(l_nav, l_str_ruta, l_str, "lnk_guardar")
        Assert.Equal("/forms/ort/calendario.aspx", l_res.RutaUbicacion)
        Dim l_int_rep As Integer = f_int("select max(id) from ort_reporteTecnico where trabajos='Visita comercial Cliente nuevo'")
        ' With no hour posted, the report's start is expected to be today at 14:00 exactly.
        Assert.Equal(Date.Today.AddHours(14), CDate(m_sit.Valor("select inicio_fh from ort_reporteTecnico where id=" & l_int_rep)))
        Assert.Equal(1, f_int("select count(*) from ort_programacion where id_reportetecnico=" & l_int_rep & " and [id_documento.ot]=0 and id_usuario=1"))
    End Sub

    <Fact>
    Public Sub GuardarYFirmar_enAndroid_devuelveElEnlaceDeLaAplicacionDeFirma()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Setting the agent after sign-in is enough. With it, lnk_firmar answers with the intent
        ' URL in the Location header instead of a page.
        l_nav.AgenteUsuario = "Mozilla/5.0 (Linux; Android 12)"
        Dim l_res As Respuesta = f_res_enviar(l_nav, m_str_ot, l_nav.Obtener(m_str_ot).Texto, "lnk_firmar", m_arr_reporte)
        Dim l_int_rep As Integer = f_int("select max(id) from ort_reporteTecnico")
        ' S.par begins with the new report id, then the table name, then the loopback address with
        ' the fixture's port, and ends this part with |1;.
        Assert.StartsWith("intent://signing-app.example/firmar#Intent;scheme=http;package=com.example.sammfirma;S.par=" & l_int_rep & "|ort_reportetecnico|http://127.0.0.1:" & m_sit.Puerto & "|1;", l_res.Ubicacion)
        Assert.Contains(";S.det=OT-1001||", l_res.Ubicacion)
    End Sub

    <Fact>
    Public Sub GuardarYFirmar_enNavegador_abreElFormatoDelReporte()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Without the Android agent, saving and signing answers with a page that links to the
        ' report format for the new id.
        Dim l_str As String = f_res_enviar(l_nav, m_str_ot, l_nav.Obtener(m_str_ot).Texto, "lnk_firmar", m_arr_reporte).Texto
        Assert.Contains("/forms/ort/rep_indicador.aspx?t=ort_reporteTecnico&key=f&r=1&id=" & f_int("select max(id) from ort_reporteTecnico") & "&acep=1", l_str)
    End Sub

    ''' <summary>
    ''' Order 22 is refused because of its state, and a provider user is refused for an order its
    ''' company does not serve. In both cases the page loads with the message and both action links
    ''' disabled.
    ''' </summary>
    <Theory>
    <InlineData("admin", "interfaces/servicio/reporte.aspx?idot=22", "El estado del documento no permite reportarlo.")>
    <InlineData("proveedor", m_str_ot, "Su empresa no presta el servicio de esta orden: no puede reportarla.")>
    Public Sub OrdenCerradaOProveedorAjeno_seRechazaConSuMensaje(ByVal p_str_usuario As String, ByVal p_str_ruta As String, ByVal p_str_mensaje As String)
        Dim l_nav As New Navegador(m_sit)
        l_nav.Ingresar(p_str_usuario, p_str_usuario)
        Dim l_str As String = l_nav.Obtener(p_str_ruta).Texto
        Assert.Contains("id=""msg_Error"" class=""error"">" & p_str_mensaje, l_str)
        Assert.Contains("<a id=""lnk_guardar"" class=""aspNetDisabled"">", l_str)
        Assert.Contains("<a id=""lnk_firmar"" class=""aspNetDisabled"">", l_str)
    End Sub

    <Fact>
    Public Sub Guardar_conDatosIncompletos_muestraLosMensajesYNoGuarda()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_int_antes As Integer = f_int("select count(*) from ort_reporteTecnico")
        ' Start after end, an empty works text and an empty checklist value are posted.
        ' txt_horometro goes with whatever the page held, which triggers the hour meter message.
        Dim l_res As Respuesta = f_res_enviar(l_nav, m_str_ot, l_nav.Obtener(m_str_ot).Texto, "lnk_guardar", "txt_horaInicio=10:00", "txt_horaFin=09:00", "txt_trabajos=", "grd_chequeo$ctl02$txt_valor=")
        Assert.Equal(200, l_res.Codigo)
        ' All four messages come as one list, in this order.
        Assert.Contains("<li>No se pudo calcular la duración: revise las fechas de inicio y fin.</li><li>Describa los trabajos realizados.</li><li>Digite la lectura del horómetro del equipo.</li><li>Falta el valor obligatorio: Presión de trabajo (psi)</li>", l_res.Texto)
        ' A fresh GET gives a clean base. A non-numeric checklist value shows the field's
        ' validator marker rather than the summary list.
        l_res = f_res_enviar(l_nav, m_str_ot, l_nav.Obtener(m_str_ot).Texto, "lnk_guardar", m_arr_reporte.Concat({"grd_chequeo$ctl02$txt_valor=abc"}).ToArray())
        Assert.Equal(200, l_res.Codigo)
        Assert.Contains("rev_numerico_0"" style=""color:Red;"">*<", l_res.Texto)
        ' The report count must be unchanged after both attempts.
        Assert.Equal(l_int_antes, f_int("select count(*) from ort_reporteTecnico"))
    End Sub

    <Fact>
    Public Sub Guardar_conActividadesMasLargasQueElServicio_noGuarda()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_int_antes As Integer = f_int("select count(*) from ort_reporteTecnico")
        ' Ticking ACT-01 with start 08:00 gives the times grid a row. The save then ends that
        ' activity at 11:00 today, so 3 hours of activity exceed the 2-hour service of 08:00 to
        ' 10:00 in m_arr_reporte.
        Dim l_str As String = f_res_enviar(l_nav, m_str_ot, l_nav.Obtener(m_str_ot).Texto, "cbl_actividades$1", "cbl_actividades$1=ACT-01", "txt_horaInicio=08:00").Texto
        Dim l_res As Respuesta = f_res_enviar(l_nav, m_str_ot, l_str, "lnk_guardar", m_arr_reporte.Concat({"grd_tiempos$ctl02$txt_finActividad=" & Date.Now.ToString("dd/MM/yyyy") & " 11:00"}).ToArray())
        Assert.Contains("<li>La duración de las actividades supera la duración del servicio.</li>", l_res.Texto)
        Assert.Equal(l_int_antes, f_int("select count(*) from ort_reporteTecnico"))
    End Sub

    <Fact>
    Public Sub Tecnicos_seAgreganDelGrupoSinRepetirYSeQuitan()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Ticking chb_grupo stores "True," as user 1's preference. A fresh GET then shows the box
        ' checked and admin in the list, so the choice outlives the postback.
        Dim l_str As String = f_res_enviar(l_nav, m_str_ot, l_nav.Obtener(m_str_ot).Texto, "chb_grupo", "chb_grupo=on").Texto
        Assert.Equal("True,", m_sit.Valor("select valor from seg_preferencia where id_usuario=1 and preferencia='tecnicosReporteActvidad_reporte'"))
        Assert.Matches("id=""chb_grupo"" type=""checkbox"" name=""chb_grupo"" checked=""checked""[\s\S]*<option value=""admin\|1"">", l_nav.Obtener(m_str_ot).Texto)
        ' Adding admin twice must not repeat the row, so the grid ends with two remove links: the
        ' order's own technician plus admin.
        l_str = f_res_enviar(l_nav, m_str_ot, l_str, "drp_tecnicos", "drp_tecnicos=admin|1").Texto
        l_str = f_res_enviar(l_nav, m_str_ot, l_str, "drp_tecnicos", "drp_tecnicos=admin|1").Texto
        ' Each remove link's postback call ends in an HTML-encoded apostrophe, &#39;, which the
        ' pattern needs to match.
        Assert.Equal(2, Regex.Matches(l_str, "grd_tecnicos\$ctl\d+\$lnk_quitar&#39;").Count)
        ' Removing the first row (ctl02) drops the service technician and keeps admin.
        l_str = f_res_enviar(l_nav, m_str_ot, l_str, "grd_tecnicos$ctl02$lnk_quitar").Texto
        Dim l_str_grilla As String = Regex.Match(l_str, "id=""grd_tecnicos"".*?</table>", RegexOptions.Singleline).Value
        Assert.Contains("Administrador del sistema", l_str_grilla)
        Assert.DoesNotContain("T&#233;cnico de servicio", l_str_grilla)
    End Sub

    <Fact>
    Public Sub Tecnicos_sinPreferencia_seListanTodosYSeAgregan()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("tecnico")
        Dim l_str As String = l_nav.Obtener(m_str_ot).Texto
        ' The list is cut from its name up to the first </select>, so the name is checked only
        ' among its options.
        Assert.DoesNotContain("Auxiliar de bodega", Regex.Match(l_str, "name=""drp_tecnicos"".*?</select>", RegexOptions.Singleline).Value)
        ' Choosing supervisor|21 in the list adds that person as a technician on change alone,
        ' with no separate add button.
        l_str = f_res_enviar(l_nav, m_str_ot, l_str, "drp_tecnicos", "drp_tecnicos=supervisor|21").Texto
        Assert.Contains("Supervisor de planta", Regex.Match(l_str, "id=""grd_tecnicos"".*?</table>", RegexOptions.Singleline).Value)
    End Sub

    <Fact>
    Public Sub Actividades_seMarcanYSusTiemposSeAjustan()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_dia As String = Date.Now.ToString("dd/MM/yyyy")
        ' Ticking ACT-02 with start 08:00 fills its end as 09:00 today, one hour after the start.
        Dim l_str As String = f_res_enviar(l_nav, m_str_ot, l_nav.Obtener(m_str_ot).Texto, "cbl_actividades$2", "cbl_actividades$2=ACT-02", "txt_horaInicio=08:00").Texto
        Assert.Contains("value=""" & l_str_dia & " 09:00"" name=""grd_tiempos$ctl02$txt_finActividad""", l_str)
        ' Moving that end to 09:30 and posting imb_actualizar with an empty target refreshes the
        ' grid, which shows the 1.5-hour span with a comma decimal.
        l_str = f_res_enviar(l_nav, m_str_ot, l_str, "", "imb_actualizar=Actualizar", "grd_tiempos$ctl02$txt_finActividad=" & l_str_dia & " 09:30").Texto
        Assert.Contains("<td>1,5</td>", l_str)
    End Sub

    <Fact>
    Public Sub GastosFallasYTextos_seCarganDeSusListas()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Each postback's HTML feeds the next, so the subcategory choice is still set when the
        ' expense is chosen. Expense 25-GAS-01 then fills the first expense row with 25000.
        Dim l_str As String = f_res_enviar(l_nav, m_str_ot, l_nav.Obtener(m_str_ot).Texto, "drp_subCat", "drp_subCat=3").Texto
        l_str = f_res_enviar(l_nav, m_str_ot, l_str, "drp_gastos", "drp_gastos=25-GAS-01").Texto
        Assert.Contains("value=""25000"" name=""grd_gastos$ctl02$txt_valor""", l_str)
        ' Ticking the first failure row lists its options.
        l_str = f_res_enviar(l_nav, m_str_ot, l_str, "grd_falla$ctl02$chb_falla", "grd_falla$ctl02$chb_falla=on").Texto
        Assert.Contains("Empaque dañado", l_str)
        Assert.Contains("Pérdida de presión", l_str)
        ' Choosing Preventivo fills that defect type's text, which arrives HTML-encoded.
        l_str = f_res_enviar(l_nav, m_str_ot, l_str, "rbl_defecto", "rbl_defecto=Preventivo").Texto
        Assert.Contains("Se realiz&#243; el mantenimiento preventivo seg&#250;n la rutina del equipo.", l_str)
    End Sub

    <Fact>
    Public Sub Fallas_susCausasYEfectosMarcadosSeConservanYSeGuardan()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = f_res_enviar(l_nav, m_str_ot, l_nav.Obtener(m_str_ot).Texto, "grd_falla$ctl02$chb_falla", "grd_falla$ctl02$chb_falla=on").Texto
        ' Cause 2 is ticked by a postback with an empty target, the failure box being posted
        ' again, and must come back checked in the page.
        l_str = f_res_enviar(l_nav, m_str_ot, l_str, "", "grd_falla$ctl02$chb_falla=on", "grd_falla$ctl02$cbl_falla_causa$0=2").Texto
        Assert.Contains("name=""grd_falla$ctl02$cbl_falla_causa$0"" checked=""checked""", l_str)
        ' Effect 3 is added only in the save. The stored failure row then joins causes and effects
        ' as "2 3".
        f_res_enviar(l_nav, m_str_ot, l_str, "lnk_guardar", m_arr_reporte.Concat({"grd_falla$ctl02$chb_falla=on", "grd_falla$ctl02$cbl_falla_efecto$0=3"}).ToArray())
        Assert.Equal("2 3", m_sit.Valor("select causas || ' ' || efectos from ort_reporteTecnico_falla where id_reporteTecnico=(select max(id) from ort_reporteTecnico)"))
    End Sub

    <Fact>
    Public Sub Sugeridos_seGuardanComoPendientesDelReporte()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Choosing catalog type 2 together with document type 4 fills the catalog list. Catalog 26
        ' is then ticked and given quantity 3 in the suggested grid.
        Dim l_str As String = f_res_enviar(l_nav, m_str_ot, l_nav.Obtener(m_str_ot).Texto, "drp_tipoCatalogo", "drp_documento=4", "drp_tipoCatalogo=2").Texto
        l_str = f_res_enviar(l_nav, m_str_ot, l_str, "cbl_catalogos$0", "cbl_catalogos$0=26").Texto
        f_res_enviar(l_nav, m_str_ot, l_str, "lnk_guardar", m_arr_reporte.Concat({"grd_catalogosSug$ctl02$txt_cantidad=3"}).ToArray())
        ' The suggestion is stored as a pending line of order 21 for document type 4, tied to the
        ' newest report.
        Assert.Equal(1, f_int("select count(*) from doc_pendienteDocumento where id_documento=21 and id_tipoDocumento=4 and id_catalogo=26 and cantidad=3 and id_reporteTecnico=(select max(id) from ort_reporteTecnico)"))
    End Sub

    <Fact>
    Public Sub Cancelar_vuelveALaOrden()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' lnk_cancela returns to the order page without saving.
        Dim l_res As Respuesta = f_res_enviar(l_nav, m_str_ot, l_nav.Obtener(m_str_ot).Texto, "lnk_cancela")
        Assert.Equal("/forms/doc/doc_documento_ot.aspx", l_res.RutaUbicacion)
    End Sub

End Class
