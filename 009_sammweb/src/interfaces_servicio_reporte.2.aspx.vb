Imports capadatos
Imports capadatos.samm_datos
Imports samm_logica
Imports System
Imports System.Data


Partial Class interfaces_servicio_reporte
    Inherits FormularioASPX

#Region "Propiedades"
    ''' <summary>
    ''' indica si el sitio que esta ingresando es de un proveedor, para saber si debe dejar Editar el formulario
    ''' </summary>
    Private Property a_bol_esproveedor() As Boolean
        Get
            ' ViewState returns Nothing for a key that was never set, and the implicit conversion
            ' turns it into False. A new page therefore starts as not a supplier.
            Return ViewState("a_bol_esproveedor")
        End Get
        Set(ByVal value As Boolean)
            ViewState("a_bol_esproveedor") = value
        End Set
    End Property
    Private Property a_bol_mostrarLista() As Boolean
        Get
            Return ViewState("a_bol_mostrarLista")
        End Get
        Set(ByVal value As Boolean)
            ViewState("a_bol_mostrarLista") = value
        End Set
    End Property
    ''' <summary>
    ''' lista de tecnicos ingresados en la ot 
    ''' </summary>
    Private Property a_dtt_tecnicos() As DataTable
        Get
            ' The getter returns the same DataTable instance that ViewState holds. Columns and
            ' rows added through it are kept and saved at the end of the request without
            ' reassigning the property. It stays Nothing until s_cargartecnicos builds it.
            Return ViewState("a_dtt_tecnicos")
        End Get
        Set(ByVal p_dtt_valores As DataTable)
            ViewState("a_dtt_tecnicos") = p_dtt_valores
        End Set
    End Property
    ''' <summary>
    ''' id de los temarios para relacionar los checklist al tercero
    ''' </summary>
    Private Property a_dtt_lChequeo() As DataTable
        Get
            Return ViewState("a_dtt_lChequeo")
        End Get
        Set(ByVal p_dtt_valores As DataTable)
            ViewState("a_dtt_lChequeo") = p_dtt_valores
        End Set
    End Property
    ''' <summary>
    ''' Almacenar las variables de los Defecto Encontrado
    ''' </summary>
    Private Property a_arr_txtDefecto() As Array
        Get
            Return ViewState("a_arr_txtDefecto")
        End Get
        Set(ByVal p_arr_valores As Array)
            ViewState("a_arr_txtDefecto") = p_arr_valores
        End Set
    End Property
    ''' <summary>
    ''' Almacenar las variables de los Defecto Recomendacion
    ''' </summary>
    Private Property a_arr_txtDefectoRec() As Array
        Get
            Return ViewState("a_arr_txtDefectoRec")
        End Get
        Set(ByVal p_arr_valores As Array)
            ViewState("a_arr_txtDefectoRec") = p_arr_valores
        End Set
    End Property
    ''' <summary>
    ''' Almacenar las variables de los Defecto Compromiso
    ''' </summary>
    Private Property a_arr_txtDefectoCom() As Array
        Get
            Return ViewState("a_arr_txtDefectoCom")
        End Get
        Set(ByVal p_arr_valores As Array)
            ViewState("a_arr_txtDefectoCom") = p_arr_valores
        End Set
    End Property
    ''' <summary>
    ''' almacena datos de las actividades, para ser ingresados al formulario
    ''' </summary>
    Private Property a_dtt_actividades() As DataTable
        Get
            Return ViewState("a_dtt_actividades")
        End Get
        Set(ByVal p_dtt_valores As DataTable)
            ViewState("a_dtt_actividades") = p_dtt_valores
        End Set
    End Property
    ''' <summary>
    ''' almacena  los catalogos Sugeridos 
    ''' </summary>
    Private Property a_dtt_catalogoSug() As DataTable
        Get
            Return ViewState("a_dtt_catalogoSug")
        End Get
        Set(ByVal p_dtt_valores As DataTable)
            ViewState("a_dtt_catalogoSug") = p_dtt_valores
        End Set
    End Property
    ''' <summary>
    ''' almacena si muestra verResultados en reporte de Diagnostico
    ''' </summary>
    Public Property a_bol_verResultados() As Boolean
        Get
            Return ViewState("a_bol_verResultados")
        End Get
        Set(ByVal p_dtt_valores As Boolean)
            ViewState("a_bol_verResultados") = p_dtt_valores
        End Set
    End Property
    ''' <summary>
    ''' almacena si crea evaluacion en reporte de Diagnostico
    ''' </summary>
    Public Property a_bol_creaEvaluacion() As Boolean
        Get
            Return ViewState("a_bol_creaEvaluacion")
        End Get
        Set(ByVal p_dtt_valores As Boolean)
            ViewState("a_bol_creaEvaluacion") = p_dtt_valores
        End Set
    End Property
    ''' <summary>
    ''' almacena la cantidad de registros de la variable cliente
    ''' </summary>
    Private Property a_int_cantidadReg() As Integer
        Get
            ' An unset key converts to 0.
            Return ViewState("a_int_cantidadReg")
        End Get
        Set(ByVal p_dtt_valores As Integer)
            ViewState("a_int_cantidadReg") = p_dtt_valores
        End Set
    End Property

    Private Property a_int_id_reporte() As Integer
        Get
            Return ViewState("a_int_id_reporte")
        End Get
        Set(ByVal p_dtt_valores As Integer)
            ViewState("a_int_id_reporte") = p_dtt_valores
        End Set
    End Property
    ''' <summary>
    ''' almacena los temparios ingresados 
    ''' </summary>
    Private Property a_dtt_tiempos() As DataTable
        Get
            Return ViewState("a_dtt_tiempos")
        End Get
        Set(ByVal p_dtt_tiempos As DataTable)
            ViewState("a_dtt_tiempos") = p_dtt_tiempos
        End Set
    End Property
    ''' <summary>
    ''' almacena si el numero de servicio esta abierto para ser reportado
    ''' </summary>
    Private Property a_bol_puedeeditar() As Boolean
        Get
            ' Reads False until s_usuariovalidoreportar runs, so any earlier check treats the
            ' report as not editable.
            Return ViewState("a_bol_puedeeditar")
        End Get
        Set(ByVal p_bol_puedeeditar As Boolean)
            ViewState("a_bol_puedeeditar") = p_bol_puedeeditar
        End Set
    End Property
    ''' <summary>
    ''' almacena los gastos ingresados en la ot
    ''' </summary>
    Private Property a_dtt_gastos() As DataTable
        Get
            Return ViewState("a_dtt_gastos")
        End Get
        Set(ByVal p_dtt_valores As DataTable)
            ViewState("a_dtt_gastos") = p_dtt_valores
        End Set
    End Property
    ''' <summary>
    ''' almacena si cuando consulta los checklist hay registros
    ''' </summary>
    Private Property a_bol_noexisteChequeo() As Boolean
        Get
            Return ViewState("a_bol_noexisteChequeo")
        End Get
        Set(ByVal p_bol_puedeeditar As Boolean)
            ViewState("a_bol_noexisteChequeo") = p_bol_puedeeditar
        End Set
    End Property
    ''' <summary>
    ''' almacena las fallas reportadas
    ''' </summary>
    Private Property a_dtt_fallas() As DataTable
        Get
            Return ViewState("a_dtt_fallas")
        End Get
        Set(ByVal p_dtt_fallas As DataTable)
            ViewState("a_dtt_fallas") = p_dtt_fallas
        End Set
    End Property
    Private Property a_str_conVal() As String
        Get
            Return ViewState("a_str_conVal")
        End Get
        Set(ByVal p_str_conVal As String)
            ViewState("a_str_conVal") = p_str_conVal
        End Set
    End Property
    ''' <summary>
    ''' almacena los id de temparios configurados 
    ''' </summary>
    Private Property a_str_valores() As String
        Get
            Return ViewState("a_str_valores")
        End Get
        Set(ByVal p_dtt_valores As String)
            ViewState("a_str_valores") = p_dtt_valores
        End Set
    End Property
    Private Property a_str_valoresIngre() As String
        Get
            Return ViewState("a_str_valoresIngre")
        End Get
        Set(ByVal p_dtt_valores As String)
            ViewState("a_str_valoresIngre") = p_dtt_valores
        End Set
    End Property

    ''' <summary>
    ''' almacena los datos ingresados 
    ''' </summary>
    Private Property a_dtt_valoresAnte() As Data.DataTable
        Get
            Return ViewState("a_dtt_valoresAnte")
        End Get
        Set(ByVal p_dtt_valores As Data.DataTable)
            ViewState("a_dtt_valoresAnte") = p_dtt_valores
        End Set
    End Property
    Private Property a_equ_equipo() As equ_equipo
        Get
            Return ViewState("a_equ_equipo")
        End Get
        Set(ByVal p_equ_equipo As equ_equipo)
            ' The equ_equipo instance stored here must be serializable, because ViewState persists
            ' it in the page between postbacks.
            ViewState("a_equ_equipo") = p_equ_equipo
        End Set
    End Property
    ''' <summary>
    ''' Guarda los temarios configurados para el estado del NS 
    ''' </summary>

    Private Property cbl_checkTemp() As CheckBoxList
        Get
            Return ViewState("cbl_checkTemp")
        End Get
        Set(ByVal p_strequipo As CheckBoxList)
            ViewState("cbl_checkTemp") = p_strequipo
        End Set
    End Property
    ''' <summary>
    ''' Guarda los temarios configurados para el estado del NS 
    ''' </summary>
    Private Property cbl_checkTempAll() As CheckBoxList
        Get
            Return ViewState("cbl_checkTempAll")
        End Get
        Set(ByVal p_strequipo As CheckBoxList)
            ViewState("cbl_checkTempAll") = p_strequipo
        End Set
    End Property
    Private Property str_selectedAllItem() As String
        Get
            Return ViewState("str_selectedAllItem")
        End Get
        Set(ByVal p_dtt_valores As String)
            ViewState("str_selectedAllItem") = p_dtt_valores
        End Set
    End Property
    Private Property str_selectedItem() As String
        Get
            Return ViewState("str_selectedItem")
        End Get
        Set(ByVal p_dtt_valores As String)
            ViewState("str_selectedItem") = p_dtt_valores
        End Set
    End Property

    Public Property a_str_parametrosLink() As String
        Get
            ' The ViewState key differs from the property name. Code that reads the bag directly
            ' must use "a_str_parametrosLinkBarra".
            Return ViewState("a_str_parametrosLinkBarra")
        End Get
        Set(ByVal p_str_parametrosLinkBarra As String)
            ViewState("a_str_parametrosLinkBarra") = p_str_parametrosLinkBarra
        End Set
    End Property
    Private Property m_int_controlTiempo() As Integer
        Get
            Return ViewState("m_int_controlTiempo")
        End Get
        Set(ByVal p_dtt_valores As Integer)
            ViewState("m_int_controlTiempo") = p_dtt_valores
        End Set
    End Property


    Private Property t_int_componente() As Integer
        Get
            Return ViewState("t_int_componente")
        End Get
        Set(ByVal p_dtt_valores As Integer)
            ViewState("t_int_componente") = p_dtt_valores
        End Set
    End Property

    Private Property t_bol_primercambio() As Boolean
        Get
            Return ViewState("t_bol_primercambio")
        End Get
        Set(ByVal p_bol_valores As Boolean)
            ViewState("t_bol_primercambio") = p_bol_valores
        End Set
    End Property
    Private Property t_dtt_estadoanterior() As DataTable
        Get
            Return ViewState("t_dtt_estadoanterior")
        End Get
        Set(ByVal p_dtt_estadoanterior As DataTable)
            ViewState("t_dtt_estadoanterior") = p_dtt_estadoanterior
        End Set
    End Property

