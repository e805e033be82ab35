''' <summary>
''' The pop-ups and tab of the obtetor controls: inventory calculation and temparios from the
''' quotation page's toolbar; component mounting, the two equipment merges and the hour-meter
''' history through forms/general/componente.aspx.
''' </summary>
<Collection("sitio")>
Public Class Componentes

    ''' <summary>
    ''' Quotation 203, whose toolbar opens the inventory and tempario pop-ups.
    ''' </summary>
    Private Const c_str_cotizacion As String = "forms/doc/doc_documento_cotizacion.aspx?id=203"
    ''' <summary>
    ''' Hour-meter tab of equipment 803 loaded through componente.aspx; its control names start with
    ''' "ctl_tab$".
    ''' </summary>
    Private Const c_str_horometro As String = "forms/general/componente.aspx?t=equ/inc_horometroEquipo.ascx&p=803"
    Private ReadOnly m_sit As Sitio

    Public Sub New(ByVal p_sit As Sitio)
        m_sit = p_sit
    End Sub

    ''' <summary>Posts the page back: "suffix=value" fields under their full names, "suffix" alone a click on that image button, "__X=v" as is.</summary>
    Private Shared Function f_str_enviar(ByVal p_nav As Navegador, ByVal p_str_ruta As String, ByVal p_str_html As String, ByVal ParamArray p_arr() As String) As String
        ' Each argument becomes one or two posted fields.
        Dim l_arr As String() = p_arr.SelectMany(Function(c)
                                                     ' Fields such as __EVENTTARGET are posted as given.
                                                     If c.StartsWith("__") Then Return {c}
                                                     ' Splits at the first "=" only, so a value may
                                                     ' itself contain "=".
                                                     Dim l_par As String() = c.Split({"="c}, 2)
                                                     ' Finds the full control name ending in "$" plus the
                                                     ' suffix in the current page, so "txt_horometro"
                                                     ' matches a name like "ctl00$...$txt_horometro";
                                                     ' Regex.Escape because suffixes hold "$"; the first
                                                     ' match wins.
                                                     Dim l_str As String = Regex.Match(p_str_html, "name=""([^""]*\$" & Regex.Escape(l_par(0)) & ")""").Groups(1).Value
                                                     ' A suffix missing from the page fails the test
                                                     ' here, not silently on the server.
                                                     Assert.NotEqual("", l_str)
                                                     ' A suffix without "=" is an image button, posted as
                                                     ' its .x/.y click.
                                                     Return If(l_par.Length = 1, {l_str & ".x=1", l_str & ".y=1"}, {l_str & "=" & l_par(1)})
                                                 End Function).ToArray()
        Dim l_res As Respuesta = p_nav.Postback(p_str_ruta, p_str_html, l_arr)
        ' Every post made through this helper must answer 200.
        Assert.Equal(200, l_res.Codigo)
        Return l_res.Texto
    End Function

    Private Function f_dbl(ByVal p_str_sql As String) As Double
        Return Convert.ToDouble(m_sit.Valor(p_str_sql))
    End Function

    ''' <summary>Opens the inventory pop-up of quotation 203 from its toolbar.</summary>
    Private Function f_str_abrirInventario(ByVal p_nav As Navegador) As String
        ' The click on imb_calcularInventario returns the page with the inventory pop-up open.
        Return f_str_enviar(p_nav, c_str_cotizacion, p_nav.Obtener(c_str_cotizacion).Texto, "imb_calcularInventario")
    End Function

    <Fact>
    Public Sub CalcularInventario_descuentaLaExistenciaYPasaLaCantidadDePlaneadaAEjecutado()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_dbl_existencia As Double = f_dbl("select existencia from cat_catalogo_bodega where id=801")
        Dim l_dbl_planeado As Double = f_dbl("select cantidadPlaneado from doc_itemDocumento where id=801")
        Dim l_dbl_ejecutado As Double = f_dbl("select cantidadEjecutado from doc_itemDocumento where id=801")
        ' Stock of catalogue 803 over all its warehouses.
        Dim l_dbl_total As Double = f_dbl("select sum(existencia) from cat_catalogo_bodega where id_catalogo=803")
        Dim l_str As String = f_str_abrirInventario(l_nav)
        ' Items in order, and the one without a warehouse shows its message.
        Assert.Matches("(?s)Aceite 15W40.*Grasa de litio.*No tiene bodega el catalogo", l_str)
        ' The page script shows the remainder as the planned quantity minus the typed one.
        Assert.Contains("innerHTML = (" & l_dbl_planeado & " - document.getElementById(", l_str)
        ' The ctl03 row's quantity can't be typed.
        Assert.Matches("ctl03\$txt_cantidadPlaneado"" disabled=""disabled""", l_str)
        l_str = f_str_enviar(l_nav, c_str_cotizacion, l_str, "ctl02$txt_cantidadPlaneado=3", "bti_aceptar")
        ' After accepting, the pop-up's grid is gone.
        Assert.DoesNotContain("grv_programacion", l_str)
        ' The warehouse row 801 loses the 3 units.
        Assert.Equal(l_dbl_existencia - 3, f_dbl("select existencia from cat_catalogo_bodega where id=801"))
        'The catalogue is stocked in two warehouses: only the first one gives the quantity
        Assert.Equal(l_dbl_total - 3, f_dbl("select sum(existencia) from cat_catalogo_bodega where id_catalogo=803"))
        Assert.Equal(l_dbl_planeado - 3, f_dbl("select cantidadPlaneado from doc_itemDocumento where id=801"))
        ' The 3 units move from planned to executed: if planned were 5 and executed 0, they become
        ' 2 and 3.
        Assert.Equal(l_dbl_ejecutado + 3, f_dbl("select cantidadEjecutado from doc_itemDocumento where id=801"))
    End Sub

    <Fact>
    Public Sub CalcularInventario_negativaMayorQueLaPlaneadaOSinBodega_noCambianNada()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Joins executed/planned of items 801 and 802 into one string, so a change to either shows
        ' in one comparison.
        Const c_str_estado As String = "select group_concat(cantidadEjecutado || '/' || cantidadPlaneado) from doc_itemDocumento where id in (801, 802)"
        Dim l_str_items As String = CStr(m_sit.Valor(c_str_estado))
        Dim l_dbl_existencia As Double = f_dbl("select existencia from cat_catalogo_bodega where id=801")
        Dim l_dbl_planeado As Double = f_dbl("select cantidadPlaneado from doc_itemDocumento where id=801")
        ' A negative quantity, then one above the planned; each time the ctl03 row also gets 1.
        For Each l_str_cantidad As String In {"-1", CStr(l_dbl_planeado + 1)}
            ' Each try reopens the pop-up from a freshly fetched page.
            f_str_enviar(l_nav, c_str_cotizacion, f_str_abrirInventario(l_nav), "ctl02$txt_cantidadPlaneado=" & l_str_cantidad, "ctl03$txt_cantidadPlaneado=1", "bti_aceptar")
        Next
        ' Neither attempt moved any quantity.
        Assert.Equal(l_str_items, CStr(m_sit.Valor(c_str_estado)))
        Assert.Equal(l_dbl_existencia, f_dbl("select existencia from cat_catalogo_bodega where id=801"))
    End Sub

    <Fact>
    Public Sub AsignaTempario_guardaLosMarcadosActivosYLosDemasInactivos()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Square brackets because the table name holds a dot; "(id <> 803)" gives 1 or 0, so only
        ' tempario 803 starts inactive and the marks are known.
        m_sit.Consultar("update [doc_documento_catalogo.tempario] set active = (id <> 803) where id_documento=203")
        Dim l_str As String = f_str_enviar(l_nav, c_str_cotizacion, l_nav.Obtener(c_str_cotizacion).Texto, "imb_asignaTempario")
        ' 801 and 802 are checked, 803 isn't; "0,5" uses the site's decimal comma.
        Assert.Matches("(?s)checked=""checked"" value=""801"".*Cambio de aceite \(0,5 h\).*checked=""checked"" value=""802"".*Alineación.*name=""[^""]*cbl_\$2"" value=""803"".*Balanceo", l_str)
        ' Unchecked boxes aren't posted, so sending only boxes 0 and 2 unchecks 802 and checks
        ' 803.
        l_str = f_str_enviar(l_nav, c_str_cotizacion, l_str, "cbl_$0=801", "cbl_$2=803", "imbGuardar")
        ' The pop-up is closed after saving.
        Assert.DoesNotContain("cbl_", l_str)
        ' Ordered by id so the string compares the same on every run.
        Assert.Equal("801:1,802:0,803:1", CStr(m_sit.Valor("select group_concat(id || ':' || active) from (select id, active from [doc_documento_catalogo.tempario] where id_documento=203 order by id)")))
    End Sub

    <Fact>
    Public Sub Componente_montaElEquipoDeLaOrdenEnOtroYLoDesmonta_conLaLecturaYSuTraza()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Mounting pop-up for equipment 801.
        Const c_str_ruta As String = "forms/general/componente.aspx?c=doc/pop_componente.ascx&p=801"
        Dim l_dbl_actual As Double = f_dbl("select horometroActual from equ_equipo where id=801")
        Dim l_str As String = l_nav.Obtener(c_str_ruta).Texto
        Assert.Contains("Motor generador G-1 (S/N MG-881)", l_str)
        ' Equipment 801 isn't offered as its own parent.
        Assert.DoesNotContain("<option value=""801"">", l_str)
        ' A reading 10 above the current one, with date and time.
        l_str = f_str_enviar(l_nav, c_str_ruta, l_str, "bus_equipo$drd_lista=803", "txt_horometro=" & (l_dbl_actual + 10), "fec_fecha$txt_fecha=12/06/2024", "fec_fecha$txt_hora=09:30", "bti_montar")
        Assert.Contains("Los datos se guardaron.", l_str)
        ' 801 now hangs on 803 and holds the new reading, joined as "803|reading".
        Assert.Equal("803|" & (l_dbl_actual + 10), String.Join("|", m_sit.Consultar("select id_equipo, horometroActual from equ_equipo where id=801").Rows(0).ItemArray))
        ' One trace of type 0 with that reading, its date stored as "yyyy-MM-dd HH:mm:ss".
        Assert.Equal(1L, m_sit.Valor("select count(*) from equ_trazabilidad where id_equipo=801 and id_tipoTrazabilidad=0 and horometro=" & (l_dbl_actual + 10) & " and fecha_ff='2024-06-12 09:30:00'"))
        ' Dismounting also takes a reading, here 20 above the start.
        l_str = f_str_enviar(l_nav, c_str_ruta, l_str, "txt_horometro=" & (l_dbl_actual + 20), "bti_desmontar")
        Assert.Contains("Los datos se guardaron.", l_str)
        ' id_equipo 0 means no parent.
        Assert.Equal(0L, m_sit.Valor("select id_equipo from equ_equipo where id=801"))
    End Sub

    <Fact>
    Public Sub Componente_lecturaNoMayorQueLaActual_seRechaza_ySinHorometroSeMonta()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = "forms/general/componente.aspx?c=doc/pop_componente.ascx&p=801"
        Dim l_dbl_actual As Double = f_dbl("select horometroActual from equ_equipo where id=801")
        ' A reading equal to the current one is rejected: it must be greater, e.g. current 500
        ' rejects 500.
        Dim l_str As String = f_str_enviar(l_nav, l_str_ruta, l_nav.Obtener(l_str_ruta).Texto, "bus_equipo$drd_lista=21", "txt_horometro=" & l_dbl_actual, "bti_montar")
        Assert.Contains("La lectura del horómetro no es válida", l_str)
        Assert.Equal(0L, m_sit.Valor("select count(*) from equ_equipo where id=801 and id_equipo=21"))
        l_str_ruta = "forms/general/componente.aspx?c=doc/pop_componente.ascx&p=802"
        l_str = l_nav.Obtener(l_str_ruta).Texto
        ' The quote after the name ensures the exact field; the page for 802 has no reading field.
        Assert.DoesNotContain("$txt_horometro""", l_str)
        ' Mounted without any reading.
        l_str = f_str_enviar(l_nav, l_str_ruta, l_str, "bus_equipo$drd_lista=803", "bti_montar")
        Assert.Contains("Los datos se guardaron.", l_str)
        Assert.Equal(803L, m_sit.Valor("select id_equipo from equ_equipo where id=802"))
    End Sub

    <Fact>
    Public Sub Componente_sinLectura_muestraElMensajeDelValidadorYNoMontaNiDesmonta()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Const c_str_ruta As String = "forms/general/componente.aspx?c=doc/pop_componente.ascx&p=801"
        ' Parent and reading joined into one value to compare before and after.
        Dim l_obj_antes As Object = m_sit.Valor("select id_equipo || '|' || horometroActual from equ_equipo where id=801")
        Dim l_str As String = l_nav.Obtener(c_str_ruta).Texto
        For Each l_str_boton As String In {"bti_montar", "bti_desmontar"}
            Assert.Contains("<li>Digite la lectura del horómetro del equipo.</li>", f_str_enviar(l_nav, c_str_ruta, l_str, "bus_equipo$drd_lista=803", "txt_horometro=", l_str_boton))
        Next
        ' Neither button changed parent or reading.
        Assert.Equal(l_obj_antes, m_sit.Valor("select id_equipo || '|' || horometroActual from equ_equipo where id=801"))
    End Sub

    <Fact>
    Public Sub UnificarEquipos_pasaLoDelOrigenAlElegidoYDesactivaElOrigen_enLasDosVentanas()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        ' Merge pop-up under equ for origin 804.
        Dim l_str_ruta As String = "forms/general/componente.aspx?c=equ/pop_unificarEquipos.ascx&p=804"
        Dim l_str As String = l_nav.Obtener(l_str_ruta).Texto
        Assert.Contains("Planta P-2 (duplicada)", l_str)
        ' The origin isn't offered as destination.
        Assert.DoesNotContain("<option value=""804"">", l_str)
        ' btn_unificar is a plain button, posted with its text.
        Assert.Contains("Los datos se guardaron.", f_str_enviar(l_nav, l_str_ruta, l_str, "bus_destino$drd_lista=41", "btn_unificar=Unificar"))
        ' Document, trace and cycle of 804 now point to 41, and 804 is inactive.
        Assert.Equal("41|41|41|False", String.Join("|", m_sit.Consultar("select (select id_equipo from doc_documento where id=803), (select id_equipo from equ_trazabilidad where id=813)," &
                                                                   " (select id_equipo from equ_cicloHorometro where id=803), (select active from equ_equipo where id=804)").Rows(0).ItemArray))
        ' The same merge under cat, for origin 805.
        l_str_ruta = "forms/general/componente.aspx?c=cat/pop_unificarEquipos.ascx&p=805"
        l_str = l_nav.Obtener(l_str_ruta).Texto
        ' 804, deactivated above, isn't offered either.
        Assert.DoesNotContain("<option value=""804"">", l_str)
        Assert.Contains("Los datos se guardaron.", f_str_enviar(l_nav, l_str_ruta, l_str, "bus_destino$drd_lista=802", "btn_unificar=Unificar"))
        Assert.Equal(False, m_sit.Valor("select active from equ_equipo where id=805"))
    End Sub

    <Fact>
    Public Sub UnificarEquipos_pasaTambienLosEventosVariablesYRespuestasDelOrigen()
        ' A fresh origin 806 for this test alone.
        m_sit.Consultar("insert into equ_equipo (id, equipo, active, id_empresa) values (806, 'Copia 806', 1, 1)")
        ' Each string opens an insert's column list; the loop appends the shared columns, giving
        ' each table a row 806 that points to equipment 806.
        For Each l_str As String In {"dis_evento (id, evento", "ort_reporteTecnico_variable (id, valor", "[doc_documento.ot_atributo] (id, valor"}
            m_sit.Consultar("insert into " & l_str & ", id_equipo, active, id_empresa) values (806, 'Copia 806', 806, 1, 1)")
        Next
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str_ruta As String = "forms/general/componente.aspx?c=equ/pop_unificarEquipos.ascx&p=806"
        ' Merges 806 into 803.
        f_str_enviar(l_nav, l_str_ruta, l_nav.Obtener(l_str_ruta).Texto, "bus_destino$drd_lista=803", "btn_unificar=Unificar")
        ' All three tables' rows moved to 803.
        Assert.Equal("803|803|803", String.Join("|", m_sit.Consultar("select (select id_equipo from dis_evento where id=806), (select id_equipo from ort_reporteTecnico_variable where id=806)," &
                                                                  " (select id_equipo from [doc_documento.ot_atributo] where id=806)").Rows(0).ItemArray))
    End Sub

    ''' <summary>The row index (Select$n) of the hour-meter grid's row with the given date.</summary>
    Private Shared Function f_int_fila(ByVal p_str_html As String, ByVal p_str_fecha As String) As Integer
        ' Finds "Select$n" in the row's link followed by the date cell; "<" ends the cell so a
        ' date can't match inside longer text.
        Dim l_mat As Match = Regex.Match(p_str_html, "Select\$(\d+)[^>]*>" & Regex.Escape(p_str_fecha) & "<")
        ' The date is the message when no row matches.
        Assert.True(l_mat.Success, p_str_fecha)
        Return CInt(l_mat.Groups(1).Value)
    End Function

    ''' <summary>Pattern of the hour-meter grid's cells of a reading: date, reading, cycle.</summary>
    Private Shared Function f_str_fila(ByVal p_str_fecha As String, ByVal p_str_horometro As String, ByVal p_str_ciclo As String) As String
        ' Reading and cycle go in unescaped, as they are plain digits.
        Return ">" & Regex.Escape(p_str_fecha) & "</td><td[^>]*>" & p_str_horometro & "</td><td[^>]*>" & p_str_ciclo & "<"
    End Function

    Private Shared Function f_bol_inhabilitado(ByVal p_str_html As String, ByVal p_str_boton As String) As Boolean
        ' A control disabled by ASP.NET gets the class aspNetDisabled; the pattern needs the name
        ' before the class.
        Return Regex.IsMatch(p_str_html, "name=""ctl_tab\$" & p_str_boton & """[^>]*class=""aspNetDisabled")
    End Function

    Private Function f_str_seleccionar(ByVal p_nav As Navegador, ByVal p_str_html As String, ByVal p_str_fecha As String) As String
        ' Selecting a grid row is a postback with "Select$n" as argument.
        Return f_str_enviar(p_nav, c_str_horometro, p_str_html, "__EVENTTARGET=ctl_tab$grd_horometro", "__EVENTARGUMENT=Select$" & f_int_fila(p_str_html, p_str_fecha))
    End Function

    <Fact>
    Public Sub HorometroEquipo_listaPorCiclo_agregaEditaYEliminaLecturas()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_str As String = l_nav.Obtener(c_str_horometro).Texto
        ' The current cycle 2 is listed newest first, with an "Evento" row between the two
        ' readings.
        Assert.Matches("(?s)" & f_str_fila("15/06/2024 02:30", "2120", "2") & ".*Evento.*" & f_str_fila("10/01/2024 08:00", "100", "2"), l_str)
        ' The older cycle's reading isn't on the first page.
        Assert.DoesNotContain(">10/01/2023 08:00<", l_str)
        ' Page 2 shows it, in cycle 1.
        Assert.Matches(f_str_fila("10/01/2023 08:00", "1000", "1"), f_str_enviar(l_nav, c_str_horometro, l_str, "__EVENTTARGET=ctl_tab$grd_horometro", "__EVENTARGUMENT=Page$2"))
        ' The dropdown posts its own __EVENTTARGET with the new value, switching to cycle 801.
        Dim l_str_ciclo As String = f_str_enviar(l_nav, c_str_horometro, l_str, "__EVENTTARGET=ctl_tab$bus_cicloHorometro$drd_lista", "bus_cicloHorometro$drd_lista=801")
        Assert.Contains(">10/01/2023 08:00<", l_str_ciclo)
        Assert.DoesNotContain(">10/05/2024 08:00<", l_str_ciclo)
        'Search by range of readings (decimals with the site's comma) and dates: 1000 and 1500 of 2023 (1200 is of 2024)
        Dim l_str_rango As String = f_str_enviar(l_nav, c_str_horometro, l_str, "txtNuevoHorometro=999,5", "txtHorometro_bus=1500,5", "fecFecha_bus$txt_fecha=31/12/2023", "btiAceptar")
        ' Two result rows: the "Select$" links followed by a date cell.
        Assert.Equal(2, Regex.Matches(l_str_rango, "Select\$\d+[^>]*>\d\d/").Count)
        Assert.Matches(f_str_fila("10/03/2023 08:00", "1500", "1"), l_str_rango)
        'New reading: into the current cycle, and the equipment's current reading
        l_str = f_str_enviar(l_nav, c_str_horometro, l_str, "btnNuevo")
        l_str = f_str_enviar(l_nav, c_str_horometro, l_str, "txtNuevoHorometro=2400", "fecFecha$txt_fecha=01/08/2024", "fecFecha$txt_hora=07:00", "btiAceptar")
        Assert.Matches(f_str_fila("01/08/2024 07:00", "2400", "2"), l_str)
        ' Trace type 2 in cycle 802, and the equipment's current reading becomes 2400.
        Assert.Equal("2|802|2400", String.Join("|", m_sit.Consultar("select id_tipoTrazabilidad, id_cicloHorometro, (select horometroActual from equ_equipo where id=803) from equ_trazabilidad where id_equipo=803 and horometro=2400").Rows(0).ItemArray))
        'Edit one
        l_str = f_str_seleccionar(l_nav, l_str, "10/03/2024 08:00")
        ' Selecting loads the reading 800 into the form.
        Assert.Contains("value=""800""", l_str)
        l_str = f_str_enviar(l_nav, c_str_horometro, l_str, "txtNuevoHorometro=850", "fecFecha$txt_fecha=11/03/2024", "fecFecha$txt_hora=08:00", "btiAceptar")
        Assert.Matches(f_str_fila("11/03/2024 08:00", "850", "2"), l_str)
        ' Trace row 809 holds the new value.
        Assert.Equal(850.0, f_dbl("select horometro from equ_trazabilidad where id=809"))
        'Delete one without origin; one with an origin can't be
        Assert.True(f_bol_inhabilitado(f_str_seleccionar(l_nav, l_str, "15/06/2024 02:30"), "btnEliminar"))
        l_str = f_str_seleccionar(l_nav, l_str, "10/02/2024 08:00")
        l_str = f_str_enviar(l_nav, c_str_horometro, l_str, "btnEliminar")
        Assert.DoesNotContain(">10/02/2024 08:00<", l_str)
        ' The deleted row 808 stays, with active False.
        Assert.Equal(False, m_sit.Valor("select active from equ_trazabilidad where id=808"))
    End Sub

    <Fact>
    Public Sub HorometroEquipo_lecturaVaciaSeRechaza_yElTecnicoSoloAgrega()
        Dim l_nav As Navegador = m_sit.f_nav_ingresado("admin")
        Dim l_obj_cantidad As Object = m_sit.Valor("select count(*) from equ_trazabilidad where id_equipo=803")
        Dim l_str As String = f_str_enviar(l_nav, c_str_horometro, l_nav.Obtener(c_str_horometro).Texto, "btnNuevo")
        l_str = f_str_enviar(l_nav, c_str_horometro, l_str, "txtNuevoHorometro=", "fecFecha$txt_fecha=01/09/2024", "fecFecha$txt_hora=07:00", "btiAceptar")
        ' An empty reading is refused with its message.
        Assert.Contains("Digite la lectura del horómetro del equipo.", l_str)
        l_str = f_str_enviar(l_nav, c_str_horometro, l_str, "txtNuevoHorometro=2600", "fecFecha$txt_fecha=", "fecFecha$txt_hora=", "btiAceptar")
        ' An empty date trips its required validator.
        Assert.Contains("rfv_fecha"" style=""color:Red;"">La fecha es obligatoria.<", l_str)
        ' Neither attempt stored a reading.
        Assert.Equal(l_obj_cantidad, m_sit.Valor("select count(*) from equ_trazabilidad where id_equipo=803"))
        l_nav = m_sit.f_nav_ingresado("tecnico")
        l_str = l_nav.Obtener(c_str_horometro).Texto
        ' The technician can add readings.
        Assert.False(f_bol_inhabilitado(l_str, "btnNuevo"))
        l_str = f_str_seleccionar(l_nav, l_str, "10/04/2024 08:00")
        ' But on a selected reading both delete and save are disabled; And evaluates both checks.
        Assert.True(f_bol_inhabilitado(l_str, "btnEliminar") And f_bol_inhabilitado(l_str, "btiAceptar"))
        ' The disabled button's click is posted anyway.
        f_str_enviar(l_nav, c_str_horometro, l_str, "btnEliminar")
        ' Row 810 is still active.
        Assert.Equal(True, m_sit.Valor("select active from equ_trazabilidad where id=810"))
    End Sub

End Class
