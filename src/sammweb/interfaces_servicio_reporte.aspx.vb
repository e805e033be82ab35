' Builds and saves a technician service report, either for a work order given by the idot query
' value or for a calendar programming given by idProgramacion, and can also tie it to a
' programming in Prog. On the first request Page_Load checks whether the user may report, then
' shows and loads the sections listed in the interfaceReporte parameter. Later postback handlers
' edit tables kept in ViewState: technicians, activities, expenses, failures and suggested
' catalogs. Saving and signing both run f_str_validaciones and f_str_ajustarTiempoGuardar, then
' create the report through the IDiarioTecnico object from FabricaDiarioTecnico.
' f_str_guardarSecciones then writes every visible section against the new report id. Saving
' redirects back to the order or the calendar, while signing opens the report viewer, or a signing
' app when the browser's user agent contains Android.
Option Explicit On
Imports samm_logica
Imports capaDatos.ConexionBD
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports capadatos
Imports capadatos.samm_datos
Imports System
Imports System.Data
Imports samm_web.web
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports reportes.samm_logica
Imports reportes
Imports xi = System.Web.UI.WebControls
Imports sc = capadatos.samm_datos

Partial Public Class interfaces_servicio_reporte
    Inherits FormularioASPX
    Implements System.Web.SessionState.IRequiresSessionState
#Region " Declaraciones "
    ''' <summary>
    ''' Technician ids in a_dtt_tecnicos, and the values in drp_tecnicos, join the user name and the
    ''' numeric user id with this same character, for example tec01|15. When a report is created,
    ''' only the part before the character is sent.
    ''' </summary>
    Private Const m_str_separadorTecnicos As String = "|"
#End Region

#Region "Controles"
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    ''' <summary>
    ''' hdd_oriY and hdd_oriX are passed unchanged to every report creation call, Y before X. They
    ''' are read from the posted hidden fields at the moment the report is created.
    ''' </summary>
    Protected WithEvents hdd_oriY As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents hdd_oriX As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents img_sammLogo As Global.System.Web.UI.WebControls.Image
    Protected WithEvents hyp_link As Global.System.Web.UI.WebControls.HyperLink
    Protected WithEvents lbl_infoOT As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txt_descripcionOT As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lnk_equipo As Global.System.Web.UI.WebControls.HyperLink
    Protected WithEvents sec_infoOT As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txt_columnasH As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents rbl_columnas As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents Span2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lnk_Archivo As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents div_Archivo As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents div2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents RadioButtonList1 As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents div3 As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents saveIcon As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents loaderG As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' s_usuariovalidoreportar disables lnk_guardar and lnk_firmar when this user may not report
    ''' the order. Their click handlers run the same validations before they create anything.
    ''' </summary>
    Protected WithEvents lnk_guardar As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents signIconI As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents signIcon As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lnk_firmar As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents lnk_cancela As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents frm_main As Global.System.Web.UI.HtmlControls.HtmlForm
#End Region

    Public Sub New()
    End Sub

#Region "Propiedades"
    ''' <summary>
    ''' indica si el sitio que esta ingresando es de un proveedor, para saber si debe dejar Editar el formulario
    ''' </summary>
    Private Property a_bol_esproveedor() As Boolean
        Get
            ' Each property in this region reads and writes ViewState under a key equal to its own
            ' name; a_str_parametrosLink is the one exception. Values therefore survive postbacks
            ' of this page only. An unset Boolean reads as False, an unset Integer as 0, and an
            ' unset DataTable, String or object as Nothing.
            Return ViewState("a_bol_esproveedor")
        End Get
        Set(ByVal value As Boolean)
            ViewState("a_bol_esproveedor") = value
        End Set
    End Property
    ''' <summary>
    ''' s_cargarchequeo sets this to True when the order already has linked checklists and the first
    ''' one is preselected.
    ''' </summary>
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
            ' Columns are tecnico (the display name) and id (usuario|id). The table is filled by
            ' s_cargartecnicos, s_enlazarDesdeProgramacion and drp_tecnicos_SelectedIndexChanged,
            ' and grd_tecnicos_RowCommand removes rows from it. When the rep_creacion parameter
            ' contains 2, report creation sends the user-name part of every row.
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
            ' Holds the attribute rows of the list chosen in drp_chequeo, exactly as bound to
            ' grd_chequeo. grd_chequeo_RowDataBound reads columns such as valor, valordefecto,
            ' obligatorio and cat_atributo_id_tipoAtributo from these rows.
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
            ' f_arr_textosDefecto returns these texts in the same order as the items of
            ' rbl_defecto. The radio list's SelectedIndex can therefore index this array directly.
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
            ' Follows the same ordering rule as a_arr_txtDefecto, paired by index with
            ' rbl_defectoRec and txt_recomendaciones.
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
            ' Paired by index with rbl_defectoCom and txt_compromisos.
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
            ' Columns are actividad, id, duracion (hours, Double) and inicio (DateTime); some
            ' creators also add idactividad, so that column may be absent. An inicio in year 1900
            ' marks a row that has not been placed on the timeline yet. s_ajustarTiempos replaces
            ' that date with the end of the previous row.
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
            ' Columns are tipoDocumento, nombreDocumento, catalogo, id and cantidad (Integer,
            ' starting at 1). Row order must match the row order of grd_catalogosSug.
            ' f_str_agregarSugeridos reads each quantity from the grid row at the same index.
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
        Set(ByVal p_bol_valor As Boolean)
            ViewState("a_bol_verResultados") = p_bol_valor
        End Set
    End Property
    ''' <summary>
    ''' almacena si crea evaluacion en reporte de Diagnostico
    ''' </summary>
    Public Property a_bol_creaEvaluacion() As Boolean
        Get
            Return ViewState("a_bol_creaEvaluacion")
        End Get
        Set(ByVal p_bol_valor As Boolean)
            ViewState("a_bol_creaEvaluacion") = p_bol_valor
        End Set
    End Property
    ''' <summary>
    ''' almacena la cantidad de registros de la variable cliente
    ''' </summary>
    Private Property a_int_cantidadReg() As Integer
        Get
            ' Page_Load reads this once from the cantidadRegistrosLista parameter with Val, so a
            ' non-numeric value gives 0. Lists with at most this many rows appear as checkbox
            ' lists, and larger ones switch to an autocomplete text box. Example: with 40, an
            ' activity table of 35 rows is listed, but one of 41 is not.
            Return ViewState("a_int_cantidadReg")
        End Get
        Set(ByVal p_int_valor As Integer)
            ViewState("a_int_cantidadReg") = p_int_valor
        End Set
    End Property

    Private Property a_int_id_reporte() As Integer
        Get
            ' s_crearreporte and s_crearreporteProgramacion set this to the id of the created
            ' report. The id is the second pipe-separated field of the creation response.
            Return ViewState("a_int_id_reporte")
        End Get
        Set(ByVal p_int_valor As Integer)
            ViewState("a_int_id_reporte") = p_int_valor
        End Set
    End Property
    ''' <summary>
    ''' almacena los temparios ingresados 
    ''' </summary>
    Private Property a_dtt_tiempos() As DataTable
        Get
            ' Holds the activity catalog offered for this report, built by validarCheck. When the
            ' table has a categoria column, inicializarActividades and s_ejecutaScriptCheck add
            ' one header row per category and replace this table with a sorted copy.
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
            ' Set by s_usuariovalidoreportar. It stays True unless the order's state forbids
            ' reporting, or a provider owns neither the order nor its equipment.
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
            ' s_cargarGastos creates the columns gasto, id, codigoinventario, cantidad and valor,
            ' all as text columns. Row order must match the rows of grd_gastos, because
            ' f_str_guardarSecciones pairs them by index.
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
            ' s_cargarchequeo sets this to True at its start. It sets it to False only when no
            ' checklist at all can be offered and the checklist section is hidden.
            Return ViewState("a_bol_noexisteChequeo")
        End Get
        Set(ByVal p_bol_noexisteChequeo As Boolean)
            ViewState("a_bol_noexisteChequeo") = p_bol_noexisteChequeo
        End Set
    End Property
    ''' <summary>
    ''' almacena las fallas reportadas
    ''' </summary>
    Private Property a_dtt_fallas() As DataTable
        Get
            ' Columns are id (the failure id) and falla, loaded by s_cargarFalla for the
            ' equipment's catalog. grd_falla_RowCommand removes rows by id.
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
        Set(ByVal p_str_valores As String)
            ViewState("a_str_valores") = p_str_valores
        End Set
    End Property
    Private Property a_str_valoresIngre() As String
        Get
            ' Holds the comma-separated catalog ids of the offered activities, set by
            ' s_mostrarValoresdeTemparios and forced to "0" when empty. Report creation passes
            ' this value through f_str_listaIds into an id_catalogo IN (...) filter, so keeping at
            ' least "0" keeps that list non-empty.
            Return ViewState("a_str_valoresIngre")
        End Get
        Set(ByVal p_str_valores As String)
            ViewState("a_str_valoresIngre") = p_str_valores
        End Set
    End Property

    ''' <summary>
    ''' almacena los datos ingresados 
    ''' </summary>
    Private Property a_dtt_valoresAnte() As Data.DataTable
        Get
            ' Receives the order's active items whose catalog is in a_str_valoresIngre, read just
            ' before each report creation. On the programming signing path it is set to Nothing.
            Return ViewState("a_dtt_valoresAnte")
        End Get
        Set(ByVal p_dtt_valores As Data.DataTable)
            ViewState("a_dtt_valoresAnte") = p_dtt_valores
        End Set
    End Property
    Private Property a_equ_equipo() As equ_equipo
        Get
            ' txt_horometro_Load sets this on every request, from the order's equipment.
            ' f_str_validaciones, s_crearreporte and both signing paths check it to decide whether
            ' to validate and update the hour meter.
            Return ViewState("a_equ_equipo")
        End Get
        Set(ByVal p_equ_equipo As equ_equipo)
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
        Set(ByVal p_cbl_valor As CheckBoxList)
            ViewState("cbl_checkTemp") = p_cbl_valor
        End Set
    End Property
    ''' <summary>
    ''' Guarda los temarios configurados para el estado del NS 
    ''' </summary>
    Private Property cbl_checkTempAll() As CheckBoxList
        Get
            Return ViewState("cbl_checkTempAll")
        End Get
        Set(ByVal p_cbl_valor As CheckBoxList)
            ViewState("cbl_checkTempAll") = p_cbl_valor
        End Set
    End Property
    Private Property str_selectedAllItem() As String
        Get
            Return ViewState("str_selectedAllItem")
        End Get
        Set(ByVal p_str_valor As String)
            ViewState("str_selectedAllItem") = p_str_valor
        End Set
    End Property
    Private Property str_selectedItem() As String
        Get
            Return ViewState("str_selectedItem")
        End Get
        Set(ByVal p_str_valor As String)
            ViewState("str_selectedItem") = p_str_valor
        End Set
    End Property

    Public Property a_str_parametrosLink() As String
        Get
            ' The value is stored under the ViewState key a_str_parametrosLinkBarra, not under the
            ' property's own name.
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
        Set(ByVal p_int_valor As Integer)
            ViewState("m_int_controlTiempo") = p_int_valor
        End Set
    End Property


    Private Property t_int_componente() As Integer
        Get
            Return ViewState("t_int_componente")
        End Get
        Set(ByVal p_int_valor As Integer)
            ViewState("t_int_componente") = p_int_valor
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
        ' Only a value above 0 leads to the provider ownership check below.
        Dim int_idProveedor As Integer = f_int_proveedorAutenticado()
        ' The defaults are editable and not a provider. They stay this way when no provider is
        ' authenticated or when the linked third party is not flagged as a provider.
        a_bol_puedeeditar = True
        a_bol_esproveedor = False
        ' First gate: the order document's state must allow editing. Otherwise both action buttons
        ' are disabled, whoever the user is.
        If samm_logica.Documento.f_bln_puedeEditar(New doc_documento(Me.Request.QueryString("idot"), -1)) Then
            If int_idProveedor > 0 Then
                Dim obj_tercero As New ter_tercero(int_idProveedor, -1)
                If obj_tercero.a_bol_esProveedor Then
                    Dim obj_ot As New doc_documento_ot(Me.Request.QueryString("idot"), -1)
                    Dim obj_equipo As New equ_equipo(obj_ot.a_int_id_equipo, -1)
                    ' VB evaluates And before Or, so this condition means: the order's provider is
                    ' this provider, or the order has equipment whose service third party is this
                    ' provider. Neither operator short-circuits, so both sides are always
                    ' evaluated.
                    If obj_ot.a_int_id_tercero_proveedor = int_idProveedor Or obj_equipo.a_int_id > 0 And obj_equipo.a_int_id_tercero_servicio = int_idProveedor Then
                        a_bol_puedeeditar = True
                        a_bol_esproveedor = True
                    Else
                        ' A provider that owns neither the order nor its equipment sees the
                        ' message and cannot save or sign.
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
        ' The interfaceReporte parameter of module ots is a comma-separated list of section
        ' numbers. s_cargarsecciones reads the same parameter to load data, so showing and loading
        ' follow the same list.
        strOpcionConfig = samm_logica.Aplicacion.f_str_parametroGeneral(enu_config.interfaceReporte.ToString, "ots", f_str_empresaActual())
        ' Every section except the header starts hidden. The checklist, times, variables, status,
        ' failures and expenses panels copy div_tecnicos.Visible, which was just set to False.
        ' Only numbers present in the parameter turn sections back on.
        div_info.Visible = True
        div_tecnicos.Visible = False
        div_sugeridos.Visible = False
        div_canalServicio.Visible = False
        div_evaluacion.Visible = False
        div_chequeo.Visible = div_tecnicos.Visible
        div_tiempos.Visible = div_tecnicos.Visible
        div_variables.Visible = div_tecnicos.Visible
        div_sec_horometro.Visible = False
        div_Estado.Visible = div_tecnicos.Visible
        div_fallas.Visible = div_tecnicos.Visible
        div_gastos.Visible = div_tecnicos.Visible
        Dim filaOpcion As String
        ' Each entry is converted to Int32, so a non-numeric or empty entry throws; an empty
        ' parameter string also produces one empty entry. Example: "1,3,7" turns on the sections
        ' numbered 1, 3 and 7. Numbers that match no Case are ignored.
        For Each filaOpcion In strOpcionConfig.Split(",")
            Select Case CType(filaOpcion, Int32)
                ' Section 3 is the checklist and is matched by its literal number;
                ' s_cargarsecciones uses the same literal.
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
                    ' Even when this section is configured, the hour-meter panel appears only if
                    ' the order's equipment handles an hour meter.
                    obj_ot = New doc_documento_ot(Request.QueryString("idot"), f_int_usuarioActual)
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

                ' Compromisos and recomendaciones are not separate panels. Each reveals a label, a
                ' text box, a default-text picker and a reminder checkbox inside the report body,
                ' and s_crearRecordatorio reads those checkboxes.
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
                    ' Showing the service channel section also fills drp_canalServicio. Report
                    ' creation later uses div_canalServicio.Visible to pick the creation call that
                    ' sends the channel.
                    s_ejecutaCanalServicio()
                    Continue For
                ' These last cases only reveal fields inside the report body and have no Continue
                ' For. The effect is the same, because nothing follows the Select inside the loop.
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
        ' Records whether the technicians section was configured. If it was not, technicians are
        ' still taken from the Prog programming after the loop.
        Dim bol_cargarTecnico = True
        Dim strOpcionConfig As String
        strOpcionConfig = samm_logica.Aplicacion.f_str_parametroGeneral(enu_config.interfaceReporte.ToString, "ots", f_str_empresaActual())
        Dim filaOpcion As String
        'carga las seccione s que estan configuradas
        For Each filaOpcion In strOpcionConfig.Split(",")
            ' Loads run in the order the numbers appear in the parameter. Sections such as
            ' horometro, canal_servicio and the body fields have no case here, because they need
            ' no loading or were already filled by s_mostrarsecciones.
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
                    bol_cargarTecnico = False
                    ' A Prog value replaces the default technician lookup with everyone assigned
                    ' to that programming and to the programmings that depend on it.
                    If Me.Request.QueryString("prog") <> "" Then
                        s_enlazarDesdeProgramacion(Me.Request.QueryString("prog"))
                    Else
                        s_cargartecnicos()
                    End If
                    Continue For
                Case enu_interfaceReporte.temarios
                    ' Order matters here: validarCheck builds a_dtt_tiempos, and
                    ' s_mostrarValoresdeTemparios then reads it to fill a_str_valoresIngre.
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
                    ' Subcategories load first, then the unfiltered expense list; an empty filter
                    ' fragment lists every active expense.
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
                    ' With no catalog type chosen yet, s_ejecutaCatalogos(False) only hides the
                    ' catalog list. The type and document dropdowns are filled afterwards.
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
        ' Loads the active channels of the user's company and inserts a "-Seleccione-" item with
        ' value 0 first. The selected value is sent unchanged to the service-channel creation
        ' call.
        dtt_canales = samm_datos.ort_canalAtencion.f_dttort_canalAtenciones("active = 1", "", "id, canalAtencion", f_str_empresaUsuario())
        drp_canalServicio.DataSource = dtt_canales
        drp_canalServicio.DataTextField = "canalAtencion"
        drp_canalServicio.DataValueField = "id"
        drp_canalServicio.DataBind()
        drp_canalServicio.Items.Insert(0, New ListItem("-Seleccione-", "0"))
    End Sub

    Private Sub cargarDrptecnicos()
        Dim str_urlPath As String
        ' The preference key is the enum name, an underscore and the page file name without its
        ' extension. For /sitio/interfaces_servicio_reporte.aspx the key is
        ' tecnicosReporteActvidad_interfaces_servicio_reporte, the key chb_grupo_CheckedChanged saves.
        str_urlPath = HttpContext.Current.Request.Url.AbsolutePath
        Dim arr_ruta = str_urlPath.Split("/")
        Dim str_nombrePagina = arr_ruta(arr_ruta.Length() - 1)
        Dim arr_nombrePagina = str_nombrePagina.Split(".")
        Dim str_clavePreferencia = enu_preferencias.tecnicosReporteActvidad.ToString() + "_" + arr_nombrePagina(0)

        Dim str_valoresPref As String
        ' The stored value has the form that seleccionarGrupoUsuario returns, for example "True,".
        ' Splitting it gives two parts, so the first part is applied to chb_grupo. A value without
        ' a comma leaves the checkbox as it was.
        str_valoresPref = f_str_leerPreferencia(str_clavePreferencia)
        Dim arr_param = str_valoresPref.Split(",")
        If arr_param.Length() > 1 Then
            chb_grupo.Checked = CType(arr_param(0), Boolean)
        End If
        ' Fills drp_tecnicos using the checkbox state just restored.
        seleccionarGrupoUsuario()
    End Sub
    ''' <summary>
    ''' carga los tecnicos que le fueron asignados a la ot 
    ''' </summary>
    Private Sub s_cargartecnicos(Optional ByVal p_bol_fecha As Boolean = False)
        Dim dt_inicio As DateTime
        Dim str_fechaHoraIni As String
        ' The dropdown of addable technicians is refilled on every call, including every
        ' start-date change.
        cargarDrptecnicos()
        ' The list is rebuilt from scratch, so technicians added by hand before a date change are
        ' dropped.
        a_dtt_tecnicos = New DataTable
        a_dtt_tecnicos.Columns.Add("tecnico")
        a_dtt_tecnicos.Columns.Add("id")
        If a_dtt_tecnicos.Rows.Count = 0 Or p_bol_fecha Then
            ' The day window starts today at 00:00, formatted day-first and converted back to a
            ' Date. When the start and end date boxes are both filled, the typed start date at
            ' 00:00 is used instead, so changing txt_inicio moves the window.
            dt_inicio = Now.ToString("dd/MM/yyyy 00:00")
            str_fechaHoraIni = txt_inicio.Text + " " + txt_horaInicio.Text
            If Not String.IsNullOrEmpty(str_fechaHoraIni) AndAlso str_fechaHoraIni <> " " AndAlso txt_inicio.Text <> "" AndAlso txt_fin.Text <> "" Then
                dt_inicio = CType(txt_inicio.Text + " " + txt_horaInicio.Text, DateTime).ToString("dd/MM/yyyy 00:00")
            End If
            Dim dtt_programacion As DataTable
            dtt_programacion = Nothing
            ' For an order, the query selects active type-3 programming entries that start inside
            ' that day and belong to this order. Each entry yields one technician.
            If Me.Request.QueryString("idot") > 0 Then
                dtt_programacion = samm_datos.ort_programacion.f_dttort_programaciones(" desde_fh >=" + samm_datos.Idae.f_str_fechaBD_hora(dt_inicio) + " and desde_fh<" + samm_datos.Idae.f_str_fechaBD_hora(dt_inicio.AddDays(1)) + " " + _
                 " and id_tipoprogramacion in (3) and active=1 " + _
                 "and [id_documento.ot]= " + CInt(Me.Request.QueryString("idot")).ToString(), , "seg_usuario_nombre as nombre ,id_usuario as id,seg_usuario_usuario as usuario", "")
            End If


            ' For a calendar programming the order filter is left out, so every active type-3
            ' entry of that day contributes. When both idot and idProgramacion are given, this
            ' result replaces the order result.
            If Me.Request.QueryString("idProgramacion") > 0 Then
                dtt_programacion = samm_datos.ort_programacion.f_dttort_programaciones(" desde_fh >=" + samm_datos.Idae.f_str_fechaBD_hora(dt_inicio) + " and desde_fh<" + samm_datos.Idae.f_str_fechaBD_hora(dt_inicio.AddDays(1)) + " " + _
                 " and id_tipoprogramacion in (3) and active=1 ", , "seg_usuario_nombre as nombre ,id_usuario as id,seg_usuario_usuario as usuario", "")
            End If

            If dtt_programacion IsNot Nothing Then
                For Each fila_programacion As DataRow In dtt_programacion.Rows
                    a_dtt_tecnicos.Rows.Add(a_dtt_tecnicos.NewRow())
                    a_dtt_tecnicos.Rows(a_dtt_tecnicos.Rows.Count - 1).Item("tecnico") = fila_programacion("nombre")
                    ' The id has the format usuario|id, for example tec01|15. drp_tecnicos uses
                    ' the same format for its values, so duplicates can be detected by id.
                    a_dtt_tecnicos.Rows(a_dtt_tecnicos.Rows.Count - 1).Item("id") = fila_programacion("usuario") & "|" & fila_programacion("id")
                Next
            End If

            Dim obj_documentoOt As doc_documento
            Dim obj_usuario As seg_usuario
            ' First fallback: the user assigned to the order document, when there is one.
            If a_dtt_tecnicos.Rows.Count = 0 And Me.Request.QueryString("idot") <> "" Then
                obj_documentoOt = New doc_documento(Me.Request.QueryString("idot"), -1)
                If obj_documentoOt.a_int_id_usuario_asignado > 0 Then
                    obj_usuario = New seg_usuario(obj_documentoOt.a_int_id_usuario_asignado, -1)
                    a_dtt_tecnicos.Rows.Add(a_dtt_tecnicos.NewRow())
                    a_dtt_tecnicos.Rows(a_dtt_tecnicos.Rows.Count - 1).Item("tecnico") = obj_usuario.a_str_nombre
                    a_dtt_tecnicos.Rows(a_dtt_tecnicos.Rows.Count - 1).Item("id") = obj_usuario.a_str_usuario & "|" & obj_usuario.a_int_id
                End If
            End If

            ' Second fallback: the current user. After this step the table has at least one row.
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


    Private Sub s_cargarchequeo()
        ' This flag is set to False further down only when no list can be offered.
        a_bol_noexisteChequeo = True
        Dim l_dtt_documentoPruebaNoEliminadoPadre As DataTable
        Dim l_dtt_pruebaCheckListCatalogo As DataTable
        Dim l_dtt_todoChequeo As DataTable
        Dim l_doc_documentoot = New doc_documento_ot(CInt(Request.QueryString("idot")), -1)

        Dim l_equ_equipo = New equ_equipo(l_doc_documentoot.a_int_id_equipo, -1)
        ' Three candidate sets are read: lists attached to the equipment's catalog, lists already
        ' linked to this order, and active lists not yet linked to it.
        l_dtt_pruebaCheckListCatalogo = cat_catalogo_equipo_pruebaCheckList.f_dttcat_catalogo_equipo_pruebaCheckListes("id_pruebaCheckList in (select id from cat_pruebaCheckList where active=1 ) and active=1 and [id_catalogo.equipo]=" & l_equ_equipo.a_int_id_catalogo_equipo, "", "id_pruebaCheckList as id_lista,cat_pruebaCheckList_pruebaCheckList as checklist", f_str_empresaActual("equ_equipo"))
        l_dtt_documentoPruebaNoEliminadoPadre = doc_documento_ot_pruebaCheckList.f_dttdoc_documento_ot_pruebaCheckListes("active=1 and [id_documento.ot] = " & l_doc_documentoot.a_int_id & " ", "", "id,id_pruebaCheckList,cat_pruebaCheckList_pruebaCheckList", f_str_empresaActual())
        l_dtt_todoChequeo = cat_pruebaCheckList.f_dttcat_pruebaCheckListes("active=1 and id not in(select id_pruebaCheckList from [doc_documento.ot_pruebaCheckList] where active=1 and [id_documento.ot]=" & l_doc_documentoot.a_int_id & ")", "", "id,pruebaCheckList as lista", f_str_empresaActual("cat_pruebaCheckList"))
        ' The order's linked lists come first. Unlinked lists are used only when the catalog
        ' defines none, and the catalog's lists come after that.
        If l_dtt_documentoPruebaNoEliminadoPadre.Rows.Count > 0 Then
            drp_chequeo.DataSource = l_dtt_documentoPruebaNoEliminadoPadre

            drp_chequeo.DataValueField = "id_pruebaCheckList"
            drp_chequeo.DataTextField = "cat_pruebaCheckList_pruebaCheckList"
            drp_chequeo.DataBind()
            drp_chequeo.Items.Insert(0, New ListItem("-Seleccione-", "0"))
            ' With one or more linked lists, the first is preselected and its attributes load into
            ' grd_chequeo at once. This happens through drp_chequeo_SelectedIndexChanged, called
            ' directly without a sender.
            If l_dtt_documentoPruebaNoEliminadoPadre.Rows.Count = 1 Then
                a_bol_mostrarLista = True
                drp_chequeo.SelectedValue = CStr(l_dtt_documentoPruebaNoEliminadoPadre.Rows(0).Item("id_pruebaCheckList"))
                drp_chequeo_SelectedIndexChanged(Nothing, Nothing)
            ElseIf l_dtt_documentoPruebaNoEliminadoPadre.Rows.Count > 1 Then
                a_bol_mostrarLista = True
                drp_chequeo.SelectedValue = CStr(l_dtt_documentoPruebaNoEliminadoPadre.Rows(0).Item("id_pruebaCheckList"))
                drp_chequeo_SelectedIndexChanged(Nothing, Nothing)
            End If
        ElseIf l_dtt_todoChequeo.Rows.Count > 0 And l_dtt_pruebaCheckListCatalogo.Rows.Count <= 0 Then
            drp_chequeo.DataSource = l_dtt_todoChequeo
            drp_chequeo.DataValueField = "id"
            drp_chequeo.DataTextField = "lista"
            drp_chequeo.DataBind()
            drp_chequeo.Items.Insert(0, New ListItem("-Seleccione-", "0"))
        ElseIf l_dtt_pruebaCheckListCatalogo.Rows.Count > 0 Then
            drp_chequeo.DataSource = l_dtt_pruebaCheckListCatalogo
            drp_chequeo.DataValueField = "id_lista"
            drp_chequeo.DataTextField = "checklist"
            drp_chequeo.DataBind()
            drp_chequeo.Items.Insert(0, New ListItem("-Seleccione-", "0"))
            If l_dtt_pruebaCheckListCatalogo.Rows.Count = 1 Then
                drp_chequeo.SelectedValue = CStr(l_dtt_pruebaCheckListCatalogo.Rows(0).Item("id_lista"))
                drp_chequeo_SelectedIndexChanged(Nothing, Nothing)
            ElseIf l_dtt_pruebaCheckListCatalogo.Rows.Count > 1 Then
                drp_chequeo.SelectedValue = CStr(l_dtt_pruebaCheckListCatalogo.Rows(0).Item("id_lista"))
                drp_chequeo_SelectedIndexChanged(Nothing, Nothing)
            End If
        Else
            Dim l_dtt_pruebaCheckList As DataTable = cat_pruebaCheckList.f_dttcat_pruebaCheckListes("active=1 and id not in(select id_pruebaCheckList from [doc_documento.ot_pruebaCheckList] where active=1 and [id_documento.ot]=" & l_doc_documentoot.a_int_id & ")", "", "id as id_lista,pruebaCheckList as lista", f_str_empresaActual("cat_pruebaCheckList"))
            If l_dtt_pruebaCheckList.Rows.Count > 0 Then
                drp_chequeo.DataSource = l_dtt_pruebaCheckList
                drp_chequeo.DataValueField = "id_lista"
                drp_chequeo.DataTextField = "lista"
                drp_chequeo.DataBind()
                drp_chequeo.Items.Insert(0, New ListItem("-Seleccione-", "0"))
            Else
                div_chequeo.Visible = False
                a_bol_noexisteChequeo = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Binds the options of attribute p_id_atributo, ordered by orden, behind a placeholder of
    ''' value 0. A p_int_id of 0 means no row of the list has been saved yet, so a non-empty
    ''' configured default wins. Otherwise the saved value p_str_valorEdicion is selected.
    ''' </summary>
    Public Sub s_bindControl(ByVal p_id_atributo As Integer, ByVal p_drp As DropDownList, ByVal p_str_valordefecto As String, ByVal p_int_id As Integer, ByVal p_str_valorEdicion As String)
        p_drp.DataSource = equ_opcionAtributo.f_dttequ_opcionAtributos("id_atributo=" & p_id_atributo, "orden", "id,opcionAtributo", f_str_empresaActual("opcionAtributo"))
        p_drp.DataTextField = "opcionatributo"
        p_drp.DataValueField = "id"
        p_drp.DataBind()
        p_drp.Items.Insert(0, New ListItem(Resources.res_controles.seleccioneLista, "0"))
        If Not String.IsNullOrEmpty(p_str_valordefecto) And p_int_id = 0 Then
            p_drp.SelectedValue = p_str_valordefecto
        Else
            p_drp.SelectedValue = p_str_valorEdicion
        End If

    End Sub
    ''' <summary>
    ''' Uses the same source and rule as the dropdown overload, but the values are lists. Defaults
    ''' are comma-separated. Saved values are pipe-separated, as f_str_valorChequeo writes them, and
    ''' an entry carrying text after &amp;&amp; is compared only by its part before the first &amp;.
    ''' Example: the saved value "12&amp;&amp;nota|15" checks options 12 and 15.
    ''' </summary>
    Public Sub s_bindControl(ByVal p_id_atributo As Integer, ByVal p_chb As CheckBoxList, ByVal p_str_valordefecto As String, ByVal p_int_id As Integer, ByVal p_str_valorEdicion As String)
        p_chb.DataSource = equ_opcionAtributo.f_dttequ_opcionAtributos("id_atributo=" & p_id_atributo, "orden", "id,opcionAtributo", f_str_empresaActual("opcionAtributo"))
        p_chb.DataTextField = "opcionatributo"
        p_chb.DataValueField = "id"
        p_chb.DataBind()
        p_chb.Attributes.Add("style", "width:50%;")
        If Not String.IsNullOrEmpty(p_str_valordefecto) And p_int_id = 0 Then
            For Each c_str_valor As String In p_str_valordefecto.Split(","c)
                For Each chb As ListItem In p_chb.Items
                    If chb.Value = c_str_valor Then
                        chb.Selected = True
                    End If
                Next
            Next
        Else
            For Each c_str_valor As String In p_str_valorEdicion.Split("|"c)
                For Each chb As ListItem In p_chb.Items
                    If c_str_valor.Contains("&&") Then
                        If chb.Value = c_str_valor.Split("&"c)(0) Then
                            chb.Selected = True
                        End If
                    Else
                        If chb.Value = c_str_valor Then
                            chb.Selected = True
                        End If
                    End If

                Next

            Next
        End If

    End Sub
    Private Sub s_cargartiempos()
        ' Only delegates to validarCheck with no list, which also binds the activity checklist.
        validarCheck(Nothing)
    End Sub

    Protected Sub imb_actualizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imb_actualizar.Click
        ' Rereads the start and end typed in each grd_tiempos row and lays out the timeline again.
        s_ajustarTiempos("actualizar")
    End Sub