#End Region

#Region "Eventos"

    ''' <summary>
    ''' valida si el usuario puede reportar el servicio, cuando es un proveedor valida que la ot o el equipo le pertenezcan
    ''' </summary>
    Private Sub s_usuariovalidoreportar()
        Dim int_idProveedor As Integer = f_int_proveedorAutenticado()
        ' Start as editable and not a supplier. A user with no authenticated supplier, or whose
        ' tercero is not flagged as supplier, keeps editing rights whenever the document itself is
        ' editable.
        a_bol_puedeeditar = True
        a_bol_esproveedor = False
        ' The document state is checked first. When the document cannot be edited, nobody may edit
        ' it, supplier or not.
        If samm_logica.Documento.f_bln_puedeEditar(New doc_documento(Me.Request.QueryString("idot"), -1)) Then
            If int_idProveedor > 0 Then
                Dim obj_tercero As New ter_tercero(int_idProveedor, -1)
                If obj_tercero.a_bol_esProveedor Then
                    Dim obj_ot As New doc_documento_ot(Me.Request.QueryString("idot"), -1)
                    Dim obj_equipo As New equ_equipo(obj_ot.a_int_id_equipo, -1)
                    ' And binds tighter than Or, so this means: the OT's supplier is this one, or
                    ' the equipment exists and its service tercero is this one. Neither operator
                    ' short-circuits, so both sides are always evaluated.
                    If obj_ot.a_int_id_tercero_proveedor = int_idProveedor Or obj_equipo.a_int_id > 0 And obj_equipo.a_int_id_tercero_servicio = int_idProveedor Then
                        a_bol_puedeeditar = True
                        a_bol_esproveedor = True
                    Else
                        a_bol_puedeeditar = False
                        msg_Error.InnerText = f_str_textoDesdeArchivoRecurso("res_mensajes", "tecnicoproreporte")
                        lnk_guardar.Enabled = False
                        lnk_firmar.Enabled = False
                    End If
                End If
            End If
        Else
            a_bol_puedeeditar = False
            msg_Error.InnerText = f_str_textoDesdeArchivoRecurso("res_mensajes", "estadonoreportar")
            lnk_guardar.Enabled = False
            lnk_firmar.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' valida los parametros del sistema para saber que secciones se deben mostrar dependiendo de la empresa
    ''' </summary>
    Private Sub s_mostrarsecciones()
        Dim strOpcionConfig As String
        strOpcionConfig = samm_logica.Aplicacion.f_str_parametroGeneral(enu_config.interfaceReporte.ToString, "ots", f_str_empresaActual())
        div_info.Visible = True
        div_tecnicos.Visible = False
        div_sugeridos.Visible = False
        div_canalServicio.Visible = False
        div_evaluacion.Visible = False
        ' div_tecnicos was just set to False, so these lines hide every optional section. The loop
        ' below then turns on only the configured ones, so this reset must stay before the loop.
        div_chequeo.Visible = div_tecnicos.Visible
        div_tiempos.Visible = div_tecnicos.Visible
        div_variables.Visible = div_tecnicos.Visible
        div_sec_horometro.Visible = False
        div_Estado.Visible = div_tecnicos.Visible
        div_fallas.Visible = div_tecnicos.Visible
        div_gastos.Visible = div_tecnicos.Visible
        Dim filaOpcion As String
        ' Each comma-separated entry must be an integer, because the CType conversion throws on an
        ' empty or non-numeric entry. Codes with no matching Case are ignored.
        For Each filaOpcion In strOpcionConfig.Split(",")
            Select Case CType(filaOpcion, Int32)
                ' The literal 3 is the checklist section code. s_cargarsecciones matches the same
                ' literal, so both must change together.
                Case 3
                    div_chequeo.Visible = True
                    Continue For
                Case enu_interfaceReporte.encabezado
                    div_info.Visible = True
                    Continue For
                Case enu_interfaceReporte.fallas
                    div_fallas.Visible = True
                    Continue For
                Case enu_interfaceReporte.tecnicos
                    div_tecnicos.Visible = True
                    Continue For
                Case enu_interfaceReporte.temarios
                    div_tiempos.Visible = True
                    Continue For
                Case enu_interfaceReporte.variables
                    div_variables.Visible = True
                    Continue For
                Case enu_interfaceReporte.estado
                    div_Estado.Visible = True
                    Continue For
                Case enu_interfaceReporte.horometro
                    Dim obj_ot As doc_documento_ot
                    obj_ot = New doc_documento_ot(Request.QueryString("idot"), f_int_usuarioActual)
                    ' The hour-meter section appears only when the OT's equipment manages an hour
                    ' meter, even if the section is configured.
                    If Equipo.f_bol_manejaHorometro(obj_ot.a_int_id_equipo, False) Then
                        div_sec_horometro.Visible = True
                    Else
                        div_sec_horometro.Visible = False
                    End If
                    Continue For
                Case enu_interfaceReporte.gastos_viaticos
                    div_gastos.Visible = True
                    Continue For
                Case enu_interfaceReporte.encuesta_satis
                    div_evaluacion.Visible = True
                    Continue For

                ' Compromise and recommendation controls are only switched on here and never
                ' reset, so their hidden state depends on the markup defaults.
                Case enu_interfaceReporte.compromisos
                    lbl_compromisos.Visible = True
                    txt_compromisos.Visible = True
                    div_defectoCom.Visible = True
                    chb_recordarCompromiso.Visible = True
                    Continue For
                Case enu_interfaceReporte.recomendaciones
                    lbl_recomendaciones.Visible = True
                    txt_recomendaciones.Visible = True
                    div_defectoRec.Visible = True
                    chb_recordarRecomendaciones.Visible = True
                    Continue For

                Case enu_interfaceReporte.sugeridos
                    div_sugeridos.Visible = True
                    Continue For
                Case enu_interfaceReporte.canal_servicio
                    div_canalServicio.Visible = True
                    ' The channel dropdown is bound only when this section is configured.
                    s_ejecutaCanalServicio()
                    Continue For
                ' These three cases have no Continue For. It is not needed, since nothing follows
                ' the Select in the loop body.
                Case enu_interfaceReporte.codigo_seguimiento
                    lbl_codigo.Visible = True
                    txt_codigo.Visible = True
                    div_defectoCod.Visible = True
                Case enu_interfaceReporte.comentario_notiflujo
                    lbl_comentario.Visible = True
                    txt_comentario.Visible = True
                    div_defectoComentario.Visible = True
                Case enu_interfaceReporte.diagnostico_reporte
                    lbl_diagnostico.Visible = True
                    txt_diagnostico.Visible = True
                Case enu_interfaceReporte.SinConfigurar
                    Continue For
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Cargar las secciones que tiene contempladas la configuracion, por lo general es para realizar un reporte de no conformidades. 
    ''' </summary>
    ''' <remarks>Las secciones son mostrados exactamente en el orden del parametro de sistema  que lo controla, por lo tanto requieren de manejo diferente al estandar
    ''' </remarks>
    Private Sub s_cargarsecciones()
        ' Stays True unless the technicians section is configured. When that section is absent,
        ' technicians are still bound from "prog" after the loop.
        Dim bol_cargarTecnico = True
        Dim strOpcionConfig As String
        strOpcionConfig = samm_logica.Aplicacion.f_str_parametroGeneral(enu_config.interfaceReporte.ToString, "ots", f_str_empresaActual())
        Dim filaOpcion As String
        'carga las seccione s que estan configuradas
        For Each filaOpcion In strOpcionConfig.Split(",")
            Select Case CType(filaOpcion, Int32)
                Case enu_interfaceReporte.SinConfigurar
                    Continue For
                Case 3 '"chequeo"
                    s_cargarchequeo()
                    Continue For
                Case enu_interfaceReporte.fallas
                    s_cargarFalla()
                    Continue For
                Case enu_interfaceReporte.tecnicos
                    ' Clearing the flag keeps the post-loop block from binding the programming a
                    ' second time.
                    bol_cargarTecnico = False
                    ' "prog" takes precedence. When it is present, the grid comes from that
                    ' programming and the day-based lookup in s_cargartecnicos is skipped.
                    If Me.Request.QueryString("prog") <> "" Then
                        s_enlazarDesdeProgramacion(Me.Request.QueryString("prog"))
                    Else
                        s_cargartecnicos()
                    End If
                    Continue For
                Case enu_interfaceReporte.temarios
                    s_cargartiempos()
                    validarCheck(Nothing)
                    s_mostrarValoresdeTemparios()
                    Continue For
                Case enu_interfaceReporte.variables
                    s_cargarVariables()
                    Continue For
                Case enu_interfaceReporte.estado
                    s_cargarEquipos()
                    Continue For
                Case enu_interfaceReporte.gastos_viaticos
                    s_cargarSubCat()
                    s_cargarGastos("")
                    Continue For
                Case enu_interfaceReporte.encuesta_satis
                    s_cargarEncuesta()
                    Continue For
                Case enu_interfaceReporte.tareas_ejecutadas
                    s_cargarTarea()
                    Continue For
                Case enu_interfaceReporte.sugeridos
                    s_ejecutaCatalogos(False)

                    s_cargar_tipo_catalogo()
                    s_cargar_datos_documentos()
                    Continue For
            End Select
        Next
        If bol_cargarTecnico Then
            If Me.Request.QueryString("prog") <> "" Then
                s_enlazarDesdeProgramacion(Me.Request.QueryString("prog"))
            End If
        End If
    End Sub


    Private Sub s_ejecutaCanalServicio()
        Dim dtt_canales As DataTable
        ' Only active channels of the user's company are listed.
        dtt_canales = samm_datos.ort_canalAtencion.f_dttort_canalAtenciones("active = 1", "", "id, canalAtencion", f_str_empresaUsuario())
        drp_canalServicio.DataSource = dtt_canales
        drp_canalServicio.DataTextField = "canalAtencion"
        drp_canalServicio.DataValueField = "id"
        drp_canalServicio.DataBind()
        ' Inserted after DataBind, because DataBind replaces the item list. The "0" value marks no
        ' selection.
        drp_canalServicio.Items.Insert(0, New ListItem("-Seleccione-", "0"))
    End Sub

    Private Sub cargarDrptecnicos()
        Dim str_urlPath As String
        ' The preference key is the enum name, an underscore and the page file name without its
        ' extension. For /sitio/interfaces_servicio_reporte.aspx the key is
        ' frm_reporteOT_interfaces_servicio_reporte.
        str_urlPath = HttpContext.Current.Request.Url.AbsolutePath
        Dim obj_arr = str_urlPath.Split("/")
        Dim file_nombrePagina = obj_arr(obj_arr.Length() - 1)
        Dim obj_arrPagina = file_nombrePagina.Split(".")
        Dim file_nombre = enu_preferencias.frm_reporteOT.ToString() + "_" + obj_arrPagina(0)

        Dim str_valoresPref As String
        str_valoresPref = f_str_leerPreferencia(file_nombre)
        Dim arr_param = str_valoresPref.Split(",")
        ' The preference is applied only when it has at least two comma-separated values. The
        ' first value must parse as a Boolean, or CType throws.
        If arr_param.Length() > 1 Then
            chb_grupo.Checked = CType(arr_param(0), Boolean)
            Dim str_grupo As String = ""
            str_grupo = seleccionarGrupoUsuario()
        End If
    End Sub
    ''' <summary>
    ''' carga los tecnicos que le fueron asignados a la ot 
    ''' </summary>
    Private Sub s_cargartecnicos(Optional ByVal p_bol_fecha As Boolean = False)
        Dim dt_inicio As DateTime
        Dim str_fechaHoraIni As String
        cargarDrptecnicos()
        ' The table is rebuilt on every call, so the condition below always holds and the list is
        ' reloaded from scratch each time.
        a_dtt_tecnicos = New DataTable
        a_dtt_tecnicos.Columns.Add("tecnico")
        a_dtt_tecnicos.Columns.Add("id")
        If a_dtt_tecnicos.Rows.Count = 0 Or p_bol_fecha Then
            ' The day defaults to today at midnight. The value passes through a dd/MM/yyyy string,
            ' so the current culture must be able to parse that format.
            dt_inicio = Now.ToString("dd/MM/yyyy 00:00")
            str_fechaHoraIni = txt_inicio.Text + " " + txt_horaInicio.Text
            ' The entered start is used only when both the start and end dates are filled. Its
            ' time is dropped, so a start at 14:30 on day D searches from D at 00:00.
            If Not String.IsNullOrEmpty(str_fechaHoraIni) AndAlso str_fechaHoraIni <> " " AndAlso txt_inicio.Text <> "" AndAlso txt_fin.Text <> "" Then
                dt_inicio = CType(txt_inicio.Text + " " + txt_horaInicio.Text, DateTime).ToString("dd/MM/yyyy 00:00")
            End If
            Dim dtt_programacion As DataTable
            dtt_programacion = Nothing
            If Me.Request.QueryString("idot") > 0 Then
                ' The window runs from that day at 00:00 up to, but not including, the next day at
                ' 00:00. It covers active type-3 programming for this OT, so only technicians
                ' scheduled that day are listed.
                dtt_programacion = samm_datos.ort_programacion.f_dttort_programaciones(" desde_fh >=" + samm_datos.Idae.f_str_fechaBD_hora(dt_inicio) + " and desde_fh<" + samm_datos.Idae.f_str_fechaBD_hora(dt_inicio.AddDays(1)) + " " + _
                 " and id_tipoprogramacion in (3) and active=1 " + _
                 "and [id_documento.ot]= " + CInt(Me.Request.QueryString("idot")).ToString(), , "seg_usuario_nombre as nombre ,id_usuario as id,seg_usuario_usuario as usuario", "")
            End If


            ' When idProgramacion is given, this query replaces any result above and is not
            ' filtered by OT.
            If Me.Request.QueryString("idProgramacion") > 0 Then
                dtt_programacion = samm_datos.ort_programacion.f_dttort_programaciones(" desde_fh >=" + samm_datos.Idae.f_str_fechaBD_hora(dt_inicio) + " and desde_fh<" + samm_datos.Idae.f_str_fechaBD_hora(dt_inicio.AddDays(1)) + " " + _
                 " and id_tipoprogramacion in (3) and active=1 ", , "seg_usuario_nombre as nombre ,id_usuario as id,seg_usuario_usuario as usuario", "")
            End If

            If dtt_programacion IsNot Nothing Then
                For Each fila_programacion As DataRow In dtt_programacion.Rows
                    a_dtt_tecnicos.Rows.Add(a_dtt_tecnicos.NewRow())
                    a_dtt_tecnicos.Rows(a_dtt_tecnicos.Rows.Count - 1).Item("tecnico") = fila_programacion("nombre")
                    ' The id column holds "usuario|id", for example "tec1|42", so readers of this
                    ' grid must split on "|".
                    a_dtt_tecnicos.Rows(a_dtt_tecnicos.Rows.Count - 1).Item("id") = fila_programacion("usuario") & "|" & fila_programacion("id")
                Next
            End If

            Dim obj_documentoOt As doc_documento
            Dim obj_usuario As seg_usuario
            ' First fallback: the OT's assigned user. It applies only when idot is present and
            ' nobody was scheduled.
            If a_dtt_tecnicos.Rows.Count = 0 And Me.Request.QueryString("idot") <> "" Then
                obj_documentoOt = New doc_documento(Me.Request.QueryString("idot"), -1)
                If obj_documentoOt.a_int_id_usuario_asignado > 0 Then
                    obj_usuario = New seg_usuario(obj_documentoOt.a_int_id_usuario_asignado, -1)
                    a_dtt_tecnicos.Rows.Add(a_dtt_tecnicos.NewRow())
                    a_dtt_tecnicos.Rows(a_dtt_tecnicos.Rows.Count - 1).Item("tecnico") = obj_usuario.a_str_nombre
                    a_dtt_tecnicos.Rows(a_dtt_tecnicos.Rows.Count - 1).Item("id") = obj_usuario.a_str_usuario & "|" & obj_usuario.a_int_id
                End If
            End If

            ' Last fallback: the signed-in user. This guarantees the grid always has at least one
            ' row.
            If a_dtt_tecnicos.Rows.Count = 0 Then
                obj_usuario = New seg_usuario(f_int_usuarioActual, -1)
                a_dtt_tecnicos.Rows.Add(a_dtt_tecnicos.NewRow())
                a_dtt_tecnicos.Rows(a_dtt_tecnicos.Rows.Count - 1).Item("tecnico") = obj_usuario.a_str_nombre
                a_dtt_tecnicos.Rows(a_dtt_tecnicos.Rows.Count - 1).Item("id") = obj_usuario.a_str_usuario & "|" & obj_usuario.a_int_id
            End If
        End If
        s_cargargrillatecnicos()
    End Sub

    Private Sub s_cargargrillatecnicos()
        grd_tecnicos.DataSource = a_dtt_tecnicos
        grd_tecnicos.DataBind()
    End Sub

#End Region

End Class