#Region "Atributos"



#End Region

#Region "Metodos Privados"

    Private Sub s_crearreporteProgramacion()

        Dim v_str_validacion As String

        v_str_validacion = ""
        ' The rep_creacion parameter controls what is sent. When it contains 2, every technician
        ' in the table is sent; otherwise only the current user. When it lists 4, the chosen
        ' activities are sent; otherwise the single literal activity code SAMMVF.
        Dim v_str_modosCreacion As String = samm_logica.Aplicacion.f_str_parametroGeneral(samm_logica.enu_config.rep_creacion.ToString, "ots", f_str_empresaActual)

        Dim v_arr_ots As New ArrayList

        ' There is no order here: the order list holds a single 0. f_str_guardarSecciones receives
        ' it as the order id, and that makes it skip the checklist.
        v_arr_ots.Add(0)

        Dim v_obj_listaTecnicos As New ArrayList
        If v_str_modosCreacion.Contains(2) Then
            For Each v_dtr_tecnico As DataRow In Me.a_dtt_tecnicos.Rows
                ' Only the user-name part of usuario|id is sent.
                v_obj_listaTecnicos.Add(v_dtr_tecnico.Item("id").ToString.Split("|")(0))
            Next
        Else
            v_obj_listaTecnicos.Add(New samm_datos.seg_usuario(f_int_usuarioActual, -1).a_str_usuario)
        End If

        Dim v_obj_actividades As New ArrayList

        If v_str_modosCreacion.Split(",").Contains(4) Then
            If Not Me.a_dtt_actividades Is Nothing Then
                For Each v_dtr_actividad As DataRow In Me.a_dtt_actividades.Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("id").ToString)
                Next
            End If
        Else
            v_obj_actividades.Add("SAMMVF")
        End If

        ' Keeps the IN list below non-empty when no activity catalog ids were stored.
        If Me.a_str_valoresIngre = "" Then
            Me.a_str_valoresIngre = "0"
        End If

        ' On this path the items are read for document 0.
        Dim v_int_idDocumento As Integer = 0
        Dim v_dtt_valores As DataTable = samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("active = 1 and id_documento = " & v_int_idDocumento & " and id_catalogo in (" & f_str_listaIds(Me.a_str_valoresIngre) & ") ", "", "", f_str_empresaActual)
        Me.a_dtt_valoresAnte = v_dtt_valores

        ' The factory returns the object that creates reports for this user, company and license.
        Dim v_obj_mobile As samcore.IDiarioTecnico = samcore.FabricaDiarioTecnico.f_obj_obtenerDiario(f_int_usuarioActual, f_str_empresaActual, f_str_licencia(True))

        ' div_canalServicio.Visible selects the creation call. The service variant takes the
        ' chosen channel, and passes an empty string where the other call passes the Prog
        ' programming id.
        If Me.div_canalServicio.Visible = True Then
            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnicoServ(v_arr_ots, v_obj_actividades,
                                                                           v_obj_listaTecnicos,
                                                                       CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text),
                                                                       f_dbl_duracionDigitada(),
                                                                       Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, Me.txt_codigo.Text, "", Me.txt_comentario.Text, Me.hdd_oriY.Value, Me.hdd_oriX.Value, Me.drp_canalServicio.SelectedValue)
        Else
            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnico(v_arr_ots, v_obj_actividades,
                                                                       v_obj_listaTecnicos,
                                                                       CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text),
                                                                       f_dbl_duracionDigitada(),
                                                                       Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, Me.txt_codigo.Text, CInt(Request.QueryString("Prog")), Me.txt_comentario.Text, Me.hdd_oriY.Value, Me.hdd_oriX.Value)
        End If

        Dim v_int_idReporTecnico As Integer = 0
        ' Success is detected by the entidad_creada name appearing in the response, and the new id
        ' is its second pipe-separated field: a response whose second field is 57 gives 57. On
        ' success, the response is replaced by the messages from f_str_guardarSecciones.
        If v_str_validacion.Contains(samcore.respuesta.entidad_creada.ToString) Then
            v_int_idReporTecnico = v_str_validacion.Split("|")(1)
            Me.a_int_id_reporte = v_str_validacion.Split("|")(1)
            v_str_validacion = f_str_guardarSecciones(v_int_idReporTecnico, v_arr_ots(0))

        End If


        ' Calendar programming flows return to the calendar. Without idProgramacion no redirect
        ' happens.
        If CDbl(Request.QueryString("idProgramacion")) > 0 Then

            Response.Redirect(f_str_sitioWeb() + "/forms/ort/calendario.aspx")

        End If

    End Sub

    Private Sub s_crearreporte()


        Dim v_str_validacion As String

        v_str_validacion = ""


        ' The hour meter is updated only when txt_horometro_Load loaded the equipment, the
        ' variables section is shown and the equipment's catalog has manejaHorometro = 1. The
        ' reading is dated at the report start, and the order id is recorded as its trace.
        If (Not Me.a_equ_equipo Is Nothing And div_variables.Visible = True) Then
            If (Me.a_equ_equipo.a_int_id > 0) Then
                Dim v_dtt_catalogo As DataTable = samm_datos.cat_catalogo_equipo.f_dttcat_catalogo_equipos("id=" & Me.a_equ_equipo.a_int_id_catalogo_equipo, "", "", f_str_empresaActual)
                Dim v_int_manejaHorometro As Integer = v_dtt_catalogo.Rows(0).Item("manejaHorometro")
                If v_int_manejaHorometro = 1 Then
                    samm_logica.Equipo.f_str_actualizarHorometro(Me.a_equ_equipo.a_int_id, 0, CDbl(Me.txt_horometro.Text), CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text), f_int_usuarioActual, samm_logica.enu_tipoTraza.ort, "", CInt(Request.QueryString("idot")), 0, Me.a_equ_equipo.a_int_id_estadoEquipo)
                End If
            End If
        End If


        Dim v_str_modosCreacion As String = samm_logica.Aplicacion.f_str_parametroGeneral(samm_logica.enu_config.rep_creacion.ToString, "ots", f_str_empresaActual)

        Dim v_arr_ots As New ArrayList

        ' The order given by idot is the only order the report covers.
        v_arr_ots.Add(CInt(Request.QueryString("idot")))

        Dim v_obj_listaTecnicos As New ArrayList
        If v_str_modosCreacion.Contains(2) Then
            For Each v_dtr_tecnico As DataRow In Me.a_dtt_tecnicos.Rows
                v_obj_listaTecnicos.Add(v_dtr_tecnico.Item("id").ToString.Split("|")(0))
            Next
        Else
            v_obj_listaTecnicos.Add(New samm_datos.seg_usuario(f_int_usuarioActual, -1).a_str_usuario)
        End If

        Dim v_obj_actividades As New ArrayList

        If v_str_modosCreacion.Split(",").Contains(4) Then
            If Not Me.a_dtt_actividades Is Nothing Then
                For Each v_dtr_actividad As DataRow In Me.a_dtt_actividades.Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("id").ToString)
                Next
            End If
        Else
            ' Without mode 4, the literal code SAMMVF is sent as the only activity.
            v_obj_actividades.Add("SAMMVF")
        End If

        ' Reads the items of this order whose catalog is among the offered activities. The save
        ' handler runs s_verificarReporte first, so a_str_valoresIngre holds at least "0".
        Dim v_int_idDoc As Integer = Request.QueryString("idot")
        Dim v_dtt_valores As DataTable = samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("active = 1 and id_documento = " & v_int_idDoc & " and id_catalogo in (" & f_str_listaIds(Me.a_str_valoresIngre) & ") ", "", "", f_str_empresaActual)
        Me.a_dtt_valoresAnte = v_dtt_valores

        Dim v_obj_mobile As samcore.IDiarioTecnico = samcore.FabricaDiarioTecnico.f_obj_obtenerDiario(f_int_usuarioActual, f_str_empresaActual, f_str_licencia(True))

        If Me.div_canalServicio.Visible = True Then
            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnicoServ(v_arr_ots, v_obj_actividades,
                                                                           v_obj_listaTecnicos,
                                                                       CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text),
                                                                       f_dbl_duracionDigitada(),
                                                                       Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, Me.txt_codigo.Text, "", Me.txt_comentario.Text, Me.hdd_oriY.Value, Me.hdd_oriX.Value, Me.drp_canalServicio.SelectedValue)
        Else
            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnico(v_arr_ots, v_obj_actividades,
                                                                       v_obj_listaTecnicos,
                                                                       CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text),
                                                                       f_dbl_duracionDigitada(),
                                                                       Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, Me.txt_codigo.Text, CInt(Request.QueryString("Prog")), Me.txt_comentario.Text, Me.hdd_oriY.Value, Me.hdd_oriX.Value)
        End If

        Dim v_int_idReporTecnico As Integer = 0
        If v_str_validacion.Contains(samcore.respuesta.entidad_creada.ToString) Then
            v_int_idReporTecnico = v_str_validacion.Split("|")(1)
            Me.a_int_id_reporte = v_str_validacion.Split("|")(1)
            ' The order id is above 0 here, so the checklist is saved along with the other visible
            ' sections.
            v_str_validacion = f_str_guardarSecciones(v_int_idReporTecnico, v_arr_ots(0))

        End If


        ' Mobile callers pass type=mob and return to the mobile order page; all other callers go
        ' back to the order form.
        If Request.QueryString("type") = "mob" Then
            Response.Redirect(f_str_sitioWeb() + "/mob/srv/OT.aspx?id=" & Request.QueryString("idot"))
        Else
            Response.Redirect(f_str_sitioWeb() + "/forms/doc/doc_documento_ot.aspx?id=" & Request.QueryString("idot"))
        End If

    End Sub

    ''' <summary>
    ''' Returns the hours between the start and end texts of one activity; a negative span is
    ''' clamped to 0. Example: 08:00 to 09:30 on the same day gives 1.5. As a side effect it hides
    ''' or shows lbl_tiemposMsg.
    ''' </summary>
    Private Function f_dbl_duracionactividadesDigitada(ByVal p_str_inicioActividad As String, ByVal p_str_finActividad As String) As Double

        Dim v_dbl_duracion As Double = 0
        If p_str_inicioActividad <> "" Or p_str_inicioActividad <> "" Then

            ' Both texts are converted implicitly with the current culture. s_ajustarTiempos calls
            ' this only after IsDate succeeds on both.
            Dim v_dat_inicio As DateTime = p_str_inicioActividad
            Dim v_dat_fin As DateTime = p_str_finActividad
            Dim v_spn_duracion As TimeSpan = v_dat_fin - v_dat_inicio
            v_dbl_duracion = v_spn_duracion.TotalHours

            Me.lbl_tiemposMsg.Visible = False

            If v_dbl_duracion < 0 Then
                v_dbl_duracion = 0
            End If
        Else
            Me.lbl_tiemposMsg.Visible = True
            Me.lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "duracionNoCalculada")

            v_dbl_duracion = 0
        End If

        Return v_dbl_duracion
    End Function

    ''' <summary>
    ''' Returns the report's duration in hours, from start date plus start time to end date plus end
    ''' time. Only the first space-separated part of txt_fin is used as the end date. Example: 08:00
    ''' to 12:30 on the same day gives 4.5. An end before the start gives a negative value, which
    ''' f_str_validaciones rejects.
    ''' </summary>
    Private Function f_dbl_duracionDigitada() As Double

        Dim v_dbl_duracion As Double = 0
        If Me.txt_fin.Text <> "" Or Me.txt_inicio.Text <> "" Then

            Dim v_dat_inicio As DateTime = Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text
            Dim v_dat_fin As DateTime = Me.txt_fin.Text.Split(" ")(0) & " " & Me.txt_horaFin.Text
            Dim v_spn_duracion As TimeSpan = v_dat_fin - v_dat_inicio
            v_dbl_duracion = v_spn_duracion.TotalHours

            Me.lbl_tiemposMsg.Visible = False
        Else
            ' The message appears only when both date boxes are empty; the result is then 0.
            Me.lbl_tiemposMsg.Visible = True
            Me.lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "duracionNoCalculada")

            v_dbl_duracion = 0
        End If

        Return v_dbl_duracion
    End Function

    Private Function f_str_detalleReporteTecnico(ByVal p_int_id As Integer) As String

        Dim v_str_detalle As String = ""

        ' Builds the summary that the signing app receives. It covers the programmings of report
        ' p_int_id, ordered by start, and returns four |-separated fields: the order documents
        ' (prefijo-number) of rows that have an order, comma-joined; an empty field; the earliest
        ' start; and the total duration. Example: rows for OT-5 (1 h) and OT-6 (2 h) give
        ' OT-5,OT-6||earliest start|3.
        Dim v_dtt_programaciones As DataTable = _
        samm_datos.ort_programacion.f_dttort_programaciones("active=1 and id_reportetecnico=" & p_int_id, _
                                         "desde_fh asc ", "ort_reportetecnico_trabajos as trabajos," & _
                                         "[id_documento.ot] as ot," & _
                                                 "doc_documento_ot_prefijo+'-'+cast(doc_documento_ot_documento_numero as varchar(50)) as documento , " & _
                                        "desde_fh as inicio,  duracion", "")

        ' The order filter applies only to the document list. Compute below works on the whole
        ' table, so rows without an order still count toward the start and the duration.
        v_dtt_programaciones.DefaultView.RowFilter = "ot>0"

        v_str_detalle = samm_logica.Miscelanea.f_str_campoToComas(v_dtt_programaciones.DefaultView.ToTable, "documento", ",")
        v_str_detalle += "|"
        v_str_detalle &= "|" & v_dtt_programaciones.Compute("min(inicio)", "1=1")
        v_str_detalle &= "|" & v_dtt_programaciones.Compute("sum(duracion)", "1=1")


        Return v_str_detalle

    End Function

    ''' <summary>
    ''' Validates, updates the hour meter, creates the report and saves its sections. It returns an
    ''' empty list when validation fails. Otherwise element 0 is the order id and, when creation
    ''' succeeded, element 1 is the new report id, which lnk_firmar_Click uses to open or sign the
    ''' report. Messages go to msg_Error.
    ''' </summary>
    Private Function f_arr_crearreporte_firma() As ArrayList

        Dim v_str_validacion As String = f_str_validaciones()
        Dim v_int_idReporTecnico As Integer = 0
        Dim v_arr_ots As New ArrayList
        ' The <br/> markers are removed before testing, so a result made only of them counts as
        ' valid.
        If String.IsNullOrEmpty(v_str_validacion.Replace("<br/>", "").Trim) Then

            If Not Me.a_equ_equipo Is Nothing Then
                If (Me.a_equ_equipo.a_int_id > 0) Then
                    ' An empty hour-meter box is written as 0 before the update. On this path the
                    ' update runs whenever the order has equipment, without checking the variables
                    ' section or manejaHorometro as the save path does.
                    If Me.txt_horometro.Text = "" Then
                        Me.txt_horometro.Text = 0
                    End If
                    samm_logica.Equipo.f_str_actualizarHorometro(Me.a_equ_equipo.a_int_id, 0, CDbl(Me.txt_horometro.Text), CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text), f_int_usuarioActual, samm_logica.enu_tipoTraza.ort, "", CInt(Request.QueryString("idot")), 0, Me.a_equ_equipo.a_int_id_estadoEquipo)
                End If
            End If
            Dim v_str_modosCreacion As String = samm_logica.Aplicacion.f_str_parametroGeneral(samm_logica.enu_config.rep_creacion.ToString, "ots", f_str_empresaActual)

            v_arr_ots.Add(CInt(Request.QueryString("idot")))

            Dim v_obj_listaTecnicos As New ArrayList
            If v_str_modosCreacion.Contains(2) Then
                For Each v_dtr_tecnico As DataRow In Me.a_dtt_tecnicos.Rows
                    v_obj_listaTecnicos.Add(v_dtr_tecnico.Item("id").ToString.Split("|")(0))
                Next
            Else
                v_obj_listaTecnicos.Add(New samm_datos.seg_usuario(f_int_usuarioActual, -1).a_str_usuario)
            End If

            Dim v_obj_actividades As New ArrayList

            ' Mode 4 sends the chosen activities. Otherwise the inventory codes of every catalog
            ' activity whose catalog code is SAMMVF are looked up and sent, whereas the save path
            ' sends the literal code.
            If v_str_modosCreacion.Contains(4) Then
                For Each v_dtr_actividad As DataRow In Me.a_dtt_actividades.Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("id").ToString)
                Next
            Else
                For Each v_dtr_actividad As DataRow In samm_datos.cat_catalogo_actividad.f_dttcat_catalogo_actividades("cat_catalogo_actividad_catalogo_codigo ='SAMMVF'", "", "id,cat_catalogo_actividad_codigoinventario as codigoinventario", f_str_empresaActual("cat_catalogo.actividad")).Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("codigoinventario"))
                Next
            End If
            Dim v_int_idDoc As Integer = Request.QueryString("idot")
            Dim v_dtt_valores As DataTable = samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("active = 1 and id_documento = " & v_int_idDoc & " and id_catalogo in (" & f_str_listaIds(Me.a_str_valoresIngre) & ") ", "", "", f_str_empresaActual)
            Me.a_dtt_valoresAnte = v_dtt_valores

            Dim v_obj_mobile As samcore.IDiarioTecnico = samcore.FabricaDiarioTecnico.f_obj_obtenerDiario(f_int_usuarioActual, f_str_empresaActual, f_str_licencia(True))

            ' Always uses the standard creation call without a service channel. The tracking code
            ' and the comment are sent empty.
            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnico(v_arr_ots, v_obj_actividades, v_obj_listaTecnicos, CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text), f_dbl_duracionDigitada(), Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, "", CInt(Request.QueryString("Prog")), "", Me.hdd_oriY.Value, Me.hdd_oriX.Value)
            Dim v_int_reporteTecnico As Integer = 0
            If v_str_validacion.Contains(samcore.respuesta.entidad_creada.ToString) Then
                v_int_reporteTecnico = v_str_validacion.Split("|")(1)
                v_arr_ots.Add(v_int_reporteTecnico)
                v_str_validacion = f_str_guardarSecciones(v_int_reporteTecnico, v_arr_ots(0))
            End If

        Else
            msg_Error.InnerText = v_str_validacion
        End If
        ' Any non-empty result, from validation or from saving sections, replaces the text of
        ' msg_Error.
        If Not String.IsNullOrEmpty(v_str_validacion) Then
            msg_Error.InnerText = v_str_validacion

        End If
        Return v_arr_ots

    End Function

    ''' <summary>
    ''' Same flow as f_arr_crearreporte_firma, but the report is not tied to a work order. The order id,
    ''' the hour-meter trace order and the document id are all 0.
    ''' </summary>
    Private Function f_arr_crearreporte_firmaDesdeProgramacion() As ArrayList

        Dim v_str_validacion As String = f_str_validaciones()

        Dim v_int_idReporTecnico As Integer = 0
        Dim v_arr_ots As New ArrayList
        If String.IsNullOrEmpty(v_str_validacion.Replace("<br/>", "").Trim) Then

            If Not Me.a_equ_equipo Is Nothing Then
                If (Me.a_equ_equipo.a_int_id > 0) Then
                    If Me.txt_horometro.Text = "" Then
                        Me.txt_horometro.Text = 0
                    End If

                    samm_logica.Equipo.f_str_actualizarHorometro(Me.a_equ_equipo.a_int_id, 0, CDbl(Me.txt_horometro.Text), CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text), f_int_usuarioActual, samm_logica.enu_tipoTraza.ort, "", 0, 0, Me.a_equ_equipo.a_int_id_estadoEquipo)
                End If
            End If
            Dim v_str_modosCreacion As String = samm_logica.Aplicacion.f_str_parametroGeneral(samm_logica.enu_config.rep_creacion.ToString, "ots", f_str_empresaActual)

            ' Element 0 is 0, so f_str_guardarSecciones skips the checklist for this report.
            v_arr_ots.Add(0)

            Dim v_obj_listaTecnicos As New ArrayList
            If v_str_modosCreacion.Contains(2) Then
                For Each v_dtr_tecnico As DataRow In Me.a_dtt_tecnicos.Rows
                    v_obj_listaTecnicos.Add(v_dtr_tecnico.Item("id").ToString.Split("|")(0))
                Next
            Else
                v_obj_listaTecnicos.Add(New samm_datos.seg_usuario(f_int_usuarioActual, -1).a_str_usuario)
            End If

            Dim v_obj_actividades As New ArrayList

            If v_str_modosCreacion.Contains(4) Then
                For Each v_dtr_actividad As DataRow In Me.a_dtt_actividades.Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("id").ToString)
                Next
            Else
                For Each v_dtr_actividad As DataRow In samm_datos.cat_catalogo_actividad.f_dttcat_catalogo_actividades("cat_catalogo_actividad_catalogo_codigo ='SAMMVF'", "", "id,cat_catalogo_actividad_codigoinventario as codigoinventario", f_str_empresaActual("cat_catalogo.actividad")).Rows
                    v_obj_actividades.Add(v_dtr_actividad.Item("codigoinventario"))
                Next

            End If

            Dim v_int_idDoc As Integer = 0

            If Me.a_str_valoresIngre = "" Then
                Me.a_str_valoresIngre = "0"
            End If

            Dim v_dtt_valores As DataTable = samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("active = 1 and id_documento = " & v_int_idDoc & " and id_catalogo in (" & f_str_listaIds(Me.a_str_valoresIngre) & ") ", "", "", f_str_empresaActual)
            ' The item table read above is discarded, and a_dtt_valoresAnte is left as Nothing on
            ' this path.
            v_dtt_valores = Nothing
            Me.a_dtt_valoresAnte = v_dtt_valores

            Dim v_obj_mobile As samcore.IDiarioTecnico = samcore.FabricaDiarioTecnico.f_obj_obtenerDiario(f_int_usuarioActual, f_str_empresaActual, f_str_licencia(True))
            v_str_validacion += v_obj_mobile.f_str_crearReporteTecnico(v_arr_ots, v_obj_actividades, v_obj_listaTecnicos, CDate(Me.txt_inicio.Text & " " & Me.txt_horaInicio.Text), f_dbl_duracionDigitada(), Me.txt_trabajos.Text,
                                                                       Me.txt_recomendaciones.Text, Me.txt_diagnostico.Text, Me.txt_compromisos.Text, False, False, "", CInt(Request.QueryString("Prog")), "", Me.hdd_oriY.Value, Me.hdd_oriX.Value)
            Dim v_int_reporteTecnico As Integer = 0
            If v_str_validacion.Contains(samcore.respuesta.entidad_creada.ToString) Then
                v_int_reporteTecnico = v_str_validacion.Split("|")(1)
                v_arr_ots.Add(v_int_reporteTecnico)
                v_str_validacion = f_str_guardarSecciones(v_int_reporteTecnico, v_arr_ots(0))
            End If

        Else
            msg_Error.InnerText = v_str_validacion
        End If
        If Not String.IsNullOrEmpty(v_str_validacion) Then
            msg_Error.InnerText = v_str_validacion

        End If
        Return v_arr_ots

    End Function

    ''' <summary>
    ''' Saves every grd_chequeo row for the order and report and collects their &lt;li&gt; errors.
    ''' Only when all rows saved and the order had no linked checklist does it link the list chosen
    ''' in drp_chequeo. With no list chosen, it returns the empty-list message.
    ''' </summary>
    Private Function f_str_registrarchequeo(ByVal p_int_rep As Integer, ByVal p_int_ot As Integer) As String

        Dim v_str_mensaje As String = ""

        Dim v_doc_documento As New samm_datos.doc_documento_ot(p_int_ot, -1)

        Dim v_grd_fila As GridViewRow
        For Each v_grd_fila In Me.grd_chequeo.Rows

            ' Each attribute row also stores the order's equipment.
            v_str_mensaje += f_str_guardarDato(v_grd_fila, p_int_ot, p_int_rep, v_doc_documento.a_int_id_equipo)

        Next


        If v_str_mensaje = "" Then
            Dim v_dtt_lista As DataTable = samm_datos.doc_documento_ot_pruebaCheckList.f_dttdoc_documento_ot_pruebaCheckListes(
                   "active=1 and [id_documento.ot] = " & v_doc_documento.a_int_id & " ", "", "id,id_pruebaCheckList,cat_pruebaCheckList_pruebaCheckList", f_str_empresaActual)


            If v_dtt_lista.Rows.Count <= 0 Then
                If Me.drp_chequeo.SelectedValue <> "" And Me.drp_chequeo.SelectedValue <> "0" Then

                    Dim v_obj_listaChequeo As New samm_datos.doc_documento_ot_pruebaCheckList(f_int_usuarioActual)
                    v_obj_listaChequeo.a_int_id_documento_ot = p_int_ot
                    v_obj_listaChequeo.a_int_id_pruebaCheckList = Me.drp_chequeo.SelectedValue
                    v_obj_listaChequeo.f_strInsertar(f_str_licencia(True), f_str_empresaActual, Nothing)
                Else
                    v_str_mensaje += "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "listaCheckeoVacia") & "</li>"
                End If
            End If

        End If

        Return v_str_mensaje


    End Function

    ''' <summary>
    ''' Keeps only the entries that parse as whole numbers and rewrites them in invariant form, so
    ''' only optionally signed digits reach the SQL IN list. Example: " 12, x,7" gives "12,7".
    ''' Nothing, or a list with no number in it, gives an empty string.
    ''' </summary>
    Private Function f_str_listaIds(ByVal p_str_lista As String) As String
        Dim v_lst_ids As New System.Collections.Generic.List(Of String)
        If p_str_lista Is Nothing Then
            Return ""
        End If
        For Each v_str_valor As String In p_str_lista.Split(","c)
            Dim v_lng_id As Long
            If Long.TryParse(v_str_valor.Trim(), v_lng_id) Then
                v_lst_ids.Add(v_lng_id.ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(",", v_lst_ids)
    End Function

#End Region



    ''' <summary>
    ''' Shapes each checklist row according to its attribute type: 3 is date and time, and 4, 9 and
    ''' 10 are a dropdown with a detail text. 5 is a checkbox list, 2 an integer text with a numeric
    ''' validator, 1 a single-line text and 6 a multi-line text. Any other type hides every input.
    ''' f_str_valorChequeo reads the row back using the same numbers.
    ''' </summary>
    Protected Sub grd_chequeo_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grd_chequeo.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then

            'Controles de poner dentro del GridView'
            Dim txt_valor As TextBox = CType(e.Row.FindControl("txt_valor"), TextBox)
            Dim txt_valorVariables As TextBox = CType(e.Row.FindControl("txt_valorVariables"), TextBox)
            Dim txt_hora As TextBox = CType(e.Row.FindControl("txt_hora"), TextBox)
            Dim txt_descList As TextBox = CType(e.Row.FindControl("txtDescList"), TextBox)
            Dim drp_valor As DropDownList = CType(e.Row.FindControl("drp_valor"), DropDownList)
            Dim chb_valor As CheckBoxList = CType(e.Row.FindControl("chb_valor"), CheckBoxList)
            Dim rev_numerico As RegularExpressionValidator = CType(e.Row.FindControl("rev_numerico"), RegularExpressionValidator)
            Dim rfv_texto As RequiredFieldValidator = CType(e.Row.FindControl("rfv_texto"), RequiredFieldValidator)
            Dim rfv_lista As RequiredFieldValidator = CType(e.Row.FindControl("rfv_lista"), RequiredFieldValidator)
            rfv_texto.SetFocusOnError = True
            rfv_lista.SetFocusOnError = True

            rfv_texto.Enabled = False
            ' Rows without a section attribute get no input, and all their validators are off.
            ' f_str_guardarDato skips these rows when saving.
            If CType(e.Row.DataItem, DataRowView).Row("cat_atributo_id_seccionAtributo").GetType.ToString = "System.DBNull" Then
                txt_descList.Visible = False
                txt_valor.Visible = False
                drp_valor.Visible = False
                chb_valor.Visible = False
                txt_hora.Visible = False
                rfv_texto.Enabled = False
                rfv_lista.Enabled = False
            Else

                Select Case CInt(CType(e.Row.DataItem, DataRowView).Row("cat_atributo_id_tipoAtributo"))
                    Case 3
                        rev_numerico.Enabled = False
                        txt_valor.CssClass = "form_datetime form-control"
                        txt_hora.CssClass = "form-control grid time"
                        drp_valor.Visible = False
                        chb_valor.Visible = False
                        txt_descList.Visible = False
                        txt_valor.Style.Item("width") = "20%"
                        ' A stored value "date time" is split at the first space into the date box
                        ' and the time box. A value with no time part leaves the time box as it
                        ' is, because the Try absorbs the missing index.
                        txt_valor.Text = CType(e.Row.DataItem, DataRowView).Row("valor").split(" ")(0)
                        Try
                            txt_hora.Text = CType(e.Row.DataItem, DataRowView).Row("valor").split(" ")(1)
                        Catch ex As Exception

                        End Try
                        ' Each type enables its required-field validator from the row's
                        ' obligatorio flag.
                        rfv_texto.Enabled = CType(e.Row.DataItem, DataRowView).Row("obligatorio")
                        txt_hora.Visible = True
                        txt_hora.Style("width") = "10%"
                        txt_hora.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "ph_formatoHora"))
                        txt_valor.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "ph_formatoFecha"))
                    Case 4, 9, 10
                        rev_numerico.Enabled = False
                        ' The fourth argument tells s_bindControl whether any row of this list
                        ' already has a saved id above 0. If none has, the configured defaults are
                        ' applied.
                        s_bindControl(CType(e.Row.DataItem, DataRowView).Row("id_atributo"), drp_valor, CType(e.Row.DataItem, DataRowView).Row("pruebaCheckList_atributo"), IIf(CType(e.Row.DataItem, DataRowView).Row.Table.Select("id>0").Length = 0, 0, 1), CType(e.Row.DataItem, DataRowView).Row("valor"))
                        drp_valor.CssClass = "form-control"
                        chb_valor.Visible = False
                        txt_valor.Visible = False
                        txt_descList.Visible = True
                        txt_descList.Text = CType(e.Row.DataItem, DataRowView).Row("valor")
                        If CType(e.Row.DataItem, DataRowView).Row("valorDefecto") <> "" Then
                            If IsNumeric(CType(e.Row.DataItem, DataRowView).Row("valorDefecto")) Then
                                ' A numeric valorDefecto then overrides the selection that
                                ' s_bindControl made.
                                drp_valor.SelectedValue = CInt(CType(e.Row.DataItem, DataRowView).Row("valorDefecto"))
                            End If
                        End If
                        txt_descList.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "ph_detalle"))
                        txt_descList.CssClass = "txt_textarea"
                        txt_descList.Style.Item("width") = "30%"
                        txt_descList.Style.Item("margin-left") = "5%"
                        drp_valor.Style.Item("width") = "40%"
                        rfv_lista.Enabled = CType(e.Row.DataItem, DataRowView).Row("obligatorio")
                        txt_hora.Visible = False
                    Case 5
                        rev_numerico.Enabled = False
                        txt_descList.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "ph_detalle"))
                        chb_valor.CssClass = "text-primary"
                        s_bindControl(CType(e.Row.DataItem, DataRowView).Row("id_atributo"), chb_valor, CType(e.Row.DataItem, DataRowView).Row("valordefecto"), IIf(CType(e.Row.DataItem, DataRowView).Row.Table.Select("id>0").Length = 0, 0, 1), CType(e.Row.DataItem, DataRowView).Row("valor"))
                        drp_valor.Visible = False
                        txt_valor.Visible = False
                        txt_descList.Visible = False
                        txt_descList.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "ph_detalle"))
                        txt_descList.CssClass = "txt_textarea"
                        txt_descList.Style.Item("width") = "40%"
                        txt_valor.Style.Item("width") = "40%"
                        rfv_texto.Enabled = CType(e.Row.DataItem, DataRowView).Row("obligatorio")
                        If rfv_texto.Enabled = True Then
                            ' A required checkbox list has no text for the validator to check. A
                            ' client-side call to ValidateModuleList, given the list and the
                            ' validator, is therefore attached to the list's click.
                            chb_valor.Attributes.Add("onClick", "ValidateModuleList('" & chb_valor.ClientID & "', " & rfv_texto.ClientID & ");")
                        End If
                        txt_hora.Visible = False
                    Case 2
                        rev_numerico.Enabled = True
                        txt_descList.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "ph_detalle"))
                        txt_valor.CssClass = "form-control valinumero"
                        drp_valor.Visible = False
                        chb_valor.Visible = False
                        txt_descList.Visible = False
                        txt_valor.Style.Item("width") = "20%"
                        txt_valor.Style.Item("text-align") = "center"
                        Try
                            ' A value that CInt can convert is shown as that Integer, so "3.6"
                            ' appears as 4. An unconvertible value or DBNull leaves the box empty.
                            If TypeName(CInt(CType(e.Row.DataItem, DataRowView).Row("valor"))) = "Integer" Then
                                txt_valor.Text = CInt(CType(e.Row.DataItem, DataRowView).Row("valor"))
                            End If
                        Catch ex As Exception
                            txt_valor.Text = ""
                        End Try
                        rfv_texto.Enabled = CType(e.Row.DataItem, DataRowView).Row("obligatorio")
                        txt_hora.Visible = False
                    Case 1
                        rev_numerico.Enabled = False
                        txt_descList.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "ph_detalle"))
                        txt_descList.Visible = False
                        txt_valor.CssClass = "form-control"
                        txt_valor.Text = CType(e.Row.DataItem, DataRowView).Row("valor")
                        drp_valor.Visible = False
                        chb_valor.Visible = False
                        txt_descList.Style.Item("width") = "40%"
                        txt_descList.Style.Item("text-align") = "center"

                        txt_valor.Style.Item("width") = "40%"
                        rfv_texto.Enabled = CType(e.Row.DataItem, DataRowView).Row("obligatorio")
                        txt_hora.Visible = False
                    Case 6
                        rev_numerico.Enabled = False
                        txt_descList.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "ph_detalle"))
                        txt_valor.TextMode = TextBoxMode.MultiLine
                        txt_valor.Text = CType(e.Row.DataItem, DataRowView).Row("valor")
                        txt_valor.CssClass = "form-control"
                        drp_valor.Visible = False
                        chb_valor.Visible = False
                        txt_descList.Style.Item("width") = "80%"
                        txt_valor.Style.Item("width") = "80%"
                        txt_descList.Visible = False
                        rfv_texto.Enabled = CType(e.Row.DataItem, DataRowView).Row("obligatorio")
                        txt_hora.Visible = False
                    Case Else
                        rev_numerico.Enabled = False
                        rev_numerico.Visible = False
                        drp_valor.Visible = False
                        chb_valor.Visible = False
                        txt_hora.Visible = False
                        txt_descList.Visible = False
                        txt_valor.Visible = False
                        rfv_texto.Enabled = False
                        rfv_lista.Enabled = False
                End Select


            End If
            If txt_valor.Visible = True Then

                ' This is the last step for every visible txt_valor. Unsaved rows (id 0 or empty)
                ' show valordefecto and saved rows show valor, replacing any text set in the type
                ' cases above, including the date part set for type 3.
                If CType(e.Row.DataItem, DataRowView).Row("id").ToString = "0" Or String.IsNullOrEmpty(CType(e.Row.DataItem, DataRowView).Row("id").ToString) Then
                    txt_valor.Text = CType(e.Row.DataItem, DataRowView).Row("valordefecto")
                Else
                    txt_valor.Text = CType(e.Row.DataItem, DataRowView).Row("valor")
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes or re-times activities in the timeline grid; the command argument is the activity
    ''' id. For orders, either command registers the autocomplete script again. After any command,
    ''' the item with that value is unchecked in both activity lists.
    ''' </summary>
    Protected Sub grd_tiempos_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grd_tiempos.RowCommand

        '****3.0.15*************
        Dim cont As Integer = a_dtt_actividades.Rows.Count
        If e.CommandName = "eliminar" Then
            ' The first row with that id is removed before the remaining rows are re-timed.
            a_dtt_actividades.Rows.Remove(a_dtt_actividades.Select("id='" & e.CommandArgument & "'")(0))
            s_ajustarTiempos(e.CommandName)
            hActividad.Text = ""
            ''se ejcuta la function con el dt_tiempo completo
            If CInt(Request.QueryString("idot")) > 0 Then s_ejecutaScriptCheck(a_dtt_tiempos)
        ElseIf e.CommandName = "actualizar" Then
            s_ajustarTiempos("actualizar")
            hActividad.Text = ""
            ''se ejcuta la function con el dt_tiempo completo
            If CInt(Request.QueryString("idot")) > 0 Then s_ejecutaScriptCheck(a_dtt_tiempos)
        End If

        For Each itm As ListItem In cbl_actividades.Items
            If itm.Value = e.CommandArgument Then itm.Selected = False
        Next
        For Each itm As ListItem In cbl_actividadesTodas.Items
            If itm.Value = e.CommandArgument Then itm.Selected = False
        Next
    End Sub

    ''' <summary>
    ''' Builds a small HTML table with labels from res_nombrecolumna and the row's valormaximo,
    ''' valorminimo, ultimo_valor and fecha_ff, concatenated unchanged.
    ''' </summary>
    Private Function f_str_HTMLDetalleAtributo(ByVal p_dtr As DataRow) As String
        Dim l_str_html As String = "<table>"
        l_str_html &= "<tr><td class='text-primary'><label>" & f_str_textoDesdeArchivoRecurso("res_nombrecolumna", "maximo") & ":</label></td><td>" & p_dtr.Item("valormaximo") & " </td></tr>" & _
         "<tr> <td class='text-primary'><label>" & f_str_textoDesdeArchivoRecurso("res_nombrecolumna", "minimo") & ":</label></td><td>" & p_dtr.Item("valorminimo") & "</td></tr>"
        l_str_html &= "<tr><td class='text-primary'><label>" & f_str_textoDesdeArchivoRecurso("res_nombrecolumna", "ultimo") & ":</label></td><td>" & p_dtr.Item("ultimo_valor") & " </td></tr>" & _
         "<tr><td class='text-primary'><label>" & f_str_textoDesdeArchivoRecurso("res_nombrecolumna", "fecha") & ":</label></td><td>" & p_dtr.Item("fecha_ff") & "</td></tr>"
        l_str_html &= "</table>"

        Return l_str_html
    End Function
    ''' <summary>
    ''' A one-row variant that shows p_str_cadena under the maximo label.
    ''' </summary>
    Private Function f_str_HTMLDetalleAtributoControl(ByVal p_str_cadena As String) As String
        Dim l_str_html As String = "<table>"
        l_str_html &= "<tr><td class='text-primary'><label>" & f_str_textoDesdeArchivoRecurso("res_nombrecolumna", "maximo") & ":</label></td><td>" & p_str_cadena & " </td></tr>"
        l_str_html &= "</table>"

        Return l_str_html
    End Function

    ''' <summary>
    ''' Save path for an order: the button's validation group is set to atr, and f_str_validaciones
    ''' and Page.IsValid must both pass. s_verificarReporte then prepares state, and the activity
    ''' time check must pass before the reminders and the report are created. s_crearreporte then
    ''' redirects.
    ''' </summary>
    Protected Sub lnk_guardar_Click(sender As Object, e As EventArgs) Handles lnk_guardar.Click
        '********4.0****************
        If Request.QueryString("idot") <> Nothing Then

            lnk_guardar.ValidationGroup = "atr"
            loaderG.Attributes.Add("style", "display:none")
            Dim str_respuesta As String = f_str_validaciones()
            If str_respuesta = "" AndAlso Page.IsValid Then
                s_verificarReporte()
                str_respuesta = f_str_ajustarTiempoGuardar()
                ''*************************Ajusta el time al momento de guardar
                If str_respuesta = "" Then
                    ' Reminders are inserted before the report. str_respuesta is passed by reference and
                    ' comes back holding the result of the last insert.
                    s_crearRecordatorio(Request.QueryString("idot"), str_respuesta)
                    s_crearreporte()
                Else
                    msg_Error.Visible = True
                    msg_Error.InnerHtml = str_respuesta
                End If

            Else
                msg_Error.Visible = True
                msg_Error.InnerHtml = str_respuesta
            End If
        ElseIf Request.QueryString("idProgramacion") <> Nothing Then

            ' Calendar programming path: the same checks, but without s_verificarReporte or
            ' reminders, followed by s_crearreporteProgramacion.
            lnk_guardar.ValidationGroup = "atr"
            loaderG.Attributes.Add("style", "display:none")
            Dim str_respuesta As String = f_str_validaciones()
            If str_respuesta = "" AndAlso Page.IsValid Then
                str_respuesta = f_str_ajustarTiempoGuardar()
                ''*************************Ajusta el time al momento de guardar
                If str_respuesta = "" Then
                    s_crearreporteProgramacion()
                Else
                    msg_Error.Visible = True
                    msg_Error.InnerHtml = str_respuesta
                End If
            Else
                msg_Error.Visible = True
                msg_Error.InnerHtml = str_respuesta
            End If
        Else
            ' With neither idot nor idProgramacion, nothing can be reported and only the message
            ' is shown.
            msg_Error.Visible = True
            msg_Error.InnerHtml = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "reporteDSinOT") & "</li>"
        End If
    End Sub

    ''' <summary>
    ''' Each reminder is a document comment on the order with a recall date of now, owned by the
    ''' current user and titled from res_metadata. A reminder is created only when its checkbox is
    ''' checked and its text is not empty.
    ''' </summary>
    Public Sub s_crearRecordatorio(ByVal p_int_idOT As Integer, ByRef p_str_respuesta As String)
        ''Se crea documento recordatorio
        If chb_recordarCompromiso.Checked AndAlso txt_compromisos.Text <> "" Then
            Dim l_doc_documentoComentario_compromiso As New doc_documentoComentario(0, f_int_usuarioActual())
            With l_doc_documentoComentario_compromiso
                .a_str_documentoComentario = f_str_textoDesdeArchivoRecurso("res_metadata", "ort_reportetecnico_compromisos")
                .a_int_id_documento = p_int_idOT
                .a_dat_fechaRecordar_fh = DateTime.Now
                .a_dat_fechaOriginal = DateTime.Now
                .a_int_id_usuarioOriginal = f_int_usuarioActual()
                .a_int_id_usuario = f_int_usuarioActual()
                .a_str_comentario = Me.txt_compromisos.Text
                ' The result replaces p_str_respuesta, so when both reminders are inserted only the
                ' recommendation's result remains.
                p_str_respuesta = .f_strInsertar(f_str_licencia(True), f_str_empresaActual("doc_documentoComentario"), Nothing)
            End With
        End If
        If chb_recordarRecomendaciones.Checked AndAlso txt_recomendaciones.Text <> "" Then
            Dim l_doc_documentoComentario_recomendacion As New doc_documentoComentario(0, f_int_usuarioActual())
            With l_doc_documentoComentario_recomendacion
                .a_str_documentoComentario = f_str_textoDesdeArchivoRecurso("res_metadata", "ort_reportetecnico_recomendaciones")
                .a_int_id_documento = p_int_idOT
                .a_dat_fechaRecordar_fh = DateTime.Now
                .a_dat_fechaOriginal = DateTime.Now
                .a_int_id_usuarioOriginal = f_int_usuarioActual()
                .a_int_id_usuario = f_int_usuarioActual()
                .a_str_comentario = Me.txt_recomendaciones.Text
                p_str_respuesta = .f_strInsertar(f_str_licencia(True), f_str_empresaActual("doc_documentoComentario"), Nothing)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Filters drp_gastos by subcategory; the placeholder value 0 lists every active expense. The
    ''' filter is an "and ..." fragment that s_cargarGastos appends to its condition.
    ''' </summary>
    Protected Sub drp_subCat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drp_subCat.SelectedIndexChanged
        Dim l_str_where As String = ""
        If drp_subCat.SelectedValue <> "0" Then
            ' CInt keeps the fragment numeric.
            Dim l_int_subCat As Integer = CInt(drp_subCat.SelectedValue)
            l_str_where = "and cat_catalogo_otro_id_subTipoCatalogo = " & l_int_subCat
            s_cargarGastos(l_str_where)
        Else
            s_cargarGastos(l_str_where)
        End If
    End Sub

    ''' <summary>
    ''' Adds the chosen expense as a new row with quantity 0 and the catalog's cost as value, then
    ''' resets the dropdown. Example: the value "42-GV01" gives id 42 and code GV01. Choosing the
    ''' same expense twice adds two rows.
    ''' </summary>
    Protected Sub drp_gastos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drp_gastos.SelectedIndexChanged

        If drp_gastos.SelectedValue <> "0" Then
            a_dtt_gastos.Rows.Add(a_dtt_gastos.NewRow)
            a_dtt_gastos.Rows(a_dtt_gastos.Rows.Count - 1).Item("gasto") = drp_gastos.SelectedItem.Text
            a_dtt_gastos.Rows(a_dtt_gastos.Rows.Count - 1).Item("id") = drp_gastos.SelectedValue.Split("-")(0)
            a_dtt_gastos.Rows(a_dtt_gastos.Rows.Count - 1).Item("codigoinventario") = drp_gastos.SelectedValue.Split("-")(1)
            a_dtt_gastos.Rows(a_dtt_gastos.Rows.Count - 1).Item("cantidad") = 0
            a_dtt_gastos.Rows(a_dtt_gastos.Rows.Count - 1).Item("valor") = (New cat_catalogo_otro(CInt(drp_gastos.SelectedValue.Split("-")(0)), -1).a_dbl_costo)
        End If
        grd_gastos.DataSource = a_dtt_gastos
        grd_gastos.DataBind()
        drp_gastos.SelectedValue = "0"
    End Sub

    ''' <summary>
    ''' Removes the first expense row whose id equals the command argument and rebinds the grid. Any
    ''' other command only rebinds.
    ''' </summary>
    Protected Sub grd_gastos_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grd_gastos.RowCommand
        If e.CommandName = "eliminar" Then
            a_dtt_gastos.Rows.Remove(a_dtt_gastos.Select("id='" & e.CommandArgument & "'")(0))
        End If
        grd_gastos.DataSource = a_dtt_gastos
        grd_gastos.DataBind()
    End Sub

    ''' <summary>
    ''' Removes the first failure row whose id equals the command argument and rebinds the failure
    ''' grid.
    ''' </summary>
    Protected Sub grd_falla_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grd_falla.RowCommand
        If e.CommandName = "eliminar" Then
            a_dtt_fallas.Rows.Remove(a_dtt_fallas.Select("id='" & e.CommandArgument & "'")(0))
        End If
        grd_falla.DataSource = a_dtt_fallas
        grd_falla.DataBind()
    End Sub

    ''' <summary>
    ''' Returns to the order form for idot without saving anything.
    ''' </summary>
    Protected Sub lnk_cancela_Click(sender As Object, e As EventArgs) Handles lnk_cancela.Click
        Response.Redirect(f_str_sitioWeb() & "/forms/doc/doc_documento_ot.aspx?id=" & Request.QueryString("idot"))
    End Sub



#Region " Eventos "
    ''' <summary>
    ''' Sign path: the same checks as saving, but f_arr_crearreporte_firma creates the report, and
    ''' the signature step follows when it returns a list. No reminders are created here.
    ''' </summary>
    Protected Sub lnk_firmar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnk_firmar.Click
        If Request.QueryString("idot") <> Nothing Then
            Dim str_respuesta As String = f_str_validaciones()
            If str_respuesta = "" AndAlso Page.IsValid Then
                s_verificarReporte()
                str_respuesta = f_str_ajustarTiempoGuardar()
                If str_respuesta = "" Then
                    Dim array_respuesta As ArrayList = f_arr_crearreporte_firma()

                    If array_respuesta.Count <> 0 Then
                        'Obtiene el id del reporte tipo xtrp
                        Dim idReporte As Integer = RFI.f_int_idReporteXRDL("formatos/reporteTecnico", f_str_empresaActual("rep_reporte"))

                        ' Requests whose user agent contains Android are sent to an intent URI for
                        ' a signing app. Its par field carries report
                        ' id|ort_reportetecnico|site|user, reg carries the current page URL, and
                        ' det carries the summary from f_str_detalleReporteTecnico. Concatenating
                        ' "" turns a missing header into empty text.
                        If (Request.ServerVariables("HTTP_USER_AGENT") & "").Contains("Android") Then 'Condicional para proceder a la firma en caso se teata de una plataforma android
                            Dim errorAndroid As String = f_str_validaciones()
                            Dim base_url As String = "intent://signing-app.example/firmar#Intent;scheme=http;package=com.example.sammfirma;S.par=" & array_respuesta(1) & "|ort_reportetecnico|" & f_str_sitioWeb() & "|" & f_int_usuarioActual() & ";S.reg=" & (HttpContext.Current.Request.Url.AbsoluteUri) & ";S.det=" & f_str_detalleReporteTecnico(array_respuesta(1)) & ";end;"
                            Response.Redirect(base_url)
                        Else
                            ' Any other browser gets a startup script that opens
                            ' rep_indicador.aspx in the same window, with the report id and
                            ' acep=1.
                            ClientScript.RegisterStartupScript(Me.Page.GetType(), "", "window.open('" & f_str_sitioWeb() & "/forms/ort/rep_indicador.aspx?t=ort_reporteTecnico&key=f&r=" & idReporte & "&id=" & array_respuesta(1) & "&acep=1','_self',);", True)
                        End If
                    End If
                Else
                    msg_Error.Visible = True
                    msg_Error.InnerHtml = str_respuesta
                End If
            Else
                msg_Error.Visible = True
                msg_Error.InnerHtml = str_respuesta
            End If
        ElseIf Request.QueryString("idProgramacion") <> Nothing Then
            Dim str_respuesta As String = f_str_validaciones()
            If str_respuesta = "" AndAlso Page.IsValid Then
                str_respuesta = f_str_ajustarTiempoGuardar()
                If str_respuesta = "" Then
                    ' Programming variant: f_arr_crearreporte_firmaDesdeProgramacion creates the
                    ' report, and everything else is identical.
                    Dim array_respuesta As ArrayList = f_arr_crearreporte_firmaDesdeProgramacion()
                    If array_respuesta.Count <> 0 Then
                        'Obtiene el id del reporte tipo xtrp
                        Dim idReporte As Integer = RFI.f_int_idReporteXRDL("formatos/reporteTecnico", f_str_empresaActual("rep_reporte"))

                        If (Request.ServerVariables("HTTP_USER_AGENT") & "").Contains("Android") Then 'Condicional para proceder a la firma en caso se teata de una plataforma android
                            Dim errorAndroid As String = f_str_validaciones()
                            Dim base_url As String = "intent://signing-app.example/firmar#Intent;scheme=http;package=com.example.sammfirma;S.par=" & array_respuesta(1) & "|ort_reportetecnico|" & f_str_sitioWeb() & "|" & f_int_usuarioActual() & ";S.reg=" & (HttpContext.Current.Request.Url.AbsoluteUri) & ";S.det=" & f_str_detalleReporteTecnico(array_respuesta(1)) & ";end;"
                            Response.Redirect(base_url)
                        Else
                            ClientScript.RegisterStartupScript(Me.Page.GetType(), "", "window.open('" & f_str_sitioWeb() & "/forms/ort/rep_indicador.aspx?t=ort_reporteTecnico&key=f&r=" & idReporte & "&id=" & array_respuesta(1) & "&acep=1','_self',);", True)
                        End If
                    End If
                Else
                    msg_Error.Visible = True
                    msg_Error.InnerHtml = str_respuesta
                End If
            Else
                msg_Error.Visible = True
                msg_Error.InnerHtml = str_respuesta
            End If
        Else
            msg_Error.Visible = True
            msg_Error.InnerHtml = "<li>" + f_str_textoDesdeArchivoRecurso("res_mensajes", "reporteDSinOT") + "</li>"
        End If
    End Sub

    ''' <summary>
    ''' Keeps the period consistent after the start date changes. Empty times become 00:00, the
    ''' order's technicians are reloaded for the new day, and the end date is raised to the start
    ''' date when it is empty or earlier. Example: moving the start to the 5th while the end is the
    ''' 4th sets the end to the 5th.
    ''' </summary>
    Protected Sub txt_inicio_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_inicio.TextChanged
        If txt_horaInicio.Text = "" Then
            txt_horaInicio.Text = "00:00"
        End If
        If txt_horaFin.Text = "" Then
            txt_horaFin.Text = "00:00"
        End If
        If Request.QueryString("idot") <> "" Then
            s_cargartecnicos(True)
        End If
        If txt_fin.Text <> "" Then
            ' Only dates are compared here, not times.
            If CDate(txt_fin.Text) < CDate(txt_inicio.Text) Then
                txt_fin.Text = txt_inicio.Text
            End If
        Else
            txt_fin.Text = txt_inicio.Text
        End If
    End Sub

    ''' <summary>
    ''' The hidden hActividad receives a pipe-separated pick from the autocomplete script: field 0
    ''' is the id and field 2 the text. A new activity gets a duration of 1 hour and the 1900
    ''' placeholder start, so s_ajustarTiempos places it after the previous one. An id already in
    ''' the table is ignored.
    ''' </summary>
    Protected Sub hActividad_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles hActividad.TextChanged
        If div_tiempos.Visible Then
            Dim array_hActividad As String() = hActividad.Text.Split("|")
            Dim drw_seleccion As DataRow()

            If a_dtt_actividades Is Nothing Then
                a_dtt_actividades = New DataTable
                a_dtt_actividades.Columns.Add("actividad")
                a_dtt_actividades.Columns.Add("id")
                a_dtt_actividades.Columns.Add("duracion", GetType(Double))
                a_dtt_actividades.Columns.Add("inicio", GetType(DateTime))
            End If
            ' Apostrophes are doubled so the id cannot break the Select filter string.
            drw_seleccion = a_dtt_actividades.Select("id='" & array_hActividad(0).Replace("'", "''") & "'")
            If drw_seleccion.Length = 0 Then
                a_dtt_actividades.Rows.Add(a_dtt_actividades.NewRow)
                a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("actividad") = array_hActividad(2)
                a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("id") = array_hActividad(0)
                a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("duracion") = 1
                a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("inicio") = #1/1/1900#
                s_ajustarTiempos("actualizar")
            End If

            ActualizaCheckItems()
        End If
        txt_actividades.Text = ""
    End Sub
    ''' <summary>
    ''' Adds the catalog picked in the suggested-catalog autocomplete (field 0 is the id, field 2
    ''' the name) for the document type in drp_documento, with quantity 1. A duplicate id is
    ''' ignored. Without a document type, the catalog pickers are reset and an error is shown.
    ''' </summary>
    Protected Sub hCatalogo_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles hCatalogo.TextChanged
        If div_sugeridos.Visible Then
            If drp_documento.SelectedIndex > 0 Then
                msg_errorSug.Visible = False
                Dim array_hCatalogo As String() = hCatalogo.Text.Split("|")
                Dim drw_seleccion As DataRow()
                If a_dtt_catalogoSug Is Nothing Then
                    a_dtt_catalogoSug = New DataTable
                    a_dtt_catalogoSug.Columns.Add("tipoDocumento")
                    a_dtt_catalogoSug.Columns.Add("nombreDocumento")
                    a_dtt_catalogoSug.Columns.Add("catalogo")
                    a_dtt_catalogoSug.Columns.Add("id")
                    a_dtt_catalogoSug.Columns.Add("cantidad", GetType(Integer))
                End If
                drw_seleccion = a_dtt_catalogoSug.Select("id='" & array_hCatalogo(0).Replace("'", "''") & "'")
                If drw_seleccion.Length = 0 Then
                    a_dtt_catalogoSug.Rows.Add(a_dtt_catalogoSug.NewRow)
                    a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("tipoDocumento") = drp_documento.SelectedValue
                    ' The name is the enu_tipoDocumento member for the selected id, in upper case.
                    a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("nombreDocumento") = CType(CInt(drp_documento.SelectedValue), samm_logica.enu_tipoDocumento).ToString.ToUpper
                    a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("catalogo") = array_hCatalogo(2)
                    a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("id") = array_hCatalogo(0)
                    a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("cantidad") = 1
                End If
                s_ejecutaCatalogos(False)
                txt_listaCatalogos.Value = ""
            Else
                drp_tipoCatalogo.SelectedIndex = -1
                txt_listaCatalogos.Visible = False
                lbl_catalogo.Visible = False
                txt_listaCatalogos.Value = ""
                msg_errorSug.Visible = True
                msg_errorSug.InnerHtml = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "seleccioneDocumento") & "</li>"
            End If
        End If
    End Sub

    'inicializadores de actividades
    Protected Sub cbl_mostrarTodo_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbl_mostrarTodo.CheckedChanged
        ' Reloads the activity catalog: all activities when the box is checked, the order's own
        ' otherwise. It then re-checks the chosen activities and hides select-all while the full
        ' catalog is shown.
        validarCheck()
        ActualizaCheckItems()
        If cbl_mostrarTodo.Checked = True Then
            cbl_selecTodo.Visible = False
        Else
            cbl_selecTodo.Visible = True
        End If
    End Sub

#End Region

#Region " Procedimientos "
    ''' <summary>
    ''' Builds a_dtt_tiempos, the activities the report can use. The full catalog is used when
    ''' show-all is checked or the page comes from a calendar programming; otherwise the order's
    ''' unified activity list is used. With cbl_list left as Nothing, the matching checkbox list is
    ''' also bound. Either way the autocomplete script is registered.
    ''' </summary>
    Public Sub validarCheck(Optional ByVal cbl_list As CheckBoxList = Nothing)
        Dim dt_actividad As DataTable
        If cbl_mostrarTodo.Checked = True Or Request.QueryString("idProgramacion") > 0 Then
            ' Double quotes and apostrophes are stripped from descriptions, because
            ' s_ejecutaScriptControl places the serialized table inside a single-quoted script
            ' argument.
            dt_actividad = cat_catalogo_actividad.f_dttcat_catalogo_actividades("active=1 ", "", "id, id as idCatalogo,replace(replace([catalogo.actividad],'""',''),'''','') as textoDescripcion,cat_catalogo_actividad_codigoinventario as codigoInventario, cat_catalogo_actividad_codigoinventario as categoria", "")
            dt_actividad.TableName = "actividadesReporteUnificado"
            a_dtt_tiempos = dt_actividad
            If cbl_list Is Nothing Then
                inicializarActividadesTodas()
            End If
            s_ejecutaScriptCheck(dt_actividad)
        ElseIf CInt(Request.QueryString("idot")) > 0 Then
            dt_actividad = cat_catalogo_actividad.f_dtt_ejecutar_actividadesReporteUnificado(Request.QueryString("idot"), f_str_empresaActual, f_int_usuarioActual, "_actividadesReporteUnificado")
            ' An error from the unified query comes back as a table with an Exception column, and
            ' its first cell holds the message. The page then forces show-all on, locks it and
            ' calls itself. The second call takes the first branch, so the recursion stops after
            ' one step.
            If dt_actividad.Columns.Contains("Exception") Then
                Dim str_error As String = dt_actividad.Rows(0).Item(0)
                msg_Error.Visible = True
                msg_Error.InnerHtml = "<li>" & str_error & "</li><br />"
                cbl_mostrarTodo.Checked = True
                cbl_mostrarTodo.Enabled = False
                validarCheck()
            Else
                dt_actividad.TableName = "actividadesReporteUnificado"
                a_dtt_tiempos = dt_actividad
                If cbl_list Is Nothing Then
                    inicializarActividades()
                End If
            End If
            s_ejecutaScriptCheck(dt_actividad)
        End If
    End Sub

    ''' <summary>
    ''' Works like validarCheck, but it never binds the checkbox lists and does not retry after an
    ''' error. Its show-all query also has no active filter.
    ''' </summary>
    Public Sub validarCheckPost(Optional ByVal cbl_list As CheckBoxList = Nothing)
        Dim dt_actividad As DataTable
        If cbl_mostrarTodo.Checked = True Or Request.QueryString("idProgramacion") > 0 Then
            dt_actividad = cat_catalogo_actividad.f_dttcat_catalogo_actividades("", "", "id, id as idCatalogo,replace(replace([catalogo.actividad],'""',''),'''','') as textoDescripcion,cat_catalogo_actividad_codigoinventario as codigoInventario,cat_catalogo_actividad_codigoInventario as categoria", "")
            dt_actividad.TableName = "actividadesReporteUnificado"
            a_dtt_tiempos = dt_actividad
            s_ejecutaScriptCheck(dt_actividad)
        ElseIf CInt(Request.QueryString("idot")) > 0 Then
            dt_actividad = cat_catalogo_actividad.f_dtt_ejecutar_actividadesReporteUnificado(Request.QueryString("idot"), f_str_empresaActual, f_int_usuarioActual, "_actividadesReporteUnificado")
            If dt_actividad.Columns.Contains("Exception") Then
                Dim str_error As String = dt_actividad.Rows(0).Item(0)
                msg_Error.Visible = True
                msg_Error.InnerHtml = "<li>" & str_error & "</li><br />"
            Else
                dt_actividad.TableName = "actividadesReporteUnificado"
                a_dtt_tiempos = dt_actividad
            End If
            s_ejecutaScriptCheck(dt_actividad)
        End If
    End Sub

    ''' <summary>
    ''' Prefills the report from the programming in idProgramacion. Dates and times come from
    ''' desde_fh and hasta_fh, and the work text from its name and comment. Activities and
    ''' technicians for that day are then loaded and the checklist is hidden. Nothing changes when
    ''' the programming is not found.
    ''' </summary>
    Public Sub validarTiempoProgramacion()
        Dim dtt_programacion As DataTable = ort_programacion.f_dtt_infoProgramaciones("id =" & CInt(Request.QueryString("idProgramacion")), f_str_empresaActual)

        If dtt_programacion.Rows.Count > 0 Then
            txt_inicio.Text = FormatDateTime(dtt_programacion.Rows(0)("desde_fh"), DateFormat.ShortDate)
            txt_fin.Text = FormatDateTime(dtt_programacion.Rows(0)("hasta_fh"), DateFormat.ShortDate)
            txt_horaInicio.Text = FormatDateTime(dtt_programacion.Rows(0)("desde_fh"), DateFormat.ShortTime)
            txt_horaFin.Text = FormatDateTime(dtt_programacion.Rows(0)("hasta_fh"), DateFormat.ShortTime)
            txt_trabajos.Text = dtt_programacion.Rows(0)("programacion") & " " & dtt_programacion.Rows(0)("comentario")
            validarCheck()
            ' s_cargartecnicos(True) uses the start date just filled in above.
            s_cargartecnicos(True)
            div_chequeo.Visible = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs on every request, postbacks included, so a_equ_equipo is refreshed before the save and
    ''' sign handlers read it. The placeholder shows the last reading and its date.
    ''' </summary>
    Protected Sub txt_horometro_Load(sender As Object, e As EventArgs) Handles txt_horometro.Load
        Dim doc_ot As New doc_documento_ot(CInt(Request.QueryString("idot")), -1)

        If doc_ot.a_int_id_equipo <> 0 Then
            Dim obj_equipo As New equ_equipo(doc_ot.a_int_id_equipo, f_int_usuarioActual)
            a_equ_equipo = obj_equipo
            Dim horometroAc As Double = obj_equipo.a_dbl_horometroActual
            Dim fechaHoro As String = obj_equipo.a_dat_ultimaLectura_fh.ToString
            txt_horometro.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas", "ultimoHorometro") & ": " & horometroAc & " | " & f_str_textoDesdeArchivoRecurso("res_etiquetas", "fechaHorometro") & ": " & fechaHoro)
        Else
            lbl_sinEquipos.Visible = True
            lbl_sinEquipos.InnerText = "No existen equipos asociados"
        End If
    End Sub


    ''' <summary>
    ''' Binds a_dtt_tiempos to cbl_actividades. When the table has more rows than a_int_cantidadReg,
    ''' it switches instead to manual entry through the autocomplete box and shows a message.
    ''' </summary>
    Public Sub inicializarActividades()
        If a_dtt_tiempos.Rows.Count <> 0 Then
            If a_dtt_tiempos.Columns.Contains("categoria") Then 'condicionador para la estructura agrupada de los datos
                Dim view_actividades As DataView = New DataView(a_dtt_tiempos, "", "", DataViewRowState.CurrentRows)
                ' Adds one header row per distinct category, with its text and code equal to the
                ' category name and no idCatalogo.
                For Each dr_cat As DataRow In view_actividades.ToTable(True, "categoria").Rows
                    Dim dr_nueva As DataRow = a_dtt_tiempos.NewRow
                    dr_nueva.Item("categoria") = dr_cat("categoria")
                    dr_nueva.Item("textoDescripcion") = dr_cat("categoria")
                    dr_nueva.Item("codigoInventario") = dr_cat("categoria")
                    a_dtt_tiempos.Rows.Add(dr_nueva)
                Next

                ' Sorting by categoria and then idCatalogo puts each header first in its group,
                ' because a null idCatalogo sorts before any value. Header rows count toward the
                ' limit: 30 activities in 3 categories make 33 rows.
                a_dtt_tiempos = New DataView(a_dtt_tiempos, "", "categoria, idCatalogo", DataViewRowState.CurrentRows).ToTable
                If a_dtt_tiempos.Rows.Count <= a_int_cantidadReg Then
                    cbl_actividades.Visible = True
                    cbl_actividadesTodas.Visible = False
                    lbl_tiemposMsg.Visible = False
                    cbl_actividades.DataSource = a_dtt_tiempos
                    cbl_actividades.DataTextField = "textoDescripcion"
                    cbl_actividades.DataValueField = "codigoInventario"
                    cbl_actividades.DataBind()
                    txt_actividades.Visible = False
                    For Each dr_cat As DataRow In view_actividades.ToTable(True, "categoria").Rows
                        Dim newItem As New ListItem
                        newItem.Value = dr_cat("categoria")
                        newItem.Text = dr_cat("categoria")
                        ' Headers are found by value and text, then disabled and styled so they
                        ' cannot be selected.
                        If cbl_actividades.Items.Contains(newItem) Then
                            cbl_actividades.Items.FindByValue(newItem.Text).Enabled = False
                            cbl_actividades.Items.FindByValue(newItem.Text).Attributes.Add("style", "font-weight: bold; color:#28679d; font-size:12px;")
                        End If
                    Next
                Else
                    cbl_actividades.Visible = True
                    cbl_actividadesTodas.Visible = False
                    lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "agregarActManual")
                    lbl_tiemposMsg.Visible = True
                    txt_actividades.Visible = True
                End If
            ElseIf a_dtt_tiempos.Rows.Count <= a_int_cantidadReg Then
                cbl_actividades.Visible = True
                cbl_actividadesTodas.Visible = False
                lbl_tiemposMsg.Visible = False
                cbl_actividades.DataSource = a_dtt_tiempos
                cbl_actividades.DataTextField = "textoDescripcion"
                cbl_actividades.DataValueField = "codigoInventario"
                cbl_actividades.DataBind()
                txt_actividades.Visible = False
            Else
                cbl_actividades.Visible = True
                cbl_actividadesTodas.Visible = False
                lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "agregarActManual")
                lbl_tiemposMsg.Visible = True
                txt_actividades.Visible = True
            End If
        Else
            ' With an empty catalog only a message appears, and the lists keep their previous
            ' state.
            lbl_tiemposMsg.Visible = True
            lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "sinActividades")
        End If

    End Sub
    ''' <summary>
    ''' Same logic as inicializarActividades, but the full-catalog list cbl_actividadesTodas is the
    ''' one bound and shown, and its empty-catalog message differs.
    ''' </summary>
    Public Sub inicializarActividadesTodas()
        If a_dtt_tiempos.Rows.Count <> 0 Then
            If a_dtt_tiempos.Columns.Contains("categoria") Then 'condicionador para la estructura agrupada de los datos
                Dim view_actividades As DataView = New DataView(a_dtt_tiempos, "", "", DataViewRowState.CurrentRows)
                For Each dr_cat As DataRow In view_actividades.ToTable(True, "categoria").Rows
                    Dim dr_nueva As DataRow = a_dtt_tiempos.NewRow
                    dr_nueva.Item("categoria") = dr_cat("categoria")
                    dr_nueva.Item("textoDescripcion") = dr_cat("categoria")
                    dr_nueva.Item("codigoInventario") = dr_cat("categoria")
                    a_dtt_tiempos.Rows.Add(dr_nueva)
                Next

                a_dtt_tiempos = New DataView(a_dtt_tiempos, "", "categoria, idCatalogo", DataViewRowState.CurrentRows).ToTable
                If a_dtt_tiempos.Rows.Count <= a_int_cantidadReg Then
                    cbl_actividades.Visible = False
                    cbl_actividadesTodas.Visible = True
                    lbl_tiemposMsg.Visible = False
                    cbl_actividadesTodas.DataSource = a_dtt_tiempos
                    cbl_actividadesTodas.DataTextField = "textoDescripcion"
                    cbl_actividadesTodas.DataValueField = "codigoInventario"
                    cbl_actividadesTodas.DataBind()
                    txt_actividades.Visible = False
                    For Each dr_cat As DataRow In view_actividades.ToTable(True, "categoria").Rows
                        Dim newItem As New ListItem
                        newItem.Value = dr_cat("categoria")
                        newItem.Text = dr_cat("categoria")
                        If cbl_actividadesTodas.Items.Contains(newItem) Then
                            cbl_actividadesTodas.Items.FindByValue(newItem.Text).Enabled = False
                            cbl_actividadesTodas.Items.FindByValue(newItem.Text).Attributes.Add("style", "font-weight: bold; color:#28679d; font-size:12px;")
                        End If
                    Next
                Else
                    cbl_actividades.Visible = False
                    cbl_actividadesTodas.Visible = True
                    lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "agregarActManual")
                    lbl_tiemposMsg.Visible = True
                    txt_actividades.Visible = True
                End If
            ElseIf a_dtt_tiempos.Rows.Count <= a_int_cantidadReg Then
                cbl_actividades.Visible = False
                cbl_actividadesTodas.Visible = True
                lbl_tiemposMsg.Visible = False
                cbl_actividadesTodas.DataSource = a_dtt_tiempos
                cbl_actividadesTodas.DataTextField = "textoDescripcion"
                cbl_actividadesTodas.DataValueField = "codigoInventario"
                cbl_actividadesTodas.DataBind()
                txt_actividades.Visible = False
            Else
                cbl_actividades.Visible = False
                cbl_actividadesTodas.Visible = True
                lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "agregarActManual")
                lbl_tiemposMsg.Visible = True
                txt_actividades.Visible = True
            End If
        Else
            lbl_tiemposMsg.Visible = True
            lbl_tiemposMsg.InnerHtml = f_str_textoDesdeArchivoRecurso("res_mensajes", "sinActividadesT")
        End If

    End Sub
    ''' <summary>
    ''' A new end date re-times the activities, but only when an activity table exists.
    ''' </summary>
    Protected Sub txt_fin_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_fin.TextChanged
        If IsNothing(a_dtt_actividades) = False Then
            s_ajustarTiempos("actualizar")
        End If
    End Sub

    ''' <summary>
    ''' Keeps a_dtt_actividades in step with the checked items. Newly checked enabled items are
    ''' appended with 1 hour and the 1900 placeholder start, unchecked items are removed, and the
    ''' timeline is laid out again after each change. Disabled category headers are unchecked at
    ''' once.
    ''' </summary>
    Protected Sub cbl_actividades_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbl_actividades.SelectedIndexChanged
        If (a_dtt_actividades Is Nothing) Then
            a_dtt_actividades = New Data.DataTable()
            a_dtt_actividades.Columns.Add("actividad")
            a_dtt_actividades.Columns.Add("id")
            a_dtt_actividades.Columns.Add("idactividad")
            a_dtt_actividades.Columns.Add("duracion", GetType(Double))
            a_dtt_actividades.Columns.Add("inicio", GetType(DateTime))
        End If
        For Each it_item As ListItem In cbl_actividades.Items
            If it_item.Selected Then
                cbl_selecTodo.Checked = True
                If Not str_selectedItem Is Nothing Then
                    If Not str_selectedItem.Contains(it_item.Value) Then
                        str_selectedItem &= it_item.Value & "||"
                    End If
                End If
                If it_item.Enabled Then
                    Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                    If dr_drow.Length = 0 Then
                        a_dtt_actividades.Rows.Add(a_dtt_actividades.NewRow())
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("actividad") = it_item.Text
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("id") = it_item.Value
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("duracion") = 1
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("inicio") = New Date(1900, 1, 1, 0, 0, 0, 0)
                        s_ajustarTiempos("actualizar")
                    End If
                Else
                    it_item.Selected = False
                End If
            Else
                Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                cbl_selecTodo.Checked = False
                If dr_drow.Length > 0 Then
                    a_dtt_actividades.Rows.Remove(a_dtt_actividades.Select("id='" & it_item.Value & "'")(0))
                    s_ajustarTiempos("actualizar")
                End If
            End If
        Next
        If CInt(Me.Request.QueryString("idot")) > 0 Then
            Me.s_ejecutaScriptCheck(a_dtt_tiempos)
        End If
        ' Select-all ends up checked only when every item, headers included, is checked.
        For Each it_item As ListItem In cbl_actividades.Items
            If it_item.Selected Then
                cbl_selecTodo.Checked = True
            Else
                cbl_selecTodo.Checked = False
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks or clears every activity item at once, with the same add and remove rules as
    ''' cbl_actividades_SelectedIndexChanged, and re-times after each change.
    ''' </summary>
    Protected Sub cbl_seleccionTodo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbl_selecTodo.CheckedChanged
        If (a_dtt_actividades Is Nothing) Then
            a_dtt_actividades = New Data.DataTable()
            a_dtt_actividades.Columns.Add("actividad")
            a_dtt_actividades.Columns.Add("id")
            a_dtt_actividades.Columns.Add("idactividad")
            a_dtt_actividades.Columns.Add("duracion", GetType(Double))
            a_dtt_actividades.Columns.Add("inicio", GetType(DateTime))
        End If

        If cbl_selecTodo.Checked Then
            For Each it_item As ListItem In cbl_actividades.Items
                it_item.Selected = True
                If Not str_selectedItem Is Nothing Then
                    If Not str_selectedItem.Contains(it_item.Value) Then
                        str_selectedItem &= it_item.Value & "||"
                    End If
                End If
                If it_item.Enabled Then
                    Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                    If dr_drow.Length = 0 Then
                        a_dtt_actividades.Rows.Add(a_dtt_actividades.NewRow())
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("actividad") = it_item.Text
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("id") = it_item.Value
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("duracion") = 1
                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("inicio") = New Date(1900, 1, 1, 0, 0, 0, 0)
                        s_ajustarTiempos("actualizar")
                    End If
                Else
                    it_item.Selected = False
                End If
            Next
            If CInt(Me.Request.QueryString("idot")) > 0 Then
                Me.s_ejecutaScriptCheck(a_dtt_tiempos)
            End If
        Else
            For Each it_item As ListItem In cbl_actividades.Items
                it_item.Selected = False
                Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                If dr_drow.Length > 0 Then
                    a_dtt_actividades.Rows.Remove(a_dtt_actividades.Select("id='" & it_item.Value & "'")(0))
                    s_ajustarTiempos("actualizar")
                End If
            Next
            If CInt(Me.Request.QueryString("idot")) > 0 Then
                Me.s_ejecutaScriptCheck(a_dtt_tiempos)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies the same synchronization to the full-catalog list, but it does not skip disabled
    ''' items and does not touch select-all.
    ''' </summary>
    Protected Sub cbl_actividadesTodas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbl_actividadesTodas.SelectedIndexChanged

        If (a_dtt_actividades Is Nothing) Then
            a_dtt_actividades = New Data.DataTable()
            a_dtt_actividades.Columns.Add("actividad")
            a_dtt_actividades.Columns.Add("id")
            a_dtt_actividades.Columns.Add("idactividad")
            a_dtt_actividades.Columns.Add("duracion", GetType(Double))
            a_dtt_actividades.Columns.Add("inicio", GetType(DateTime))
        End If

        For Each it_item As ListItem In cbl_actividadesTodas.Items
            If it_item.Selected Then
                If Not str_selectedItem Is Nothing Then
                    If Not str_selectedAllItem.Contains(it_item.Value) Then
                        str_selectedItem &= it_item.Value & "||"
                    End If
                End If
                Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                If dr_drow.Length = 0 Then
                    a_dtt_actividades.Rows.Add(a_dtt_actividades.NewRow())
                    a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("actividad") = it_item.Text
                    a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("id") = it_item.Value
                    a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("duracion") = 1
                    a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1)("inicio") = New Date(1900, 1, 1, 0, 0, 0, 0)
                    s_ajustarTiempos("actualizar")
                End If
            Else
                Dim dr_drow() As Data.DataRow = a_dtt_actividades.Select("id='" & it_item.Value & "'")
                If dr_drow.Length > 0 Then
                    a_dtt_actividades.Rows.Remove(a_dtt_actividades.Select("id='" & it_item.Value & "'")(0))
                    s_ajustarTiempos("actualizar")
                End If
            End If
        Next

        If CInt(Me.Request.QueryString("idot")) > 0 Then
            Me.s_ejecutaScriptCheck(a_dtt_tiempos)
        End If

    End Sub

    ''' <summary>
    ''' Checks every visible list item whose value equals an activity id in a_dtt_actividades. It
    ''' never unchecks anything, so a list bound again from scratch gets the current choices back.
    ''' </summary>
    Public Sub ActualizaCheckItems()
        If Not a_dtt_actividades Is Nothing Then
            If cbl_actividades.Visible AndAlso a_dtt_actividades.Rows.Count > 0 Then
                For Each dr_dataRow As Data.DataRow In a_dtt_actividades.Rows
                    For Each it_items As ListItem In cbl_actividades.Items
                        If dr_dataRow("id") = it_items.Value Then
                            it_items.Selected = True
                        End If
                    Next
                Next
            End If

            If cbl_actividadesTodas.Visible AndAlso a_dtt_actividades.Rows.Count > 0 Then
                For Each dr_dataRow As Data.DataRow In a_dtt_actividades.Rows
                    For Each it_items As ListItem In cbl_actividadesTodas.Items
                        If dr_dataRow("id") = it_items.Value Then
                            it_items.Selected = True
                        End If
                    Next
                Next
            End If

        End If

    End Sub

    Public Sub s_cargar_tipo_catalogo()
        Dim dtt_tiposCatalogo As Data.DataTable
        dtt_tiposCatalogo = samm_datos.cat_tipoCatalogo.f_dttcat_tipoCatalogos("active = 1", "", "id,tipoCatalogo", f_str_empresaActual())
        If dtt_tiposCatalogo.Rows.Count > 0 Then
            drp_tipoCatalogo.DataSource = dtt_tiposCatalogo
            drp_tipoCatalogo.DataTextField = "tipoCatalogo"
            drp_tipoCatalogo.DataValueField = "id"
            drp_tipoCatalogo.DataBind()
            ' The placeholder is inserted as plain text, so its value equals its text. Handlers
            ' therefore test SelectedIndex > 0 rather than the value.
            drp_tipoCatalogo.Items.Insert(0, "-- Seleccione --")
        End If
    End Sub

    ''' <summary>
    ''' Fills drp_modelos with the components of the order's equipment, each prefixed with .. for
    ''' every level below the top, so a level-2 component shows as ....name.
    ''' </summary>
    Public Sub s_cargar_datos_modelo()
        drp_modelos.Items.Clear()
        Dim i As Integer
        Dim otDoc = New samm_datos.doc_documento_ot(Me.Request.QueryString("idot"), 1)
        Dim a_dtt_componentes = samm_logica.Equipo.f_dtt_componentesEquipos(otDoc.a_int_id_equipo, 0, "id,equipo,[cat_catalogo.equipo_catalogo.equipo] as catalogo,[id_catalogo.equipo] as id_catalogo")
        For Each a_dtr_componente As Data.DataRow In a_dtt_componentes.Rows
            For i = 0 To a_dtr_componente("nivel")
                If i > 0 Then
                    a_dtr_componente("catalogo") = ".." & a_dtr_componente("catalogo")
                End If
            Next
        Next
        Dim a_int_indice As Integer = 0
        For Each a_dtr_componente As Data.DataRow In a_dtt_componentes.Rows

            ' The first component is inserted at index 0, and the placeholder is then inserted at
            ' 0 before it. The result is placeholder, first component, then the rest in order, and
            ' the index skips past both.
            If a_int_indice = 0 Then
                drp_modelos.Items.Insert(a_int_indice, New ListItem(a_dtr_componente("catalogo"), a_dtr_componente("id_catalogo")))
                drp_modelos.Items.Insert(a_int_indice, New ListItem("-- Seleccione --", a_int_indice))
                a_int_indice += 1
            Else
                drp_modelos.Items.Insert(a_int_indice, New ListItem(a_dtr_componente("catalogo"), a_dtr_componente("id_catalogo")))
            End If
            a_int_indice += 1
        Next
        ' When the order has equipment, the dropdown is hidden and set to the equipment's catalog
        ' id.
        If otDoc.a_int_id_equipo > 0 Then
            lbl_modelos.Visible = False
            drp_modelos.Visible = False
            Dim idModelo As Integer = samm_datos.equ_equipo.f_dttequ_equipos("id=" & otDoc.a_int_id_equipo, "", "[id_catalogo.equipo]", f_str_empresaActual()).Rows(0).Item(0)
            drp_modelos.SelectedValue = idModelo
        Else
            lbl_modelos.Visible = True
            drp_modelos.Visible = True
        End If
    End Sub

    'CARGAR LISTADO DE DOCUMENTOS
    Public Sub s_cargar_datos_documentos()
        ' The sugeridoReporteDinamico setting of module ots holds a comma-separated list of
        ' document type ids, inserted unchanged into the IN filter. Its first row is read without
        ' a check.
        Dim dtt_configuracion = samm_datos.gen_config.f_dttgen_configes("config = 'sugeridoReporteDinamico' AND modulo = 'ots' ", "", "valor", f_str_empresaActual())

        Dim dtt_documento = samm_datos.doc_tipoDocumento.f_dttdoc_tipoDocumentos("active = 1 AND id in (" & dtt_configuracion.Rows(0)("valor") & ") ", "", "id,tipoDocumento", f_str_empresaActual())
        If dtt_documento.Rows.Count > 0 Then
            drp_documento.DataSource = dtt_documento
            drp_documento.DataTextField = "tipoDocumento"
            drp_documento.DataValueField = "id"
            drp_documento.DataBind()
            drp_documento.Items.Insert(0, "-- Seleccione --")
        End If
    End Sub

    ''' <summary>
    ''' Inserts one pending-document row per suggested catalog, linked to the order, to the document
    ''' type chosen when the catalog was added, and to report p_idReporte. Quantities come from the
    ''' txt_cantidad box of the grid row at the same index, converted to Integer. A single object is
    ''' reused for every insert.
    ''' </summary>
    Public Function f_str_agregarSugeridos(ByVal p_idReporte As Integer) As String
        Dim a_str_resultado As String = ""
        If grd_catalogosSug.Rows.Count > 0 Then
            Dim a_doc_documento As New samm_datos.doc_pendienteDocumento(f_int_usuarioActual())
            Dim a_int_cantidad As Integer
            With a_doc_documento
                Dim indice As Integer = 0
                For Each drwCatalogo As Data.DataRow In a_dtt_catalogoSug.Rows
                    a_int_cantidad = CType(grd_catalogosSug.Rows(indice).FindControl("txt_cantidad"), TextBox).Text
                    .a_int_id_documento = Me.Request.QueryString("idot")
                    .a_int_id_tipoDocumento = drwCatalogo("tipoDocumento")
                    .a_int_id_catalogo = drwCatalogo("id")
                    .a_int_id_reporteTecnico = p_idReporte
                    .a_dbl_cantidad = a_int_cantidad
                    a_str_resultado &= .f_strInsertar(f_str_licencia(True), f_str_empresaActual("doc_pendienteDocumento"), Nothing)
                    If a_str_resultado <> "" Then
                        a_str_resultado &= "<br />"
                    End If
                    indice += 1
                Next
            End With
        End If
        Return a_str_resultado
    End Function

    Protected Sub rbl_defecto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbl_defecto.SelectedIndexChanged
        Me.txt_trabajos.Text = ""
        ' Replaces the work text with the default text at the selected radio index.
        Me.txt_trabajos.Text = Me.a_arr_txtDefecto(Me.rbl_defecto.SelectedIndex)
    End Sub

    Protected Sub rbl_defectoCom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbl_defectoCom.SelectedIndexChanged
        Me.txt_compromisos.Text = ""
        Me.txt_compromisos.Text = Me.a_arr_txtDefectoCom(Me.rbl_defectoCom.SelectedIndex)
    End Sub

    Protected Sub rbl_defectoRec_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbl_defectoRec.SelectedIndexChanged
        Me.txt_recomendaciones.Text = ""
        Me.txt_recomendaciones.Text = Me.a_arr_txtDefectoRec(Me.rbl_defectoRec.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Builds a table of the order's items that belong to activity subtypes. Each item is followed
    ''' by any of its ancestors not already present, which are fetched one at a time.
    ''' </summary>
    Private Function f_dtt_crearDatatableEstructuraActividadesenItem() As Data.DataTable
        Dim a_dtt_datoscatalogo As New Data.DataTable
        Dim a_dtr_row As Data.DataRow

        '1. CARGAMOS DATOS DE LAS ACTIVIDADES
        Dim a_str_subtipos As String
        a_str_subtipos = samm_logica.Miscelanea.f_str_campoToComas(samm_datos.cat_subtipoCatalogo.f_dttcat_subtipoCatalogos("id_tipoCatalogo=" & CInt(enu_tipoCatalogo.actividades), "", "id", f_str_empresaActual("cat_subtipoCatalogo")), "id", ",")

        '2. CARGAMOS DATOS DEL ITEMS
        'Uso una tabla temporal por tema de performance. La idea es no consultar tantas veces la base de datos por información que vamos a necesitar.
        Dim a_dtt_datosItem As Data.DataTable
        Dim a_arr_idsAgregados As New ArrayList
        Dim itemSubtipoActividad() As String
        itemSubtipoActividad = a_str_subtipos.Split(",")

        Dim a_int_idot As Integer
        ' A missing or non-numeric idot leaves the id at 0.
        Integer.TryParse(Me.Request.QueryString("idot"), a_int_idot)

        'Cargamos los datos del item. Incluimos todos los items que correspondan a actividades
        a_dtt_datosItem = capadatos.samm_datos.doc_itemDocumento.f_dttdoc_itemDocumentos("id>0 and id_documento=" & a_int_idot, "", "id,itemdocumento as item,id_itemDocumento_superior as id_superior,id_catalogo,cantidadEjecutado,cantidadPlaneado,cat_catalogo_id_subtipocatalogo as id_subtipoCatalogo,esUrgente", f_str_empresaActual("doc_itemdocumento"))

        a_dtt_datoscatalogo.Columns.Add("item", GetType(String))
        a_dtt_datoscatalogo.Columns.Add("id", GetType(Integer))
        a_dtt_datoscatalogo.Columns.Add("id_superior", GetType(Integer))
        a_dtt_datoscatalogo.Columns.Add("id_catalogo", GetType(Integer))
        a_dtt_datoscatalogo.Columns.Add("cantidadEjecutado", GetType(Double))
        a_dtt_datoscatalogo.Columns.Add("cantidadPlaneado", GetType(Double))
        a_dtt_datoscatalogo.Columns.Add("esUrgente", GetType(Double))

        For Each itemActividades As DataRow In a_dtt_datosItem.Rows
            ' The subtype test compares the item's subtype id, as text, against the split list of
            ' activity subtype ids.
            If itemActividades("id_catalogo") > 0 And Not Array.IndexOf(itemSubtipoActividad, itemActividades("id_subtipocatalogo").ToString) = -1 Then
                a_dtr_row = a_dtt_datoscatalogo.NewRow
                a_dtr_row("item") = itemActividades("item")
                a_dtr_row("id") = itemActividades("id")
                a_dtr_row("id_superior") = itemActividades("id_superior")
                a_dtr_row("id_catalogo") = itemActividades("id_catalogo")
                a_dtr_row("cantidadEjecutado") = itemActividades("cantidadEjecutado")
                a_dtr_row("cantidadPlaneado") = itemActividades("cantidadPlaneado")
                a_dtr_row("esUrgente") = itemActividades("esUrgente")
                a_dtt_datoscatalogo.Rows.Add(a_dtr_row)
                a_arr_idsAgregados.Add(itemActividades("id"))

                ' This walks up the parent chain until it reaches an id already in a_arr_idsAgregados or
                ' a parent id of 0 or less. Each ancestor is added once, after its child. For
                ' example, item 40 with parent 25, whose parent is 10, whose parent is 0, yields
                ' rows 40, 25, 10. A later sibling under 25 stops at once.
                While Not a_arr_idsAgregados.Contains(itemActividades("id_superior")) And itemActividades("id_superior") > 0
                    Dim a_doc_itemSuperior = New capadatos.samm_datos.doc_itemDocumento(itemActividades("id_superior"), -1)
                    a_dtr_row = a_dtt_datoscatalogo.NewRow
                    a_dtr_row("item") = a_doc_itemSuperior.a_str_itemDocumento
                    a_dtr_row("id") = a_doc_itemSuperior.a_int_id
                    a_dtr_row("id_superior") = a_doc_itemSuperior.a_int_id_itemDocumento_superior
                    a_dtr_row("id_catalogo") = a_doc_itemSuperior.a_int_id_catalogo
                    a_dtr_row("cantidadEjecutado") = a_doc_itemSuperior.a_dbl_cantidadEjecutado
                    a_dtr_row("cantidadPlaneado") = a_doc_itemSuperior.a_dbl_cantidadPlaneado
                    a_dtr_row("esUrgente") = a_doc_itemSuperior.a_bol_esUrgente
                    a_dtt_datoscatalogo.Rows.Add(a_dtr_row)
                    a_arr_idsAgregados.Add(a_doc_itemSuperior.a_int_id)
                    itemActividades("id_superior") = a_doc_itemSuperior.a_int_id_itemDocumento_superior
                End While

            End If

        Next
        f_dtt_crearDatatableEstructuraActividadesenItem = a_dtt_datoscatalogo

    End Function


    Protected Sub drp_tipoCatalogo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drp_tipoCatalogo.SelectedIndexChanged
        ' Choosing a type shows the catalog pickers and loads that type's catalogs. The
        ' placeholder hides the pickers and the count.
        If drp_tipoCatalogo.SelectedIndex > 0 Then
            lbl_catalogo.Visible = True
            Me.txt_sugeridos.Visible = True
            Me.txt_listaCatalogos.Visible = True
            s_ejecutaCatalogos(False)
        Else
            Me.lbl_cantidadCatalogo.Visible = False
            lbl_catalogo.Visible = False
            Me.txt_sugeridos.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sends p_dtt_tiemposCheck to the autocomplete on txt_actividades, whose picks arrive in
    ''' hActividad as codigoInventario and textoDescripcion. When a_dtt_tiempos has categories, it
    ''' adds a header row for each category found in p_dtt_tiemposCheck and sorts a_dtt_tiempos
    ''' again. It then disables and styles the headers in cbl_actividades.
    ''' </summary>
    Private Sub s_ejecutaScriptCheck(Optional ByVal p_dtt_tiemposCheck As System.Data.DataTable = Nothing)
        Me.s_ejecutaScriptControl("txt_actividades", p_dtt_tiemposCheck, "actividadesReporteUnificado", "hActividad", "codigoInventario", "textoDescripcion")
        Me.txt_actividades.Text = ""
        If a_dtt_tiempos.Columns.Contains("categoria") Then
            If a_dtt_tiempos.Rows.Count <> 0 Then
                Dim view = New DataView(p_dtt_tiemposCheck, "", "", DataViewRowState.CurrentRows)
                For Each categoria As DataRow In view.ToTable(True, {"categoria"}).Rows
                    Dim itCodigo = a_dtt_tiempos.NewRow
                    itCodigo("categoria") = categoria("categoria")
                    itCodigo("textoDescripcion") = categoria("categoria")
                    itCodigo("codigoInventario") = categoria("categoria")
                    a_dtt_tiempos.Rows.Add(itCodigo)
                Next
                a_dtt_tiempos = New DataView(a_dtt_tiempos, "", "categoria, idCatalogo", DataViewRowState.CurrentRows).ToTable
                For Each categoria As DataRow In view.ToTable(True, {"categoria"}).Rows
                    Dim liOpt = New ListItem
                    liOpt.Value = categoria("categoria")
                    liOpt.Text = categoria("categoria")
                    If cbl_actividades.Items.Contains(liOpt) Then
                        cbl_actividades.Items.FindByValue(liOpt.Text).Enabled = False
                        cbl_actividades.Items.FindByValue(liOpt.Text).Attributes.Add("style", "font-weight: bold; color:#28679d; font-size:12px;")
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Serializes the table and registers a startup call to autocompletarControl. The call receives
    ''' the text box id, the data, the table name, the hidden control id, and the value and text
    ''' column names. The registration key is fixed, and ScriptManager ignores a second registration
    ''' with the same type and key within one request.
    ''' </summary>
    Private Sub s_ejecutaScriptControl(ByVal p_str_control As String, ByVal p_dtt_datos As System.Data.DataTable, ByVal p_str_tabla As String, ByVal p_str_hControl As String, ByVal p_str_valor As String, ByVal p_str_descripcion As String)
        Dim serDT As String = New Serializar().Serialize(p_dtt_datos)
        System.Web.UI.ScriptManager.RegisterStartupScript(Me.Page, Me.Page.GetType(), "autocompletar control", "autocompletarControl('" & p_str_control & "','" & serDT & "','" & p_str_tabla & "','" & p_str_hControl & "','" & p_str_valor & "','" & p_str_descripcion & "');", True)
    End Sub

    Public Sub s_ejecutaPost()
        If drp_tipoCatalogo.SelectedIndex > 0 Then
            ' Registers the catalog autocomplete, with each entry shown as name - inventory code.
            Dim dtt_catalogos = samm_datos.cat_catalogo.f_dttcat_catalogos("id_subtipoCatalogo in (select id from cat_subtipoCatalogo where id_tipoCatalogo = " & drp_tipoCatalogo.SelectedIndex & " and active = 1)", "", "id,replace(replace([catalogo],'""',''),'''','') +  ' - ' + codigoInventario as catalogo", f_str_empresaActual())
            dtt_catalogos.TableName = "cat_catalogo"
            s_ejecutaScriptControl("txt_listaCatalogos", dtt_catalogos, "cat_catalogo", "hCatalogo", "id", "catalogo")
        End If
    End Sub

    ''' <summary>
    ''' Shows the catalogs as a checkbox list and hides the free-text box.
    ''' </summary>
    Public Sub inicializarCatalogo(ByVal p_dtt_catalogos As DataTable)
        cbl_catalogos.Visible = True
        lbl_tiemposMsg.Visible = False
        cbl_catalogos.DataSource = p_dtt_catalogos
        cbl_catalogos.DataTextField = "catalogo"
        cbl_catalogos.DataValueField = "id"
        cbl_catalogos.DataBind()
        Me.txt_sugeridos.Visible = False
    End Sub

    ''' <summary>
    ''' (Recurso Humano) Rellena los campos de los catálogos sugeridos 
    ''' </summary>
    ''' <param name="p_bol_estado">Por defecto está en false y se consultan los catálogos del tipo seleccionado; 
    ''' en caso contrario solo se muestran los catálogos agregados. </param>
    ''' <remarks>
    ''' [s_ejecutaScriptControl]            configura auto completar en los campos de catálogo sugerido
    ''' [drp_tipoCatalogo.SelectedIndex]    Asigna a un catálogo según el Tipo de catálogo 
    ''' </remarks>
    Public Sub s_ejecutaCatalogos(Optional ByVal p_bol_estado As Boolean = False)
        If Not p_bol_estado Then
            If drp_tipoCatalogo.SelectedIndex > 0 Then
                Dim l_dtt_catalogos As DataTable = sc.cat_catalogo.f_dttcat_catalogos("id_subtipoCatalogo in (select id from cat_subtipoCatalogo where id_tipoCatalogo = " & drp_tipoCatalogo.SelectedIndex & " and active = 1)", "", "id,replace(replace([catalogo],'""',''),'''','') as catalogo", f_str_empresaActual)

                If l_dtt_catalogos.Rows.Count > 0 Then
                    ' Up to a_int_cantidadReg catalogs go into cbl_catalogos. With more, the page
                    ' switches to the autocomplete and lists the chosen ones in grd_catalogosSug.
                    If l_dtt_catalogos.Rows.Count <= a_int_cantidadReg Then
                        inicializarCatalogo(l_dtt_catalogos)
                    Else
                        cbl_catalogos.Visible = False
                        l_dtt_catalogos.TableName = "cat_catalogo"
                        s_ejecutaScriptControl("txt_listaCatalogos", l_dtt_catalogos, "cat_catalogo", "hCatalogo", "id", "catalogo")
                        grd_catalogosSug.DataSource = a_dtt_catalogoSug
                        grd_catalogosSug.DataBind()
                    End If
                    msg_errorSug.Visible = False
                Else
                    cbl_catalogos.Visible = False
                End If
                lbl_cantidadCatalogo.Visible = True
                ' The count is shown even when it is zero.
                lbl_cantidadCatalogo.InnerText = f_str_textoDesdeArchivoRecurso("res_mensajes", "numeroCatalogos") & ": " & l_dtt_catalogos.Rows.Count
            Else
                cbl_catalogos.Visible = False
            End If
        Else
            'PROCESAR CATALOGOS AGREGADOS
            If drp_tipoCatalogo.SelectedIndex > 0 Then
                grd_catalogosSug.DataSource = a_dtt_catalogoSug
                grd_catalogosSug.DataBind()
                msg_errorSug.Visible = False
            Else
                msg_errorSug.Visible = True
                msg_errorSug.InnerHtml = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "seleccioneTipoCatalogo") & "</li>"
            End If
        End If
    End Sub
    ''' <summary>
    ''' (Recurso Humano) Verficar que los registros se han seleccionado todos los datos 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' [f_str_textoDesdeArchivoRecurso]        Recoge el texto que se desea viusalizar de la ruta [res_mensajes]
    ''' </remarks>
    Public Function validarSugeridos() As String
        Dim l_str_mensaje As String = ""
        ' Checks in this order and returns only the first failing message: document type, then
        ' catalog type, then leftover typed text.
        If drp_documento.SelectedIndex <= 0 Then
            l_str_mensaje = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "seleccioneDocumento") & "</li>"
            txt_listaCatalogos.Value = ""
        Else
            If drp_tipoCatalogo.SelectedIndex <= 0 Then
                l_str_mensaje = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "seleccioneTipoCatalogo") & "</li>"
            Else
                ' hCatalogo_ValueChanged clears txt_listaCatalogos after adding a pick, so text
                ' left in it counts as an unfinished choice.
                If txt_listaCatalogos.Value <> "" Then
                    l_str_mensaje = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "seleccioneCatalogo") & "</li>"
                End If

            End If
        End If
        Return l_str_mensaje
    End Function
    ''' <summary>
    ''' (Recurso Humano) Elimina los catalogos de los campos de catálogos 
    ''' </summary>
    ''' <remarks>
    ''' [FindByValue]               Busca el valor de la fila 
    ''' [a_dtt_catalogoSug.Select]   Ejecuta los valores asignados por el usuario 
    ''' </remarks>
    Protected Sub grd_catalogosSug_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles grd_catalogosSug.RowCommand
        If e.CommandName = "eliminar" Then
            ' DataSource is not kept across postbacks, so the list item is unchecked only when
            ' cbl_catalogos was bound during this request.
            If Not cbl_catalogos.DataSource Is Nothing Then
                cbl_catalogos.Items.FindByValue(e.CommandArgument).Selected = False
            End If
            a_dtt_catalogoSug.Rows.Remove(a_dtt_catalogoSug.Select("id='" & e.CommandArgument & "'")(0))
            grd_catalogosSug.DataSource = a_dtt_catalogoSug
            grd_catalogosSug.DataBind()
        End If
    End Sub
    ''' <summary>
    ''' (Recurso Humano) Agrega o quita de los catálogos sugeridos los catálogos marcados
    ''' </summary>
    ''' <remarks>
    ''' [validarSugeridos()]    Valida que los datos se ingresen correctamente
    ''' </remarks>
    Protected Sub cbl_catalogos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbl_catalogos.SelectedIndexChanged
        ' With valid input, checked catalogs are added for the chosen document type with quantity
        ' 1, unchecked ones are removed, and the grid is refreshed. Removal matches by id only,
        ' whatever document type the catalog was added for.
        If validarSugeridos() = "" Then
            If a_dtt_catalogoSug Is Nothing Then
                a_dtt_catalogoSug = New DataTable
                a_dtt_catalogoSug.Columns.Add("tipoDocumento")
                a_dtt_catalogoSug.Columns.Add("nombreDocumento")
                a_dtt_catalogoSug.Columns.Add("catalogo")
                a_dtt_catalogoSug.Columns.Add("id")
                a_dtt_catalogoSug.Columns.Add("cantidad", GetType(Integer))
            End If

            For Each lit_item As System.Web.UI.WebControls.ListItem In cbl_catalogos.Items
                If lit_item.Selected Then
                    Dim u_dr_rows() As DataRow
                    u_dr_rows = a_dtt_catalogoSug.Select("id='" & lit_item.Value & "'")
                    If u_dr_rows.Length = 0 Then
                        a_dtt_catalogoSug.Rows.Add(a_dtt_catalogoSug.NewRow)
                        a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("tipoDocumento") = drp_documento.SelectedValue
                        a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("nombreDocumento") = CType(CInt(drp_documento.SelectedValue), enu_tipoDocumento).ToString.ToUpper
                        a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("catalogo") = lit_item.Text
                        a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("id") = lit_item.Value
                        a_dtt_catalogoSug.Rows(a_dtt_catalogoSug.Rows.Count - 1).Item("cantidad") = 1
                    End If
                Else
                    Dim u_dr_rows() As DataRow
                    u_dr_rows = a_dtt_catalogoSug.Select("id='" & lit_item.Value & "'")
                    If u_dr_rows.Length > 0 Then
                        a_dtt_catalogoSug.Rows.Remove(a_dtt_catalogoSug.Select("id='" & lit_item.Value & "'")(0))
                    End If
                End If
            Next
            msg_errorSug.Visible = False
            s_ejecutaCatalogos(True)
        Else
            ' With invalid input, every check is cleared and the messages are shown.
            For Each l_lit_item As System.Web.UI.WebControls.ListItem In cbl_catalogos.Items
                If l_lit_item.Selected Then
                    l_lit_item.Selected = False
                End If
            Next
            msg_errorSug.Visible = True
            msg_errorSug.InnerHtml = validarSugeridos()
        End If
    End Sub
    ''' <summary>
    ''' (Recurso Humano) Obtener los trabajees o tareas del recurso humano
    ''' </summary>
    ''' <param name="p_bol_checks">Indica si se marcan las actividades programadas</param>
    ''' <remarks>
    ''' [DataTable.Select]          Selecciona el registro de la programación asignada 
    ''' [f_dttort_programaciones]   Obtener los registro la programaciones ejecutadas
    ''' </remarks>
    Private Sub s_obtenerProgramadas(Optional ByVal p_bol_checks As Boolean = False)
        Dim dt_datos As DataTable = Nothing
        Dim l_int_prog As Integer = 0
        Integer.TryParse(Request.QueryString("Prog"), l_int_prog)
        ' Reads the distinct activity catalogs of programming Prog and of the programmings that
        ' point to it.
        dt_datos = sc.ort_programacion.f_dttort_programaciones("id=" & l_int_prog _
                                                                           & " or id_programacion=" & l_int_prog _
                                                                           & " )group by ([id_catalogo.actividad])," _
                                                                           & "([cat_catalogo.actividad_catalogo.actividad]), " _
                                                                           & " (duracion),(id ", "", _
                                                                           " distinct [id_catalogo.actividad] as 'id_catalogo' ,duracion,id, [cat_catalogo.actividad_catalogo.actividad] as 'item', 0 as cantidadPlaneado ", f_str_empresaActual)

        If dt_datos.Rows.Count > 0 Then

            For Each dr_row As DataRow In dt_datos.Rows
                ' Activities are only marked when p_bol_checks is True. Otherwise the query runs
                ' and nothing on the page changes.
                If p_bol_checks Then

                    Dim l_dtt_actividades As DataTable = sc.cat_catalogo.f_dttcat_catalogos("id=" & dr_row("id_catalogo"), "", "catalogo, codigoInventario", f_str_empresaActual)
                    If l_dtt_actividades.Rows.Count > 0 Then
                        If a_dtt_actividades Is Nothing Then
                            a_dtt_actividades = New DataTable
                            a_dtt_actividades.Columns.Add("actividad")
                            a_dtt_actividades.Columns.Add("id")
                            a_dtt_actividades.Columns.Add("duracion", GetType(Double))
                            a_dtt_actividades.Columns.Add("inicio", GetType(DateTime))
                        End If
                        Dim l_int_indice As Integer = 0
                        For Each dr_row1 As DataRow In l_dtt_actividades.Rows
                            For Each lit_item As ListItem In cbl_actividades.Items
                                ' Matches the catalog's inventory code against the values in
                                ' cbl_actividades. On a match it checks the item and adds the
                                ' activity with 1 hour and the 1900 start, which s_ajustarTiempos
                                ' then places.
                                If lit_item.Value = dr_row1("codigoInventario") Then
                                    lit_item.Selected = True
                                    Dim u_dr_rows() As DataRow
                                    u_dr_rows = a_dtt_actividades.Select("id='" & lit_item.Value & "'")
                                    If u_dr_rows.Length = 0 Then
                                        a_dtt_actividades.Rows.Add(a_dtt_actividades.NewRow)
                                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("actividad") = l_dtt_actividades.Rows(l_int_indice).Item("catalogo")
                                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("id") = l_dtt_actividades.Rows(l_int_indice).Item("codigoInventario")
                                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("duracion") = 1
                                        a_dtt_actividades.Rows(a_dtt_actividades.Rows.Count - 1).Item("inicio") = New DateTime(1900, 1, 1)
                                    End If
                                End If
                            Next
                            l_int_indice = l_int_indice + 1
                        Next
                        ActualizaCheckItems()
                        s_ajustarTiempos("actualizar")
                        grd_tiempos.DataSource = a_dtt_actividades
                        grd_tiempos.DataBind()
                    End If

                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' (Actualizar precarga) Actualiza los tiempos de la sección ejecutar en tiempo real 
    ''' </summary>
    Protected Sub imb_actualizarBTN_Click(sender As Object, e As ImageClickEventArgs) Handles imb_actualizarBTN.Click
        s_ajustarTiempos("actualizar")
    End Sub

    ''' <summary>
    ''' Shows or hides the cause and effect lists of one failure row. The checkbox's TabIndex holds
    ''' the failure id, the same value f_str_guardarSecciones saves as id_falla, and the row is the
    ''' checkbox's grandparent. Options come from the failure analysis of the catalog stored in
    ''' hd_idCatEquipo, and entries with a zero id are filtered out.
    ''' </summary>
    Protected Sub cbl_falla_CheckedChanged(sender As Object, e As EventArgs)
        Dim cbl_falla_causa As CheckBoxList
        Dim cbl_falla_efecto As CheckBoxList
        Dim lbl_falla_causa As Label
        Dim lbl_falla_efecto As Label
        'obtener registro del GridView grd_fallas
        Dim chb As CheckBox = sender
        Dim grdr_registro As GridViewRow = CType(CType(sender, CheckBox).Parent.Parent, GridViewRow)
        cbl_falla_causa = CType(grd_falla.Rows(grdr_registro.RowIndex).FindControl("cbl_falla_causa"), Global.System.Web.UI.WebControls.CheckBoxList)
        cbl_falla_efecto = CType(grd_falla.Rows(grdr_registro.RowIndex).FindControl("cbl_falla_efecto"), Global.System.Web.UI.WebControls.CheckBoxList)
        lbl_falla_causa = CType(grd_falla.Rows(grdr_registro.RowIndex).FindControl("lbl_falla_causas"), Global.System.Web.UI.WebControls.Label)
        lbl_falla_efecto = CType(grd_falla.Rows(grdr_registro.RowIndex).FindControl("lbl_falla_efectos"), Global.System.Web.UI.WebControls.Label)

        If chb.Checked Then
            Dim l_dtt_analisisFallas As DataTable
            Dim l_int_idFallaSeleccionada As Integer = chb.TabIndex
            Dim l_int_idCatEquipo As Integer = 0
            Integer.TryParse(hd_idCatEquipo.Value, l_int_idCatEquipo)
            l_dtt_analisisFallas = sc.equ_analisisFalla.f_dttequ_analisisFallas("[id_catalogo.equipo] = " & l_int_idCatEquipo & " and id_falla = " & l_int_idFallaSeleccionada, "", "id, equ_falla_falla falla, id_falla_causa, equ_falla_causa_falla, id_falla_efecto, equ_falla_efecto_falla", "")
            cbl_falla_causa.Visible = True
            cbl_falla_causa.DataSource = New Data.DataView(l_dtt_analisisFallas, "id_falla_causa <> 0", "", DataViewRowState.CurrentRows)
            cbl_falla_causa.DataTextField = "equ_falla_causa_falla"
            cbl_falla_causa.DataValueField = "id_falla_causa"
            cbl_falla_causa.DataBind()
            cbl_falla_efecto.Visible = True
            cbl_falla_efecto.DataSource = New Data.DataView(l_dtt_analisisFallas, "id_falla_efecto <> 0", "", DataViewRowState.CurrentRows)
            cbl_falla_efecto.DataTextField = "equ_falla_efecto_falla"
            cbl_falla_efecto.DataValueField = "id_falla_efecto"
            cbl_falla_efecto.DataBind()
            lbl_falla_causa.Visible = True
            lbl_falla_causa.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "fallaCausas")
            lbl_falla_efecto.Visible = True
            lbl_falla_efecto.Text = f_str_textoDesdeArchivoRecurso("res_etiquetas_ort", "fallaEfectos")

        Else
            cbl_falla_causa.Visible = False
            cbl_falla_efecto.Visible = False
            lbl_falla_causa.Visible = False
            lbl_falla_efecto.Visible = False
        End If
    End Sub
    Protected Sub chb_grupo_CheckedChanged(sender As Object, e As EventArgs) Handles chb_grupo.CheckedChanged
        Dim arr_nombrePagina As String()
        Dim str_clavePreferencia As String
        Dim str_valorPreferencia = ""
        ' Refills the technician dropdown and saves the checkbox state as a preference, under the
        ' same key that cargarDrptecnicos reads.
        str_valorPreferencia = seleccionarGrupoUsuario()
        Dim rutaPagina As String = HttpContext.Current.Request.Url.AbsolutePath
        ' se requiere de el arreglo nombre [nombrePagina] = Ruta de la pagina que se consulta {"Default.Desktop.aspx"}
        Dim nombrePagina = rutaPagina.Split("/")
        ' Obtiene el elemento de la posición [nombrePagina.Length -1 ] del arreglo  {Default.Desktop.aspx}	String
        Dim nombrePaginaEnvio As String = nombrePagina(nombrePagina.Length - 1)
        ' se requiere obtener la profundidad de los punto (.) de la pagina se requiere obtener {Default},{Desktop},{aspx}
        arr_nombrePagina = nombrePaginaEnvio.Split(".")
        str_clavePreferencia = enu_preferencias.tecnicosReporteActvidad.ToString() & "_" & arr_nombrePagina(0)
        s_guardarPreferencia(str_clavePreferencia, str_valorPreferencia)
        ' The session entry preferencias is cleared after the new value is written.
        Me.Page.Session("preferencias") = Nothing
    End Sub
    ''' <summary>
    ''' Fills drp_tecnicos with enabled users whose position is marked as technical. The list is
    ''' limited to the authenticated provider's contacts when a_bol_esproveedor is set, and to the
    ''' current user's group when chb_grupo is checked and that group has members. Values use the
    ''' usuario|id form, and the return value is "True," or "False," for the preference.
    ''' </summary>
    Public Function seleccionarGrupoUsuario() As String
        Dim str_valorPreferencia As String = ""
        Dim l_dtt_usuarios As DataTable
        If chb_grupo.Checked Then
            str_valorPreferencia = chb_grupo.Checked.ToString & ","
            Dim l_obj_usuario As New sc.seg_usuario(f_int_usuarioActual(), f_str_empresaActual)
            l_dtt_usuarios = sc.seg_usuario.f_dttseg_usuarios(" id_grupo =" & l_obj_usuario.a_int_id_grupo, "", "", f_str_empresaActual)

            If l_dtt_usuarios.Rows.Count > 0 Then
                Dim u_str_criterio As String = "habilitado=1 and seg_cargo_estecnico=1"
                If a_bol_esproveedor Then
                    u_str_criterio &= " and id in (select distinct id_usuario from view_ter_contacto where id_tercero=" & f_int_proveedorAutenticado() & ")"
                End If
                u_str_criterio &= " and id in (" & Miscelanea.f_str_campoToComas(l_dtt_usuarios, "id", ",") & ")"
                Dim l_dtt_tecnicos As DataTable = sc.seg_usuario.f_dttseg_usuarios(u_str_criterio, "", "  usuario+'|'+ cast(id as varchar(max)) as usuario,id,nombre", "")
                drp_tecnicos.DataSource = l_dtt_tecnicos
                drp_tecnicos.DataTextField = "nombre"
                drp_tecnicos.DataValueField = "usuario"
                drp_tecnicos.DataBind()
                drp_tecnicos.Items.Insert(0, New ListItem("-Seleccione-", "0"))

            Else
                Dim l_str_criterio As String = "habilitado=1 and seg_cargo_estecnico=1"
                If a_bol_esproveedor Then
                    l_str_criterio &= " and id in (select distinct id_usuario from view_ter_contacto where id_tercero=" & f_int_proveedorAutenticado() & ")"
                End If

                Dim l_dtt_tecnico As DataTable = sc.seg_usuario.f_dttseg_usuarios(l_str_criterio, "", "  usuario+'|'+ cast(id as varchar(max)) as usuario,id,nombre", "")
                drp_tecnicos.DataSource = l_dtt_tecnico
                drp_tecnicos.DataTextField = "nombre"
                drp_tecnicos.DataValueField = "usuario"
                drp_tecnicos.DataBind()
                drp_tecnicos.Items.Insert(0, New ListItem("-Seleccione-", "0"))
            End If
        Else
            Dim l_str_criterio As String = "habilitado=1 and seg_cargo_estecnico=1"
            If a_bol_esproveedor Then
                l_str_criterio &= " and id in (select distinct id_usuario from view_ter_contacto where id_tercero=" & f_int_proveedorAutenticado() & ")"
            End If
            Dim l_dtt_tecnico As DataTable = sc.seg_usuario.f_dttseg_usuarios(l_str_criterio, "", "  usuario+'|'+ cast(id as varchar(max)) as usuario,id,nombre", "")
            drp_tecnicos.DataSource = l_dtt_tecnico
            drp_tecnicos.DataTextField = "nombre"
            drp_tecnicos.DataValueField = "usuario"
            drp_tecnicos.DataBind()
            drp_tecnicos.Items.Insert(0, New ListItem("-Seleccione-", "0"))
            str_valorPreferencia = chb_grupo.Checked.ToString & ","
        End If
        Return str_valorPreferencia
    End Function
    Protected Sub chb_seleccionar(sender As Object, e As EventArgs)

    End Sub

#Region "Inicio, secciones y guardado"
    ''' <summary>
    ''' Inicio de la página, en la primera carga: revisa si el usuario puede reportar la orden, muestra las secciones
    ''' configuradas, llena el encabezado, las fechas por defecto y los textos por defecto, y carga los datos de las secciones.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Everything below runs only on the first request; later requests rely on the state kept
        ' in ViewState.
        If IsPostBack Then Return
        ' Read before any section loads, because the choice between a list and the autocomplete
        ' compares against it.
        a_int_cantidadReg = Val(samm_logica.Aplicacion.f_str_parametroGeneral(enu_config.cantidadRegistrosLista.ToString, "ots", f_str_empresaActual()))
        If Request.QueryString("idot") <> "" Then s_usuariovalidoreportar()
        ' Must run before s_cargarsecciones, because s_cargarchequeo may hide the checklist
        ' section that this step shows.
        s_mostrarsecciones()
        If CInt(Request.QueryString("idot")) > 0 Then
            Dim l_doc_ot As New doc_documento_ot(CInt(Request.QueryString("idot")), -1)
            lbl_infoOT.InnerText = l_doc_ot.a_str_prefijo & "-" & l_doc_ot.a_int_documento_numero
            txt_descripcionOT.InnerText = l_doc_ot.a_str_descripcion
            hyp_link.NavigateUrl = f_str_sitioWeb() & "/forms/doc/doc_documento_ot.aspx?id=" & l_doc_ot.a_int_id
            hyp_link.Text = lbl_infoOT.InnerText
            If l_doc_ot.a_int_id_equipo > 0 Then
                lnk_equipo.Text = New equ_equipo(l_doc_ot.a_int_id_equipo, -1).a_str_equipo
            End If
        Else
            ' Without an order, the order header block is hidden.
            sec_infoOT.Visible = False
        End If
        ' The default period runs from now to now and so lasts zero hours. f_str_validaciones
        ' rejects it until the end is moved or a programming fills the period.
        txt_inicio.Text = Now.ToString("dd/MM/yyyy")
        txt_horaInicio.Text = Now.ToString("HH:mm")
        txt_fin.Text = txt_inicio.Text
        txt_horaFin.Text = txt_horaInicio.Text
        a_arr_txtDefecto = f_arr_textosDefecto(rbl_defecto, "trabajos")
        a_arr_txtDefectoCom = f_arr_textosDefecto(rbl_defectoCom, "compromisos")
        a_arr_txtDefectoRec = f_arr_textosDefecto(rbl_defectoRec, "recomendaciones")
        ' Creates a fresh activity table that includes the idactividad column; the handlers append
        ' rows to it.
        a_dtt_actividades = New DataTable
        a_dtt_actividades.Columns.Add("actividad")
        a_dtt_actividades.Columns.Add("id")
        a_dtt_actividades.Columns.Add("idactividad")
        a_dtt_actividades.Columns.Add("duracion", GetType(Double))
        a_dtt_actividades.Columns.Add("inicio", GetType(DateTime))
        ' Runs after the defaults so the programming's dates replace them, and before
        ' s_cargarsecciones so technicians load for that day.
        If CInt(Request.QueryString("idProgramacion")) > 0 Then validarTiempoProgramacion()
        s_cargarsecciones()
    End Sub

    ''' <summary>Llena la lista de textos por defecto de la sección dada (ort_textoDefecto) y devuelve los textos en el mismo orden.</summary>
    Private Function f_arr_textosDefecto(ByVal p_rbl As RadioButtonList, ByVal p_str_seccion As String) As String()
        ' Only the title is bound to the list, so item values equal the titles. Texts are returned
        ' in row order, matching the item indexes.
        Dim l_dtt As DataTable = ort_textoDefecto.f_dttort_textoDefectos("active=1 and seccion='" & p_str_seccion & "'", "id", "titulo, texto", f_str_empresaActual())
        p_rbl.DataSource = l_dtt
        p_rbl.DataTextField = "titulo"
        p_rbl.DataBind()
        Return l_dtt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("texto"))).ToArray()
    End Function

    ''' <summary>Los atributos de la lista de chequeo elegida, con los valores ya guardados en la orden, en grd_chequeo.</summary>
    Protected Sub drp_chequeo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drp_chequeo.SelectedIndexChanged
        a_dtt_lChequeo = doc_documento_ot_atributo.f_dtt_atributosLista(CInt(drp_chequeo.SelectedValue), CInt(Request.QueryString("idot")))
        ' The empty-list label shows only when the chosen list has no attributes.
        lbl_mensajechequeo.Visible = a_dtt_lChequeo.Rows.Count = 0
        lbl_mensajechequeo.InnerText = f_str_textoDesdeArchivoRecurso("res_mensajes", "listaCheckeoVacia")
        grd_chequeo.DataSource = a_dtt_lChequeo
        grd_chequeo.DataBind()
    End Sub

    ''' <summary>Las preguntas de la evaluación elegida en dtlDatos.</summary>
    Protected Sub drp_evaluacion_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drp_evaluacion.SelectedIndexChanged
        dtlDatos.DataSource = ort_pregunta.f_dttort_preguntas("active=1 and id_evaluacion=" & CInt(drp_evaluacion.SelectedValue), "orden", "id, pregunta", f_str_empresaActual())
        dtlDatos.DataBind()
    End Sub

    ''' <summary>Agrega el técnico elegido a la lista de técnicos del reporte, si no está.</summary>
    Protected Sub drp_tecnicos_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drp_tecnicos.SelectedIndexChanged
        ' Ignores the placeholder and any id already in the table; apostrophes are doubled for the
        ' Select filter.
        If drp_tecnicos.SelectedValue <> "0" AndAlso a_dtt_tecnicos.Select("id='" & drp_tecnicos.SelectedValue.Replace("'", "''") & "'").Length = 0 Then
            ' Rows.Add with two values fills tecnico and then id, matching the column order set
            ' when the table was built.
            a_dtt_tecnicos.Rows.Add(drp_tecnicos.SelectedItem.Text, drp_tecnicos.SelectedValue)
        End If
        drp_tecnicos.SelectedValue = "0"
        s_cargargrillatecnicos()
    End Sub

    ''' <summary>Quita un técnico de la lista de técnicos del reporte.</summary>
    Protected Sub grd_tecnicos_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles grd_tecnicos.RowCommand
        If e.CommandName = "eliminar" Then
            ' Removes every row with that id.
            For Each l_dtr As DataRow In a_dtt_tecnicos.Select("id='" & CStr(e.CommandArgument).Replace("'", "''") & "'")
                a_dtt_tecnicos.Rows.Remove(l_dtr)
            Next
        End If
        s_cargargrillatecnicos()
    End Sub

    ''' <summary>
    ''' Recalcula los tiempos de las actividades: toma la hora de inicio y fin digitadas en grd_tiempos, pone las actividades
    ''' nuevas una tras otra desde el inicio del reporte y vuelve a mostrar la grilla.
    ''' </summary>
    Private Sub s_ajustarTiempos(ByVal p_str_accion As String)
        ' Nothing is done before the activity table exists.
        If a_dtt_actividades Is Nothing Then Return
        If p_str_accion = "actualizar" Then
            ' Grid rows are matched to activities by the grid's data key. Rows whose start or end
            ' is not a valid date keep their stored values.
            For Each l_grd_fila As GridViewRow In grd_tiempos.Rows
                Dim l_str_id As String = CStr(grd_tiempos.DataKeys(l_grd_fila.RowIndex).Value)
                Dim l_str_inicio As String = CType(l_grd_fila.FindControl("txt_inicioActividad"), TextBox).Text
                Dim l_str_fin As String = CType(l_grd_fila.FindControl("txt_finActividad"), TextBox).Text
                For Each l_dtr As DataRow In a_dtt_actividades.Select("id='" & l_str_id & "'")
                    If IsDate(l_str_inicio) AndAlso IsDate(l_str_fin) Then
                        l_dtr("inicio") = CDate(l_str_inicio)
                        l_dtr("duracion") = f_dbl_duracionactividadesDigitada(l_str_inicio, l_str_fin)
                    End If
                Next
            Next
        End If
        ' The timeline starts at the report start, or at now when that is not a valid date.
        Dim l_dat_siguiente As Date = If(IsDate(txt_inicio.Text & " " & txt_horaInicio.Text), CDate(txt_inicio.Text & " " & txt_horaInicio.Text), Now)
        For Each l_dtr As DataRow In a_dtt_actividades.Rows
            ' Example: the report starts at 08:00, one activity was typed as 09:00 lasting 1.5 h,
            ' and a new one follows it, so the new one starts at 10:30. A new activity listed
            ' first would start at 08:00.
            If CDate(l_dtr("inicio")).Year = 1900 Then l_dtr("inicio") = l_dat_siguiente
            l_dat_siguiente = CDate(l_dtr("inicio")).AddHours(CDbl(l_dtr("duracion")))
        Next
        grd_tiempos.DataSource = a_dtt_actividades
        grd_tiempos.DataBind()
    End Sub

    ''' <summary>Ajusta los tiempos antes de guardar: "" si las actividades caben en la duración del reporte, o el mensaje.</summary>
    Private Function f_str_ajustarTiempoGuardar() As String
        s_ajustarTiempos("actualizar")
        If a_dtt_actividades Is Nothing OrElse a_dtt_actividades.Rows.Count = 0 Then Return ""
        ' Example: a report from 08:00 to 12:00 lasts 4 hours, and activities of 1.5 and 3 hours
        ' total 4.5, so the save is refused. Both sides are rounded to two decimals, so 4.001
        ' against 4 passes.
        Dim l_dbl_actividades As Double = a_dtt_actividades.Rows.Cast(Of DataRow).Sum(Function(r) CDbl(r("duracion")))
        If Math.Round(l_dbl_actividades, 2) > Math.Round(f_dbl_duracionDigitada(), 2) Then
            Return "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "tiempoActividadesExcede") & "</li>"
        End If
        Return ""
    End Function

    ''' <summary>Revisa los datos del reporte antes de guardarlo: "" si son válidos, o los mensajes como &lt;li&gt;.</summary>
    Private Function f_str_validaciones() As String
        Dim l_str_mensajes As String = ""
        ' If either date fails to parse, the date message is added. Only valid dates reach the
        ' duration check, so a zero or negative period gives the duration message instead.
        ' Messages accumulate as <li> items.
        If Not IsDate(txt_inicio.Text & " " & txt_horaInicio.Text) OrElse Not IsDate(txt_fin.Text.Split(" ")(0) & " " & txt_horaFin.Text) Then
            l_str_mensajes &= "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "fechasReporte") & "</li>"
        ElseIf f_dbl_duracionDigitada() <= 0 Then
            l_str_mensajes &= "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "duracionNoCalculada") & "</li>"
        End If
        If txt_trabajos.Text.Trim() = "" Then
            l_str_mensajes &= "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "trabajosReporte") & "</li>"
        End If
        ' Technicians are required only when their section is shown.
        If div_tecnicos.Visible AndAlso (a_dtt_tecnicos Is Nothing OrElse a_dtt_tecnicos.Rows.Count = 0) Then
            l_str_mensajes &= "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "tecnicosReporte") & "</li>"
        End If
        ' The hour meter must be numeric only when the equipment is loaded, the variables section
        ' is shown and the equipment handles an hour meter.
        If a_equ_equipo IsNot Nothing AndAlso div_variables.Visible AndAlso samm_logica.Equipo.f_bol_manejaHorometro(a_equ_equipo.a_int_id, False) AndAlso Not IsNumeric(txt_horometro.Text) Then
            l_str_mensajes &= "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "horometroReporte") & "</li>"
        End If
        If div_chequeo.Visible Then
            For Each l_grd_fila As GridViewRow In grd_chequeo.Rows
                ' Reads obligatorio and the attribute name from the grid's data keys, and the
                ' typed value from f_str_valorChequeo. A dropdown left at 0 therefore counts as
                ' empty.
                If CBool(grd_chequeo.DataKeys(l_grd_fila.RowIndex)("obligatorio")) AndAlso f_str_valorChequeo(l_grd_fila) = "" Then
                    l_str_mensajes &= "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "atributoObligatorio") & ": " & grd_chequeo.DataKeys(l_grd_fila.RowIndex)("pruebaCheckList_atributo") & "</li>"
                End If
            Next
        End If
        Return l_str_mensajes
    End Function

    ''' <summary>Deja listo el estado del reporte antes de crearlo: los técnicos cargados y la lista de valores ingresados.</summary>
    Private Sub s_verificarReporte()
        ' If the technician table never existed, it is filled by the default lookup. The IN list
        ' used at creation is also kept non-empty.
        If a_dtt_tecnicos Is Nothing Then s_cargartecnicos()
        If String.IsNullOrEmpty(a_str_valoresIngre) Then a_str_valoresIngre = "0"
    End Sub

    ''' <summary>Guarda las secciones visibles del reporte creado; "" si todo se guardó, o los mensajes.</summary>
    Private Function f_str_guardarSecciones(ByVal p_int_idReporteTecnico As Integer, ByVal p_int_idOt As Integer) As String
        Dim l_str_mensajes As String = ""
        ' The checklist is saved only for a real order; calendar reports pass 0 here.
        If div_chequeo.Visible AndAlso p_int_idOt > 0 Then l_str_mensajes &= f_str_registrarchequeo(p_int_idReporteTecnico, p_int_idOt)
        If div_sugeridos.Visible AndAlso a_dtt_catalogoSug IsNot Nothing Then l_str_mensajes &= f_str_agregarSugeridos(p_int_idReporteTecnico)
        If div_gastos.Visible AndAlso a_dtt_gastos IsNot Nothing Then
            For Each l_grd_fila As GridViewRow In grd_gastos.Rows
                Dim l_obj_gasto As New ort_reporteTecnico_gasto(f_int_usuarioActual())
                l_obj_gasto.a_int_id_reporteTecnico = p_int_idReporteTecnico
                ' Expense rows are paired with grid rows by index. Val reads the leading number,
                ' so "2.5" gives 2.5, "2,5" gives 2 and an empty box gives 0.
                l_obj_gasto.a_int_id_catalogo = a_dtt_gastos.Rows(l_grd_fila.RowIndex)("id")
                l_obj_gasto.a_dbl_cantidad = Val(CType(l_grd_fila.FindControl("txt_cantidad"), TextBox).Text)
                l_obj_gasto.a_dbl_valor = Val(CType(l_grd_fila.FindControl("txt_valor"), TextBox).Text)
                l_str_mensajes &= l_obj_gasto.f_strInsertar(f_str_licencia(True), f_str_empresaActual(), Nothing)
            Next
        End If
        If div_fallas.Visible Then
            For Each l_grd_fila As GridViewRow In grd_falla.Rows
                Dim l_chb As CheckBox = CType(l_grd_fila.FindControl("chb_falla"), CheckBox)
                ' Only checked failures are saved, each with its checked causes and effects as
                ' comma-separated ids.
                If l_chb.Checked Then
                    Dim l_obj_falla As New ort_reporteTecnico_falla(f_int_usuarioActual())
                    l_obj_falla.a_int_id_reporteTecnico = p_int_idReporteTecnico
                    l_obj_falla.a_int_id_falla = l_chb.TabIndex
                    l_obj_falla.a_str_causas = String.Join(",", CType(l_grd_fila.FindControl("cbl_falla_causa"), CheckBoxList).Items.Cast(Of ListItem).Where(Function(i) i.Selected).Select(Function(i) i.Value))
                    l_obj_falla.a_str_efectos = String.Join(",", CType(l_grd_fila.FindControl("cbl_falla_efecto"), CheckBoxList).Items.Cast(Of ListItem).Where(Function(i) i.Selected).Select(Function(i) i.Value))
                    l_str_mensajes &= l_obj_falla.f_strInsertar(f_str_licencia(True), f_str_empresaActual(), Nothing)
                End If
            Next
        End If
        If div_evaluacion.Visible Then
            For Each l_dli As DataListItem In dtlDatos.Items
                ' Unanswered questions are skipped, and every saved answer carries the same
                ' respondent and observations.
                If CType(l_dli.FindControl("rbl_respuesta"), RadioButtonList).SelectedValue = "" Then Continue For
                Dim l_obj_respuesta As New ort_reporteTecnico_evaluacion(f_int_usuarioActual())
                l_obj_respuesta.a_int_id_reporteTecnico = p_int_idReporteTecnico
                l_obj_respuesta.a_int_id_pregunta = CInt(CType(l_dli.FindControl("hdd_idPregunta"), HiddenField).Value)
                l_obj_respuesta.a_str_encuestado = txt_encuestado.Text
                l_obj_respuesta.a_str_respuesta = CType(l_dli.FindControl("rbl_respuesta"), RadioButtonList).SelectedValue
                l_obj_respuesta.a_str_observaciones = tbox_observaciones.Text
                l_str_mensajes &= l_obj_respuesta.f_strInsertar(f_str_licencia(True), f_str_empresaActual(), Nothing)
            Next
        End If
        ' Variables and component states share this one save loop; component rows carry
        ' id_variable 0, set by s_cargarEquipos. A repeater is skipped when it or its parent is
        ' hidden, and empty values are skipped.
        For Each l_rpt As Repeater In {rpt_variables, rpt_componentes}
            If Not l_rpt.Visible OrElse Not l_rpt.Parent.Visible Then Continue For
            For Each l_rpi As RepeaterItem In l_rpt.Items
                Dim l_str_valor As String = CType(l_rpi.FindControl("txt_valor"), TextBox).Text
                If l_str_valor = "" Then Continue For
                Dim l_obj_variable As New ort_reporteTecnico_variable(f_int_usuarioActual())
                l_obj_variable.a_int_id_reporteTecnico = p_int_idReporteTecnico
                l_obj_variable.a_int_id_equipo = CInt(CType(l_rpi.FindControl("hdd_idEquipo"), HiddenField).Value)
                l_obj_variable.a_int_id_variable = CInt(CType(l_rpi.FindControl("hdd_idVariable"), HiddenField).Value)
                l_obj_variable.a_str_valor = l_str_valor
                l_str_mensajes &= l_obj_variable.f_strInsertar(f_str_licencia(True), f_str_empresaActual(), Nothing)
            Next
        Next
        Return l_str_mensajes
    End Function

    ''' <summary>El valor digitado en una fila de grd_chequeo, según el tipo de su atributo.</summary>
    Private Function f_str_valorChequeo(ByVal p_row As GridViewRow) As String
        Select Case CInt(grd_chequeo.DataKeys(p_row.RowIndex)("cat_atributo_id_tipoAtributo"))
            Case 3
                ' Date and time are joined by a space and trimmed, so a date alone stays a date.
                Return (CType(p_row.FindControl("txt_valor"), TextBox).Text & " " & CType(p_row.FindControl("txt_hora"), TextBox).Text).Trim()
            Case 4, 9, 10
                Dim l_str_valor As String = CType(p_row.FindControl("drp_valor"), DropDownList).SelectedValue
                ' 0 is the placeholder and counts as no answer.
                Return If(l_str_valor = "0", "", l_str_valor)
            Case 5
                ' Checked values are joined with |, the form that s_bindControl reads back.
                Return String.Join("|", CType(p_row.FindControl("chb_valor"), CheckBoxList).Items.Cast(Of ListItem).Where(Function(i) i.Selected).Select(Function(i) i.Value))
            Case 1, 2, 6
                Return CType(p_row.FindControl("txt_valor"), TextBox).Text.Trim()
        End Select
        ' Any other type yields empty text.
        Return ""
    End Function

    ''' <summary>Guarda el valor de una fila de la lista de chequeo en la orden; "" o el error como &lt;li&gt;.</summary>
    Private Function f_str_guardarDato(ByVal p_row As GridViewRow, ByVal p_int_ot As Integer, ByVal p_int_rep As Integer, ByVal p_int_idEquipo As Integer) As String
        Dim l_obj_llave As DataKey = grd_chequeo.DataKeys(p_row.RowIndex)
        ' Section header rows have nothing to save.
        If IsDBNull(l_obj_llave("cat_atributo_id_seccionAtributo")) Then Return ""
        ' The object is loaded from the row's saved id. An id above 0 leads to an update, and 0
        ' leads to a new insert.
        Dim l_obj_dato As New doc_documento_ot_atributo(CInt(l_obj_llave("id")), f_int_usuarioActual())
        l_obj_dato.a_int_id_documento_ot = p_int_ot
        l_obj_dato.a_int_id_pruebaCheckList_atributo = CInt(l_obj_llave("id_pruebaCheckList_atributo"))
        l_obj_dato.a_int_id_atributo = CInt(l_obj_llave("id_atributo"))
        l_obj_dato.a_int_id_reporteTecnico = p_int_rep
        l_obj_dato.a_int_id_equipo = p_int_idEquipo
        l_obj_dato.a_str_valor = f_str_valorChequeo(p_row)
        Dim l_str_error As String = If(l_obj_dato.a_int_id > 0, l_obj_dato.f_strActualizar(Nothing), l_obj_dato.f_strInsertar(f_str_licencia(True), f_str_empresaActual(), Nothing))
        Return If(l_str_error = "", "", "<li>" & l_str_error & "</li>")
    End Function

    ''' <summary>Los gastos de la subcategoría (p_str_where: "and ..." o "") en drp_gastos, con valor "id-codigoinventario".</summary>
    Private Sub s_cargarGastos(ByVal p_str_where As String)
        ' The expense table is created only once, with untyped columns; later calls only refill
        ' the dropdown.
        If a_dtt_gastos Is Nothing Then
            a_dtt_gastos = New DataTable
            For Each l_str_columna As String In {"gasto", "id", "codigoinventario", "cantidad", "valor"}
                a_dtt_gastos.Columns.Add(l_str_columna)
            Next
        End If
        ' Each value has the form id-codigoInventario, which drp_gastos_SelectedIndexChanged
        ' splits on -.
        drp_gastos.DataSource = cat_catalogo_otro.f_dttcat_catalogo_otros("active=1 " & p_str_where, "catalogo", "cast(id as varchar(max)) + '-' + codigoInventario as valor, catalogo", f_str_empresaActual())
        drp_gastos.DataTextField = "catalogo"
        drp_gastos.DataValueField = "valor"
        drp_gastos.DataBind()
        drp_gastos.Items.Insert(0, New ListItem("-Seleccione-", "0"))
    End Sub

    ''' <summary>Las subcategorías de gastos en drp_subCat.</summary>
    Private Sub s_cargarSubCat()
        ' Subcategories of the expense catalog type, behind a placeholder of value 0 that
        ' drp_subCat_SelectedIndexChanged treats as no filter.
        drp_subCat.DataSource = cat_subtipoCatalogo.f_dttcat_subtipoCatalogos("active=1 and id_tipoCatalogo=" & CInt(enu_tipoCatalogo.gastos), "", "id, subtipoCatalogo", f_str_empresaActual())
        drp_subCat.DataTextField = "subtipoCatalogo"
        drp_subCat.DataValueField = "id"
        drp_subCat.DataBind()
        drp_subCat.Items.Insert(0, New ListItem("-Seleccione-", "0"))
    End Sub

    ''' <summary>Los tipos de evaluación en drp_evaluacion y las preguntas del primero.</summary>
    Private Sub s_cargarEncuesta()
        drp_evaluacion.DataSource = ort_evaluacion.f_dttort_evaluaciones("active=1", "id", "id, evaluacion", f_str_empresaActual())
        drp_evaluacion.DataTextField = "evaluacion"
        drp_evaluacion.DataValueField = "id"
        drp_evaluacion.DataBind()
        ' No placeholder is added, so the first evaluation is selected by default and its
        ' questions load right away.
        If drp_evaluacion.Items.Count > 0 Then drp_evaluacion_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>Las fallas posibles del catálogo del equipo de la orden en grd_falla.</summary>
    Private Sub s_cargarFalla()
        Dim l_int_catalogo As Integer = New equ_equipo(New doc_documento_ot(CInt(Request.QueryString("idot")), -1).a_int_id_equipo, -1).a_int_id_catalogo_equipo
        ' Stored so that cbl_falla_CheckedChanged can look up causes and effects for the same
        ' catalog.
        hd_idCatEquipo.Value = l_int_catalogo
        a_dtt_fallas = equ_analisisFalla.f_dttequ_analisisFallas("[id_catalogo.equipo] = " & l_int_catalogo, "", "distinct id_falla as id, equ_falla_falla as falla", "")
        lbl_sinFallas.Visible = a_dtt_fallas.Rows.Count = 0
        grd_falla.DataSource = a_dtt_fallas
        grd_falla.DataBind()
    End Sub

    ''' <summary>Los técnicos de la programación p_str_prog (y de las que dependen de ella) en la grilla de técnicos.</summary>
    Private Sub s_enlazarDesdeProgramacion(ByVal p_str_prog As String)
        a_dtt_tecnicos = New DataTable
        a_dtt_tecnicos.Columns.Add("tecnico")
        a_dtt_tecnicos.Columns.Add("id")
        ' Loads the distinct technicians of programming p_str_prog and of the programmings whose
        ' id_programacion points to it, active rows only. CInt keeps the id numeric in the filter.
        ' Any earlier list is replaced.
        For Each l_dtr As DataRow In ort_programacion.f_dttort_programaciones("active=1 and (id=" & CInt(p_str_prog) & " or id_programacion=" & CInt(p_str_prog) & ")", "", "distinct seg_usuario_nombre as nombre, id_usuario as id, seg_usuario_usuario as usuario", "").Rows
            a_dtt_tecnicos.Rows.Add(l_dtr("nombre"), l_dtr("usuario") & "|" & l_dtr("id"))
        Next
        s_cargargrillatecnicos()
    End Sub

    ''' <summary>Guarda en a_str_valoresIngre los catálogos de las actividades de la orden, cuyos ítems se leen al guardar.</summary>
    Private Sub s_mostrarValoresdeTemparios()
        If a_dtt_tiempos IsNot Nothing AndAlso a_dtt_tiempos.Columns.Contains("idCatalogo") Then
            ' Header rows have no idCatalogo and are left out.
            a_str_valoresIngre = String.Join(",", a_dtt_tiempos.Rows.Cast(Of DataRow).Where(Function(r) Not IsDBNull(r("idCatalogo"))).Select(Function(r) r("idCatalogo").ToString()))
        End If
        If String.IsNullOrEmpty(a_str_valoresIngre) Then a_str_valoresIngre = "0"
    End Sub

    ''' <summary>Las variables que se miden en el catálogo del equipo de la orden, en rpt_variables.</summary>
    Private Sub s_cargarVariables()
        Dim l_obj_equipo As New equ_equipo(New doc_documento_ot(CInt(Request.QueryString("idot")), -1).a_int_id_equipo, -1)
        ' The equipment id is selected as a constant column, so each repeater item can carry it to
        ' hdd_idEquipo for saving.
        Dim l_dtt As DataTable = equ_variable.f_dttequ_variables("active=1 and [id_catalogo.equipo]=" & l_obj_equipo.a_int_id_catalogo_equipo, "variable", l_obj_equipo.a_int_id & " as id_equipo, id as id_variable, variable as nombre", f_str_empresaActual())
        lbl_sinVariables.Visible = l_dtt.Rows.Count = 0
        rpt_variables.DataSource = l_dtt
        rpt_variables.DataBind()
    End Sub

    ''' <summary>El equipo de la orden y sus componentes, para reportar su estado, en rpt_componentes.</summary>
    Private Sub s_cargarEquipos()
        Dim l_int_equipo As Integer = New doc_documento_ot(CInt(Request.QueryString("idot")), -1).a_int_id_equipo
        ' Component rows get id_variable 0, so f_str_guardarSecciones can save them through the
        ' same variable loop.
        Dim l_dtt As DataTable = samm_logica.Equipo.f_dtt_componentesEquipos(l_int_equipo, 0, "id as id_equipo, 0 as id_variable, equipo as nombre")
        lbl_sinEquipos.Visible = l_dtt.Rows.Count = 0
        rpt_componentes.DataSource = l_dtt
        rpt_componentes.DataBind()
    End Sub

    ''' <summary>Los ítems de la orden con lo planeado y lo ejecutado en grd_tareas, y el porcentaje ejecutado.</summary>
    Private Sub s_cargarTarea()
        Dim l_dtt As DataTable = doc_itemDocumento.f_dttdoc_itemDocumentos("active=1 and id_documento=" & CInt(Request.QueryString("idot")), "", "itemDocumento as item, cantidadPlaneado, cantidadEjecutado", f_str_empresaActual())
        div_tarea.Visible = True
        grd_tareas.DataSource = l_dtt
        grd_tareas.DataBind()
        ' Example: planned 8 and executed 6 give 75 %, and with no planned quantity the label
        ' shows 0 %. Through Val, null quantities count as 0.
        Dim l_dbl_planeado As Double = l_dtt.Rows.Cast(Of DataRow).Sum(Function(r) Val(r("cantidadPlaneado").ToString()))
        Dim l_dbl_ejecutado As Double = l_dtt.Rows.Cast(Of DataRow).Sum(Function(r) Val(r("cantidadEjecutado").ToString()))
        lbl_porcentajes.InnerText = If(l_dbl_planeado = 0, "0", Math.Round(100 * l_dbl_ejecutado / l_dbl_planeado)) & " %"
    End Sub
#End Region
End Class
