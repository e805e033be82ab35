Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports controles
Imports obtetor
Imports samm_controles
Imports samm_web.web
Imports samm_logica
Imports System.Web
Imports System.Web.HttpContext
Imports capadatos.samm_datos
Imports System

Public Class frm_doc_doc_documento_gasto
    Inherits FormularioDocumento 'FormularioASPX
    Implements System.Web.SessionState.IRequiresSessionState

    #Region " VARIABLES "
    Protected WithEvents griPrincipal As controles_grilla
    Protected WithEvents lnk_nuevoDoc As LinkButton 'Se usa para actualizar la grilla cuando se maneja distribucion vertical
    Protected WithEvents Tabs As controles_generales_tabs

    Protected WithEvents imbNuevo As BotonImagen
    Protected WithEvents imbDuplicar As BotonImagen
    Protected WithEvents imbBuscar As BotonImagen
    Protected WithEvents imbEliminar As BotonImagen
    Protected WithEvents imbImprimir As BotonImagen
    Protected WithEvents imbColumnas As BotonImagen
    Protected WithEvents imbCompartir As BotonImagen
    Protected WithEvents imbExportar As BotonImagen
    Protected WithEvents imbGirar As BotonImagen
    Protected WithEvents imbAyuda As BotonImagen

    Protected WithEvents barraHerramientas As controles_barraHerramientas
    Protected WithEvents popupInterno As controles_general_popup
    Protected WithEvents lbl_tituloPagina As Label
    Protected WithEvents infPrincipal As controles_general_informacion

    Private m_mvw As MultiView 'Multiview con cada tab del formulario
    Private m_obj_formulario As formularioASCX 'Objeto formulario principal (el primero)
    Private m_str_tabla As String
    Private m_bln_puedeEliminar As Boolean
    
    #End Region

    #Region " PROPIEDADES "
    'Obtiene y establece el registro actualmente seleccionado
    Public Property a_int_idRegistroSeleccionado() As Integer
        Get
            Return CType(ViewState("a_int_idRegistroSeleccionado"), Integer)
        End Get
        Set(ByVal Value As Integer)
            ViewState("a_int_idRegistroSeleccionado") = Value
        End Set
    End Property

    'Filtro actual del formulario
    Public Property t_str_filtroFormulario() As String
        Get
            Return CType(ViewState("t_str_filtroFormulario"), String)
        End Get
        Set(ByVal Value As String)
            ViewState("t_str_filtroFormulario") = Value
        End Set
    End Property
    #End Region

    #Region " MÉTODOS "
    ''' <summary>
    ''' Establece si el formulario se puede usar para crear nuevo documento de gasto o es se usa para consultar solo los documentos de gasto que generó otro documento
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub s_estableceGenerarDeOtroDoc()
        If Me.Request.QueryString("src") <> "" And Not IsPostBack Then
            Dim l_doc_fuente As doc_documento = New doc_documento(CType(Request.QueryString("src"), Integer), -1)
            'Si el documento fuente permite crear, se inicia la creación de un nuevo documento
            If Documento.f_bln_puedeCrear(l_doc_fuente, m_enu_tipoDocumento, f_str_empresaActual("doc_flujodocumento")) Then
                a_int_idRegistroSeleccionado = 0 'Indica que va a crear un nuevo documento
                m_obj_formulario.a_int_idRegistroSeleccionado = 0
                m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.creando
                m_obj_formulario.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Establece el tipo de documento que debe cargar
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub s_estableceTipoDoc()
        'Le indicamos a la clase padre el tipo de documento, o el formulario que estamos usando
        m_enu_tipoDocumento = enu_tipoDocumento.documentoGasto
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Esta variable se debe registrar antes del postback, para que cambie el valor después de que se haga 
        'postback del control para que los objectDataSource que filtren por detalles funciones y actualicen las grillas
        '(en Load, porque en Init el ViewState aún no está cargado)
        Session("a_int_idRegistroSeleccionado") = a_int_idRegistroSeleccionado

        'Estableciendo estado inicial de los botones
        s_inicializarBotones()

        If Not IsPostBack Then
            s_parametrosURL() 'Manejamos parámetros de la URL
            s_enlazarGrilla(sender, Nothing) 'Actualizamos grilla
            'Si viene por la url le indicamos cual elemento debe mostrar
            If Request.QueryString("id") <> "" Then s_seleccionarItemGrilla(Me, New CommandEventArgs("", Request.QueryString("id")))
        End If

    End Sub

    'Establece el estado inicial de los botones 
    Public Sub s_inicializarBotones()
        'Estableciendo estado inicial de los botones
        Dim l_seg_seguridad As New Seguridad
        l_seg_seguridad.s_setPermisos(CType(f_str_rolActual(), Integer))
        m_bln_puedeEliminar = l_seg_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "eliminar")

        imbImprimir.Enabled = l_seg_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "imprimir")
        imbExportar.Enabled = l_seg_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "exportar")
        imbBuscar.Enabled = l_seg_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "buscar")
        m_obj_formulario.a_bln_puedeBuscar = imbBuscar.Enabled

        imbImprimir.OnClientClick = IIf(Not IsPostBack, "javascript: popup_ventanaNuevo('" & m_str_tabla & "','imp');return false;", imbImprimir.OnClientClick)

        'Si la empresa actual es hoja del arbol puede crear y compartir
        If f_bln_empresaActualEsHoja() Then
            imbNuevo.Enabled = l_seg_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "crear")
            imbCompartir.Enabled = l_seg_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "compartir")
        ElseIf Aplicacion.f_bol_tablaMultiempresa("doc_documento.compra") Then
            imbNuevo.Enabled = False
        Else
            'Si no es una tabla multiempresa no está sujeta a trabajar sólo en la empresa actual
            imbNuevo.Enabled = l_seg_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "crear")
            imbCompartir.Enabled = l_seg_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "compartir")
        End If

        'Válida si el usuario tiene permiso para crear
        If imbNuevo.Enabled And Me.Request.QueryString("src") = "" Then imbNuevo.Enabled = Documento.f_bln_puedeCrear(New doc_documento(-1), m_enu_tipoDocumento, f_str_empresaActual("doc_flujoDocumento"))

        imbDuplicar.ToolTip = f_str_textoDesdeArchivoRecurso("res_controles", "duplicar")
        imbDuplicar.Enabled = l_seg_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "duplicar")

        m_obj_formulario.a_bln_puedeCrear = imbNuevo.Enabled

        imbCompartir.OnClientClick = "javascript: popup_ventanaNuevo('" & m_str_tabla & "','com');return false;" 'Compartir

        m_obj_formulario.a_bln_puedeEditar = l_seg_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "editar")

        If f_bol_formularioHorizontal() Then
            imbGirar.ImageUrl = "~/images/botones/girarV.gif"
        Else
            imbGirar.ImageUrl = "~/images/botones/girarH.gif"
        End If
        imbAyuda.OnClientClick = "window.open('" & f_str_sitioWeb() & "/ayuda/indice/ayuda.aspx?frm=" & Me.Request.RawUrl.Split("/")(Me.Request.RawUrl.Split("/").Length - 1).Split("?"c)(0) & " ','_blank','');return false;"

        'recargar la ventana columnas
        imbColumnas.OnClientClick = "javascript: popup_ventanaNuevo('" & m_str_tabla & "','col');return false;" 'Columnas

        'Accionamos el llamado al lnk_docNuevo
        s_scriptPostBackNuevoDoc()
        
    End Sub

    'Accionamos el llamado al lnk_docNuevo a través de JavaScript
    Private Sub s_scriptPostBackNuevoDoc()
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, "lnkCargarScriptDOC" & Me.ClientID, "function s_actualizarXNuevoDoc(){" & Me.Page.ClientScript.GetPostBackClientHyperlink(lnk_nuevoDoc, "") & "}", True)
    End Sub

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        If Not IsPostBack Then
            System.Web.UI.ScriptManager _
                .RegisterClientScriptInclude(Page, GetType(Page), _
                "barraHerramientas", _
                "../../js/Interfaz/barraHerramientas.js?" & Aplicacion.f_str_version)
            System.Web.UI.ScriptManager _
                .RegisterClientScriptInclude(Page, GetType(Page), _
                "arbol", _
                "../../js/interfaz/arbol.js?" & Aplicacion.f_str_version)
        End If

        'Tomamos el nombre de la tabla
        m_str_tabla = Split( _
                        Me.Request.RawUrl.Split("?"c)(0).Split("/"c)( _
                            Me.Request.RawUrl.Split("?"c)(0).Split("/"c).Length - 1 _
                            ), ".aspx")(0)

        'Procedimientos para generar las Views y las secciones del MultiView
        s_inicializarControles()
        popup = popupInterno
    End Sub

    'Inicializa todos los elementos del formulario, vistas, crea los formularios, los tabs, inicializa la barra, llena la grilla 
    Public Sub s_inicializarControles()
        'Creamos todas las Views con sus formularios
        s_crearViews()
        'Establecemos las Views con su contenido, se deben definir antes de llamar al enlazar del tabs
        s_llenarInformacion()
        'Adicionamos el multiview a la pagina
        Me.Master.FindControl("form1").FindControl("cph_general").Controls.Add(m_mvw)
        Tabs.s_enlazar()
        barraHerramientas.s_enlazar(False)
        If IsPostBack = False Then
            'Establecemos el estado inicial del formulario
            s_estadoInicial()
        End If
    End Sub

    'Crea todas las views que contendrán los tabs que a contendrán los formularios
    Public Sub s_crearViews()
        Dim l_dtt_tabsFuncionalidades As DataTable 'Almacena las posiciones por rol y de funcionalidad
        l_dtt_tabsFuncionalidades = gui_funcionalidad.f_dttgui_funcionalidades("id_tipofuncionalidad=" & enu_tipoFuncionalidad.tab & " and nombreControl='" & m_str_tabla & "'", "", "", "")

        Dim l_int_cantidadTabsVisibles As Integer = 0
        If l_dtt_tabsFuncionalidades.Rows.Count > 0 Then
            Dim l_int_idFuncionalidad As Integer = CType(l_dtt_tabsFuncionalidades.Rows(0)("id"), Integer)

            'Esta tabla da los permisos para el rol actual y el codigo del permiso
            l_dtt_tabsFuncionalidades = New Seguridad().f_dtt_permisosTAB(CType(f_str_rolActual(), Integer), l_int_idFuncionalidad)

            'Creamos el multiview generico que almacenará a las views por cada tab
            m_mvw = New MultiView

            Dim l_tbl_fondoFormularioASCX As Table
            Dim l_tbr_fila As TableRow
            Dim l_tbc_celda As TableCell
            Dim l_str_nombre As String
            Dim l_ctr_nuevoFormularioASCX As Control
            Dim l_vw_nuevaView As View
            Dim l_img_imagen As Image
            'Creamos una view por cada tab permitido al rol
            For Each l_dtr_permiso As DataRow In l_dtt_tabsFuncionalidades.Rows
                l_vw_nuevaView = New View
                l_vw_nuevaView.ID = "svw_" & l_dtr_permiso("nombreControl")
                '-definimos un layout acerca de los controles. 
                'asociamos la tabla (table) los controles. 
                l_tbl_fondoFormularioASCX = New Table
                l_tbl_fondoFormularioASCX.CellPadding = 0
                l_tbl_fondoFormularioASCX.CellSpacing = 0
                l_tbl_fondoFormularioASCX.Width = New Unit(100, UnitType.Percentage)
                '-a la tabla agregamos una o mas filas (row). 
                l_tbr_fila = New TableRow
                '-y a las filas (row) le asociamos una o mas celdas (cell). 
                l_tbc_celda = New TableCell
                l_tbc_celda.ColumnSpan = 3
                l_tbc_celda.CssClass = "tbl_marcoFormulario"
                If l_dtr_permiso("nombreControl") <> m_str_tabla Then
                    '-la celda (cell) la incluimos en un lugar de la pagina especifico. 
                    l_str_nombre = CStr(l_dtr_permiso("nombreControl"))
                    'Si se está en la funcionalidad de comentarios y la empresa tiene un tipo de configuración Hilos de Conversación
                    If l_str_nombre = "inc_comentarios" Then
                        Dim l_str_tipoComunicacion As String
                        l_str_tipoComunicacion = gen_config.f_dttgen_configes("modulo = 'documentos' and config = 'UsarHilosConversacion'", "eid", "id, config,valor", f_str_empresaActual()).Rows(0)("valor").ToString
                        If l_str_tipoComunicacion <> "" And l_str_tipoComunicacion.Contains("False") Then
                            l_vw_nuevaView.ID = "svw_inc_comentariosAnt"
                        End If
                    End If
                    l_ctr_nuevoFormularioASCX = LoadControl("../../controles/doc/" & l_str_nombre & ".ascx")
                    AddHandler CType(l_ctr_nuevoFormularioASCX, Componente).ActualizaGrilla, AddressOf s_enlazarGrilla
                Else
                    'Si es el principal tabla usamos la variable en lugar del permiso que debería quedar vacío cuando es la tabla principal
                    l_str_nombre = m_str_tabla
                    If f_str_leerPreferencia("samm_disposicionPantalla") <> "" AndAlso f_str_leerPreferencia("samm_disposicionPantalla") <> "1" Then
                        l_ctr_nuevoFormularioASCX = LoadControl("../../controles/formsH/" & l_str_nombre & ".ascx")
                    Else
                        l_ctr_nuevoFormularioASCX = LoadControl("../../controles/formsV/" & l_str_nombre & ".ascx")
                    End If
                    m_obj_formulario = CType(l_ctr_nuevoFormularioASCX, formularioASCX)
                    m_obj_formulario.popup = popupInterno
                    AddHandler CType(l_ctr_nuevoFormularioASCX, formularioASCX).ActualizaGrilla, AddressOf s_enlazarGrilla
                End If

                l_ctr_nuevoFormularioASCX.ID = l_str_nombre
                l_tbc_celda.Controls.Add(l_ctr_nuevoFormularioASCX)
                l_tbr_fila.Controls.Add(l_tbc_celda)
                l_tbl_fondoFormularioASCX.Controls.Add(l_tbr_fila)

                l_tbr_fila = New TableRow
                'Celda izq
                l_tbc_celda = New TableCell
                l_img_imagen = New Image
                l_img_imagen.ImageUrl = "../../images/interfaz/pieFormIzq.png"
                l_tbc_celda.Controls.Add(l_img_imagen)
                l_tbc_celda.HorizontalAlign = HorizontalAlign.Left
                l_tbc_celda.Width = New Unit(8, UnitType.Pixel)
                l_tbr_fila.Controls.Add(l_tbc_celda)
                '-Creamos la celda vacia del centro la cual se extendera.
                l_tbc_celda = New TableCell
                l_tbc_celda.CssClass = "td_pieFormulario"
                l_tbr_fila.Controls.Add(l_tbc_celda)
                'Celda der
                l_tbc_celda = New TableCell
                l_img_imagen = New Image
                l_img_imagen.ImageUrl = "../../images/interfaz/pieFormDer.png"
                l_tbc_celda.Controls.Add(l_img_imagen)
                l_tbc_celda.HorizontalAlign = HorizontalAlign.Right
                l_tbc_celda.Width = New Unit(8, UnitType.Pixel)
                l_tbr_fila.Controls.Add(l_tbc_celda)
                '-agregamos la fila con 3 celdas
                l_tbl_fondoFormularioASCX.Controls.Add(l_tbr_fila)

                'Agrupamos la tabla en el View
                l_vw_nuevaView.Controls.Add(l_tbl_fondoFormularioASCX)
                m_mvw.Views.Add(l_vw_nuevaView)

                l_int_cantidadTabsVisibles += 1
            Next

            m_mvw.ActiveViewIndex = 0
            m_mvw.ID = "mvw_secciones"
        End If
    End Sub

    Public Sub s_enlazarGrilla(ByVal sender As Object, ByVal e As EventArgs)
        Dim l_bln_esCliente As Boolean = Perfil.f_bool_esCliente(CType(f_str_rolActual, Integer), f_str_empresaUsuario)
        Dim l_bln_esProveedor As Boolean = Perfil.f_bool_esProveedor(CType(f_str_rolActual, Integer), f_str_empresaUsuario)

        Dim l_str_filtro As String = ""

        Dim l_int_ter As Integer = Perfil.f_int_terceroAutenticado(f_int_usuarioActual(), f_str_empresaActual())
        Dim l_str_suc As String = Perfil.f_str_sucursalAutenticado(f_int_usuarioActual(), f_str_empresaActual())

        If e IsNot Nothing AndAlso TypeOf e Is CommandEventArgs Then
            If CType(e, CommandEventArgs).CommandName.ToLower = "actualizagrilla" Then
                'Actualiza toda la grilla y selecciona el primer item
                l_str_filtro = CStr(CType(e, CommandEventArgs).CommandArgument)
            ElseIf CType(e, CommandEventArgs).CommandName.ToLower = "guardarregistro" Then
                'actualiza toda la grilla y selecciona el elemento guardado en la grilla
                l_str_filtro = griPrincipal.a_str_filtro

                'Busca el item guardado en la grilla si no está en la primera página, se devuelve 1 o más páginas
                If Session("columna_Ordenar") = "fechaModificacion" Or Session("columna_Ordenar") = Nothing Then
                    griPrincipal.a_int_indiceSeleccionado = 0
                End If

                griPrincipal.a_int_valorSeleccionado = m_obj_formulario.a_int_idRegistroSeleccionado
                s_seleccionarItemGrilla(Me, New CommandEventArgs("", m_obj_formulario.a_int_idRegistroSeleccionado))
                If CType(e, CommandEventArgs).CommandArgument.ToString.Contains("inc_datosEquipo") Then
                    Tabs.s_inhabilitarLinks()
                    Call s_mostrarTab("inc_datosEquipo")
                    Tabs.a_str_tabActivo = "inc_datosEquipo"
                    Tabs.s_habilitarTab(m_str_tabla)
                    barraHerramientas.a_bln_inhabilitarTodos = True
                    barraHerramientas.a_int_idDocumento = 0
                    barraHerramientas.s_enlazar(False)
                End If


                'al guardar el nuevo documento genera entradas pendientes
                If CType(e, CommandEventArgs).CommandArgument.ToString.Contains("actualiza") Then
                    s_seleccionarItemGrilla(Me, New CommandEventArgs("", CType(e, CommandEventArgs).CommandArgument.ToString.Remove(0, 10)))
                End If

            ElseIf CType(e, System.Web.UI.WebControls.CommandEventArgs).CommandName = "filtroAvanzado" Then
                'Actualiza toda la grilla (pasando el filtro generado) y selecciona el primer item
                l_str_filtro = CStr(CType(e, CommandEventArgs).CommandArgument) ' Obtiene filtro del control de filtro avanzado

                'Actualiza el mensaje para indicar cuales son los filtros generados
                If l_str_filtro <> "" Then
                    griPrincipal.a_str_mensajeFiltro = Split(l_str_filtro, "@")(1)
                    l_str_filtro = Split(l_str_filtro, "@")(0)
                    'se le agrega el filtro por el tipo de catalogo cuando se crea de nuevo desde la grilla
                    If Me.Request.QueryString("t") <> "" Then
                        griPrincipal.a_str_mensajeFiltro = griPrincipal.a_str_mensajeFiltro & "," & Resources.res_metadata.cat_subtipocatalogo_subtipocatalogo & " = " & New cat_subtipoCatalogo(CInt(Me.Request.QueryString("t")), f_int_usuarioActual()).a_str_subtipoCatalogo
                    End If
                End If

            End If
        Else
            l_str_filtro = griPrincipal.a_str_filtro
        End If

        'Se hace el proceso de seleccion automatica para inc_equipos por el javascript
        If e IsNot Nothing AndAlso TypeOf e Is CommandEventArgs AndAlso CType(e, CommandEventArgs).CommandArgument.ToString.Contains("inc_datosEquipo") Then
            'No hace nada porque este proceso se hace por javascript al seleccionar el libro de equipos
        Else
            If l_str_filtro Is Nothing Then
                Me.imbExportar.OnClientClick = "javascript: window.open('../../forms/general/exportarDatos.aspx?tbl=" & m_str_tabla & "&f=','_blank');return false;" 'Exportar
            Else
                Me.imbExportar.OnClientClick = "javascript: window.open('../../forms/general/exportarDatos.aspx?tbl=" & m_str_tabla & "&f=" & l_str_filtro.Replace("'%", "alt_491").Replace("%'", "alt_492").Replace("'", "alt_39").Replace("+", "%2B") & "' ,'_blank');return false;" 'Exportar
            End If
        End If

        'Condiciono el filtro si el usuario es cliente o proveedor
        If l_str_filtro Is Nothing Then
            If l_bln_esCliente Then
                If l_int_ter > 0 Then
                    If l_str_suc <> "" Then
                        l_str_filtro = " equ_equipo_id_tercero=" & l_int_ter & " and " & l_str_suc & " or doc_documento_ot_id_tercero_cliente=" & l_int_ter & " and " & l_str_suc
                    Else
                        l_str_filtro = " equ_equipo_id_tercero=" & l_int_ter & " or doc_documento_ot_id_tercero_cliente=" & l_int_ter
                    End If
                End If
            ElseIf l_bln_esProveedor Then
                If l_int_ter > 0 Then
                    l_str_filtro = " equ_equipo_id_tercero=" & l_int_ter & " or doc_documento_ot_id_tercero_proveedor=" & l_int_ter
                End If
            End If
        Else
            If l_bln_esCliente Then
                If l_int_ter > 0 Then
                    If l_str_suc <> "" Then
                        l_str_filtro = l_str_filtro & " and (equ_equipo_id_tercero_servicio=" & l_int_ter & "  and " & l_str_suc & " or doc_documento_ot_id_tercero_cliente=" & l_int_ter & ")  and " & l_str_suc
                    Else
                        l_str_filtro = l_str_filtro & " and (equ_equipo_id_tercero_servicio=" & l_int_ter & " or doc_documento_ot_id_tercero_cliente=" & l_int_ter & ")"
                    End If
                End If
            ElseIf l_bln_esProveedor Then
                If l_int_ter > 0 Then
                    l_str_filtro = l_str_filtro & " and (equ_equipo_id_tercero_servicio=" & l_int_ter & " or doc_documento_ot_id_tercero_proveedor=" & l_int_ter & ")"
                End If
            End If
        End If

        If l_str_filtro Is Nothing Then l_str_filtro = ""
        'Si es la seleccion automatica de inc equipos no se hace nada
        If e IsNot Nothing AndAlso TypeOf e Is CommandEventArgs AndAlso CType(e, CommandEventArgs).CommandArgument.ToString.Contains("inc_datosEquipo") Then
            'No hace nada porque este proceso se hace por javascript al seleccionar el libro de equipos
        Else
            'Modifica el filtro y lo pone igual que el de la grilla para asignarle el mismo filtro que tiene ésta
            Me.imbExportar.OnClientClick = "javascript: window.open('../../forms/general/exportarDatos.aspx?tbl=" & m_str_tabla & "&f=" & l_str_filtro.Replace("'%", "alt_491").Replace("%'", "alt_492").Replace("'", "alt_39").Replace("+", "%2B") & "' ,'_blank');return false;" 'Exportar
            Dim l_dtt_lista As DataTable
            '*************************************************************************
            'Para poder mandar a filtrar por condiciones del filtro avanzado se condiciona que se traiga
            'la misma cantidad de datos que la grilla, de lo contrario se cargaria el top(50)
            'esto hace que al cargar la grilla el filtro que la obtuvo sea independiente del que traerá
            '(no tendra ninguno).
            'Posiblemente cuando la grilla trae mas de 50 datos, el popup no abre el filtro con las condiciones
            'previas chequeadas. 
            '*************************************************************************
            CType(Me.Page.Master.FindControl("upp_botones"), UpdatePanel).Update()
            l_dtt_lista = doc_documento_gasto.f_dttdoc_documento_gastos(l_str_filtro, "1", "count(*) as cuenta", f_str_empresaActual("doc_documento.gasto"))
            griPrincipal.s_establecerCantidadTotalRegistros(CType(l_dtt_lista.Rows(0)("cuenta"), Integer))

            Dim l_str_columnas As String = f_str_columnasGrilla("doc_documento.gasto", False, True, False)
            l_dtt_lista = doc_documento_gasto.f_dttdoc_documento_gastos(l_str_filtro, " fechaModificacion DESC ", Aplicacion.f_str_topBusquedas(l_str_filtro, griPrincipal.s_obtenerNumeroRegistros()) & f_str_columnasGrilla("doc_documento.gasto", False, True, False), CStr(IIf(Aplicacion.f_bol_tablaMultiempresa("doc_documento.gasto"), f_str_empresaActual(), "")))
            griPrincipal.a_str_filtro = l_str_filtro
            griPrincipal.s_enlazar(l_dtt_lista, False)

            'Si al aplicar el filtro la grilla sólo trae un registro lo selecciona automáticamente
            If l_dtt_lista.Rows.Count = 1 And Not m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.creando Then
                griPrincipal.a_int_indiceSeleccionado = 0
                s_seleccionarItemGrilla(griPrincipal, New CommandEventArgs("seleccion", l_dtt_lista.Rows(0)("id")))
            Else
                'llena el comentario aclarando cual filtro se utilizo
                s_llenarInformacion()
            End If
        End If
    End Sub

    Private Function f_bln_OcultoDeTabla(ByVal p_str_campo As String, ByVal p_str_nombreCampo As String) As Boolean
        For Each l_str_campo As String In p_str_campo.Split(","c)
            If p_str_nombreCampo = l_str_campo Then Return False
        Next
        Return True
    End Function

    Private Sub s_parametrosURL()
        If Me.Request.QueryString("nuevo") = "1" Then
            'Inicia el proceso de creación de un nuevo registro
            imbNuevo_Click(Nothing, Nothing)
        End If
        If Me.Request.QueryString("id") <> "" Then
            'Establece el valor seleccionado por el Id
            a_int_idRegistroSeleccionado = CType(Request.QueryString("id"), Integer)
            griPrincipal.a_int_valorSeleccionado = CType(Me.Request.QueryString("id"), Integer)
            'Selecciona el primer elemento
            griPrincipal.a_str_filtro = "id=" & Me.Request.QueryString("id")
            griPrincipal.a_int_indiceSeleccionado = 0
            Call s_mostrarTab(m_str_tabla)
        Else
            'Establece un filtro por página
            If Me.Request.QueryString("e") <> "" Then
                'Los documentos de gasto de un equipo
                griPrincipal.a_str_filtro = "id_equipo=" & CInt(Me.Request.QueryString("e")).ToString
            End If
            If Me.Request.QueryString("ec") <> "" Then
                'Los documentos de gasto que generaron un documento de un equipo
                griPrincipal.a_str_filtro = "id_equipo=" & CInt(Me.Request.QueryString("ec")).ToString & " and doc_documento_gasto_doc_estadoTipoDocumento_estadoTipodocumento_codigo <> 'CAN'"
            End If
            If Me.Request.QueryString("est") <> "" Then
                'Los documentos de gasto con un estado determinado
                If griPrincipal.a_str_filtro <> "" Then griPrincipal.a_str_filtro &= " and "
                griPrincipal.a_str_filtro &= "doc_documento_gasto_id_estadoTipodocumento=" & CInt(Me.Request.QueryString("est")).ToString
            End If
            If Me.Request.QueryString("es") = "a" Then
                'Documento de aprobacion
                'Todos los documentos que no son cancelados
                If griPrincipal.a_str_filtro <> "" Then griPrincipal.a_str_filtro &= " and "
                griPrincipal.a_str_filtro &= "doc_documento_gasto_doc_estadoTipoDocumento_estadoTipodocumento_codigo <> 'CAN' AND doc_documento_gasto_doc_estadoTipoDocumento_estadoTipodocumento_codigo <> 'CER'"
            ElseIf Me.Request.QueryString("es") = "c" Then
                'Documento de cierre
                'Todos los documentos creados
                If griPrincipal.a_str_filtro <> "" Then griPrincipal.a_str_filtro &= " and "
                griPrincipal.a_str_filtro &= "doc_documento_gasto_id_estadoTipodocumento =" & CStr(Documento.f_int_estadoDocumento("CER", enu_tipoDocumento.documentoGasto, f_str_empresaActual("doc_estadoTipoDocumento")))
            ElseIf Me.Request.QueryString("es") = "d" Then
                'Documento de cancelacion
                'Todos los documentos creados
                If griPrincipal.a_str_filtro <> "" Then griPrincipal.a_str_filtro &= " and "
                griPrincipal.a_str_filtro &= "doc_documento_gasto_id_estadoTipodocumento =" & CStr(Documento.f_int_estadoDocumento("CAN", enu_tipoDocumento.documentoGasto, f_str_empresaActual("doc_estadoTipoDocumento")))
            End If

            If Me.Request.QueryString("src") <> "" Then
                'Documentos de gasto que generaron un determinado documento
                If griPrincipal.a_str_filtro <> "" Then griPrincipal.a_str_filtro &= " and "
                griPrincipal.a_str_filtro &= "doc_documento_gasto_id_documento=" & CInt(Me.Request.QueryString("src")).ToString
            End If

            If f_bln_filtroURLValido(Me.Request.QueryString("qry")) Then
                'El filtro se pasa como parámetro (solo condiciones simples, ver f_bln_filtroURLValido)
                If griPrincipal.a_str_filtro <> "" Then griPrincipal.a_str_filtro &= " and "
                griPrincipal.a_str_filtro &= Me.Request.QueryString("qry")
            End If

            If Me.Request.QueryString("dalq") <> "" Then
                'Inicia el proceso de creación de un nuevo registro
                imbNuevo_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Protected Sub imbNuevo_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbNuevo.Click
        m_mvw.SetActiveView(CType(m_mvw.FindControl("svw_" & m_str_tabla), View))
        Dim l_obj_formulario As Object = m_mvw.Controls(m_mvw.ActiveViewIndex).FindControl(m_str_tabla)

        CType(l_obj_formulario, formularioASCX).a_bln_atributoObligatorio = False
        Me.a_int_idRegistroSeleccionado = 0
        s_estadoInicial()
        m_obj_formulario.Focus()
        m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.creando

        s_llenarInformacion()
    End Sub

    Public Sub s_llenarInformacion()
        If Me.a_int_idRegistroSeleccionado > 0 Then
            infPrincipal.a_str_tabla = m_str_tabla
            infPrincipal.a_int_id = Me.a_int_idRegistroSeleccionado
            infPrincipal.s_eligeTabla()
        End If
        infPrincipal.a_str_textoHtml = f_str_controlToHtmlPlano(f_tbl_Informacion(), False)
    End Sub

    Public Function f_tbl_Informacion() As Table
        Dim l_tbl_tabla As New Table
        Dim l_tbr_fila As TableRow
        Dim l_tbc_celda As TableCell

        Dim l_lbl_titulo As Label
        Dim l_lbl_texto As Label

        l_tbr_fila = New TableRow
        l_tbc_celda = New TableCell

        If m_obj_documento Is Nothing AndAlso Me.a_int_idRegistroSeleccionado > 0 Then
            m_obj_documento = New doc_documento(Me.a_int_idRegistroSeleccionado, f_int_usuarioActual())
        ElseIf m_obj_documento IsNot Nothing AndAlso m_obj_documento.a_int_id = 0 Then
            m_obj_documento = New doc_documento(Me.a_int_idRegistroSeleccionado, f_int_usuarioActual())
        End If

        If m_obj_documento IsNot Nothing AndAlso m_obj_documento.a_int_id > 0 Then
            With m_obj_documento
                l_tbl_tabla.Controls.Add(Me.f_tr_estadoDocumento(m_obj_documento))

                l_lbl_texto = New Label()
                l_lbl_titulo = New Label()

                l_lbl_texto.CssClass = "lbl_textoInformacion"
                l_lbl_titulo.CssClass = "lbl_etiquetaInformacion"

                l_lbl_titulo.Text = Resources.res_metadata.doc_documento_documento & ": "
                l_lbl_texto.Text = .a_str_documento

                l_tbc_celda.Controls.Add(f_lbl_numeroDoc(Me.a_int_idRegistroSeleccionado, False))
                l_tbc_celda.Controls.Add(New LiteralControl("<br/>"))
                l_tbc_celda.Controls.Add(l_lbl_titulo)
                l_tbc_celda.Controls.Add(New LiteralControl("<br/>"))
                l_tbc_celda.Controls.Add(l_lbl_texto)
                l_tbc_celda.Controls.Add(New LiteralControl("<br/>"))

                Dim l_doc_ot As New doc_documento_ot(Me.a_int_idRegistroSeleccionado, f_int_usuarioActual())
                l_tbc_celda.Controls.Add(Me.f_tbl_linksDoc(Me.a_int_idRegistroSeleccionado, l_doc_ot.a_int_id_equipo))
            End With
        Else
            l_tbc_celda.Style("height") = "100px"
        End If


        l_tbr_fila.Controls.Add(l_tbc_celda)
        l_tbl_tabla.Controls.Add(l_tbr_fila)
        f_tbl_Informacion = l_tbl_tabla
    End Function

    Protected Sub Page_LoadComplete1(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.LoadComplete
        If Not IsPostBack Then
            If Request.QueryString("b") <> "" Then
                If CDbl(Request.QueryString("b")) = 1 Then
                    s_accionBarra("buscar|pop_buscarXatributos")
                End If
            End If
        End If

        If Me.Page.IsPostBack Then
            If Me.Page.Request.Params("__EVENTTARGET").ToString.Contains("lkb_asociar") = True Then
                s_asociar(Me.Page.Request.Params("__EVENTARGUMENT").ToString)
            End If
        End If

    End Sub


    Protected Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
        If f_str_leerPreferencia("samm_disposicionPantalla") <> "" AndAlso f_str_leerPreferencia("samm_disposicionPantalla") <> "1" Then
            Me.MasterPageFile = "~/master/master/mas_grillaFormularioHorizontal.master"
        Else
            Me.MasterPageFile = "~/master/master/mas_grillaFormularioVertical.master"
        End If
    End Sub

    'Estado inicial del formulario con todos los botones deshabilitados excepto los permitidos
    Public Sub s_estadoInicial()
        s_eliminarSerializado()
        griPrincipal.a_int_indiceSeleccionado = -1
        griPrincipal.a_int_valorSeleccionado = 0
        'Deshabilitar los controles del formulario
        If Not IsPostBack Then m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.buscar
        m_obj_formulario.a_int_idRegistroSeleccionado = 0
        'Deshabilitar los Tabs excepto el de buscar y si hay algo seleccionado
        'Deshabilitar tabs para password
        s_mostrarTab(m_str_tabla)
        Tabs.s_inhabilitarLinks()
        imbEliminar.Enabled = False
        barraHerramientas.a_bln_inhabilitarTodos = True
        barraHerramientas.a_str_mostrarBotonBarra = "buscar"
        barraHerramientas.a_int_idDocumento = 0
        barraHerramientas.s_enlazar()
        Me.s_removerSeleccionGrilla(griPrincipal)
    End Sub

    Public Sub s_eliminarSerializado()
        Dim l_str_rutaTemp As String = HttpContext.Current.Server.MapPath("../../archivos/temp/")

        Dim l_str_prefijo As String = Me.Request.RawUrl.Substring(Me.Request.RawUrl.IndexOf("doc_"), Me.Request.RawUrl.IndexOf(".aspx") - Me.Request.RawUrl.IndexOf("doc_"))
        Dim l_str_ruta As String = l_str_rutaTemp & l_str_prefijo & "_" & f_int_usuarioActual() & ".dat"

        If File.Exists(l_str_ruta) Then
            File.Delete(l_str_ruta)
        End If
    End Sub

    Protected Sub s_seleccionarItemGrilla(ByVal sender As Object, ByVal e As System.EventArgs)
        'Actualiza el indice seleccionado por el registro de la grilla
        Me.a_int_idRegistroSeleccionado = CType(CType(e, CommandEventArgs).CommandArgument, Integer)

        If Not IsPostBack And Request.QueryString("nc") = "1" And Not Me.Tabs.FindControl("lnk_inc_comentarios") Is Nothing Then
            s_mostrarTab("inc_comentarios")
        Else
            s_mostrarTab(Right(m_mvw.Views(m_mvw.ActiveViewIndex).ID, m_mvw.Views(m_mvw.ActiveViewIndex).ID.Length - 4))
        End If

        m_obj_documento = New doc_documento(Me.a_int_idRegistroSeleccionado, f_int_usuarioActual)
        s_llenarInformacion()
        'Establece el foco del formulario
        m_obj_formulario.Focus()

        Tabs.s_habilitarLinks(a_int_idRegistroSeleccionado)

        If m_bln_puedeEliminar Then imbEliminar.Enabled = True Else imbEliminar.Enabled = False

        s_bloquearPorEstado(m_obj_formulario, Me.a_int_idRegistroSeleccionado)

        'Establece las herramientas que muestra la barra
        'Rescata el documento que esta actualmente seleccionado
        barraHerramientas.a_int_idDocumento = a_int_idRegistroSeleccionado
        'Esto es la parte que deberia quedar en barraHerramientas.enlazar
        barraHerramientas.a_str_parametrosLink = f_str_parametrosBarra(New doc_documento(Me.a_int_idRegistroSeleccionado, -1), False) & _
            "|reportar,ot=" & a_int_idRegistroSeleccionado & _
            "|planear,d=" & a_int_idRegistroSeleccionado & _
            "|quienpaga,d=" & a_int_idRegistroSeleccionado & _
            "|hojaVida,t=e,correo,d=" & a_int_idRegistroSeleccionado & _
            "|itemDocumento,d=" & a_int_idRegistroSeleccionado & _
            "|archivos,t=arc&tab=" & m_str_tabla & "&id=" & a_int_idRegistroSeleccionado & _
            "|programar,ot=" & a_int_idRegistroSeleccionado & _
            "|crearalquiler,src=" & a_int_idRegistroSeleccionado & _
            "|reporteUnificado,idot=" & a_int_idRegistroSeleccionado & _
            "|comodin,id=" & a_int_idRegistroSeleccionado
        barraHerramientas.a_bln_inhabilitarTodos = False

        Dim l_est_tipoDocSel As New doc_estadoTipoDocumento(m_obj_documento.a_int_id_estadoTipoDocumento, -1)

        Dim l_str_comando As String = ""
        If l_est_tipoDocSel.a_str_estadoTipoDocumento_codigo = "NUE" Or l_est_tipoDocSel.a_str_estadoTipoDocumento_codigo = "CER" Or l_est_tipoDocSel.a_str_estadoTipoDocumento_codigo = "CAN" Or m_obj_formulario.a_bln_puedeEditar() = False Then
            'Oculta todos los botones que no tiene definidos en el documento
            Dim l_dtt_funcionalidadOT As DataTable
            l_dtt_funcionalidadOT = gui_funcionalidad.f_dttgui_funcionalidades("nombreControl='doc_documento_ot' and esmenu=1 and id_tipoFuncionalidad=" & enu_tipoFuncionalidad.tab, "", "id", f_str_empresaActual("gui_funcionalidad"))

            Dim l_dtt_botonesDelDoc As DataTable
            l_dtt_botonesDelDoc = gui_funcionalidad.f_dttgui_funcionalidades("id_funcionalidad=" & l_dtt_funcionalidadOT.Rows(0)("id") & " and id_tipoFuncionalidad=" & enu_tipoFuncionalidad.comando, "", "id,nombreComando", f_str_empresaActual("gui_funcionalidad"))

            'Los botones que él permite modificar que son
            Dim l_str_botonesModificadosEnDoc As String()
            If l_est_tipoDocSel.a_str_estadoTipoDocumento_codigo = "CER" Or l_est_tipoDocSel.a_str_estadoTipoDocumento_codigo = "CAN" Then
                l_str_botonesModificadosEnDoc = New String() {"aprobar", "hojaVida", "archivos", "pop_programacionTecnicos", "buscar", "correo", "parametros", "desmontarEquipo"}
            Else
                l_str_botonesModificadosEnDoc = New String() {"aprobar", "planear", "cerrar", "hojaVida", "archivos", "pop_programacionTecnicos", "buscar", "correo", "parametros", "desmontarEquipo", "reportar", "reporteUnificado"}
            End If

            'Recorremos la tabla de comandos del documento
            'Si el comando no esta en la lista de botones modificados y no empieza por gen se oculta
            For Each l_row As DataRow In l_dtt_botonesDelDoc.Rows
                If Array.IndexOf(l_str_botonesModificadosEnDoc, l_row("nombreComando")) = -1 Then
                    If l_row("nombreComando").ToString.StartsWith("gen") = False Then
                        l_str_comando = l_str_comando & "," & l_row("nombreComando")
                    End If
                End If
            Next
        End If

        Dim l_str_ocultarBotonBarra As String = CStr(IIf(bln_sePuedeAprobar() = False, "aprobar", ""))
        l_str_ocultarBotonBarra = l_str_ocultarBotonBarra & CStr(IIf(l_str_ocultarBotonBarra = "", "", ",")) & CStr(IIf(bln_sePuedeCerrar() = False, "cerrar", ""))

        If l_str_comando <> "" Then
            barraHerramientas.a_str_ocultarBotonBarra = l_str_comando.Substring(1) & IIf(l_str_ocultarBotonBarra = "", "", "," & l_str_ocultarBotonBarra)
        Else
            barraHerramientas.a_str_ocultarBotonBarra = l_str_ocultarBotonBarra
        End If

        barraHerramientas.s_enlazar(True)

        'Establecemos el reporte
        'Obtenemos el reporte a imprimir
        Dim l_int_reporte As Integer = Documento.f_int_obtener_idReporte(Me.a_int_idRegistroSeleccionado, f_int_usuarioActual(), f_str_empresaActual)

        If l_int_reporte > 0 Then
            If f_str_leerPreferencia(enu_preferencias.usarReportesDeSAMM.ToString) <> "" Then
                If f_str_leerPreferencia(enu_preferencias.usarReportesDeSAMM.ToString) = "1" Then
                    'Exporta en PDF con el reporte de SAMM
                    imbImprimir.OnClientClick = "javascript:window.open('../../forms/rep/exportarReporte.aspx?r=" & l_int_reporte & "&acep=1&t=doc_documento_salida&key=rfi&id=" & Me.a_int_idRegistroSeleccionado & "&exportPDF=1','_blank')"
                Else
                    'Exporta en html con el reporte de SAMM
                    imbImprimir.OnClientClick = "javascript: popup_ventanaNuevo('" & m_str_tabla & "','imp',null,null,'&id=" & a_int_idRegistroSeleccionado & "');return false;"
                End If
            Else
                'Exporta en html con el reporte de SAMM
                imbImprimir.OnClientClick = "javascript: popup_ventanaNuevo('" & m_str_tabla & "','imp',null,null,'&id=" & a_int_idRegistroSeleccionado & "');return false;"
            End If
        Else
            'Exporta en html sin reporte de SAMM (viene del Navegador)
            imbImprimir.OnClientClick = "javascript: popup_ventanaNuevo('" & m_str_tabla & "','imp',null,null,'&id=" & a_int_idRegistroSeleccionado & "');return false;"
        End If

        'Actulaliza los botones de imprimir
        CType(Me.Page.Master.FindControl("upp_botones"), UpdatePanel).Update()

        CType(Me.Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
    End Sub

    'Muestra el view que se pasa como parámetro.
    Protected Sub s_mostrarTab(ByVal p_str_nombreControl As String)
        Dim l_mti_metodo As System.Reflection.MethodInfo
        If m_str_tabla <> p_str_nombreControl Then
            Dim l_str_tipoComunicacion As String
            l_str_tipoComunicacion = gen_config.f_dttgen_configes("modulo = 'documentos' and config = 'UsarHilosConversacion'", "eid", "id, config,valor", f_str_empresaActual()).Rows(0)("valor").ToString
            If l_str_tipoComunicacion <> "" And l_str_tipoComunicacion.Contains("False") Then
                p_str_nombreControl = "inc_comentariosAnt"
            End If
        End If

        m_mvw.SetActiveView(CType(m_mvw.FindControl("svw_" & p_str_nombreControl), View))
        Dim l_obj_formulario As Object = m_mvw.Controls(m_mvw.ActiveViewIndex).FindControl(p_str_nombreControl)

        'Activamos el formulario como editable (Como si fuera la primera vez)
        Try
            If m_str_tabla <> p_str_nombreControl Then
                l_mti_metodo = l_obj_formulario.GetType().GetMethod("s_establecerBloqueo")
                l_mti_metodo.Invoke(l_obj_formulario, New Object() {Not Documento.f_bln_puedeEditar(Me.a_int_idRegistroSeleccionado)})
            End If

            'Si no es el principal debe mandar como parámetro el documento (creado)
            l_mti_metodo = l_obj_formulario.GetType().GetMethod("s_enlazar")
            l_mti_metodo.Invoke(l_obj_formulario, New Object() {Me.a_int_idRegistroSeleccionado})

            If Me.IsPostBack And Me.a_int_idRegistroSeleccionado > 0 Then
                s_bloquearPorEstado(m_obj_formulario, Me.a_int_idRegistroSeleccionado)
            End If
        Catch ex As Exception
            Throw New Exception("Error no controlado: " & If(ex.InnerException, ex).Message, If(ex.InnerException, ex))
        End Try
    End Sub

    Protected Sub s_mostrarTab(ByVal sender As Object, ByVal e As System.EventArgs)
        s_mostrarTab(CStr(CType(e, CommandEventArgs).CommandArgument))
    End Sub

    Public Sub s_asociar(ByVal p_str_argumento As String)
        Dim obj_Form As FormularioASPX = CType(Page, FormularioASPX)
        obj_Form.popup.a_str_titulo = f_str_textoDesdeArchivoRecurso("res_etiquetas", CStr(IIf(CInt(p_str_argumento.Split("|"c)(1)) = 0, "asociarDoc", "desasociarDoc")))
        obj_Form.popup.a_str_control = "/doc/pop_asociarDocumento.ascx"

        obj_Form.popup.a_str_parametro = p_str_argumento

        obj_Form.popup.a_bol_mostrarSAMM = True
        obj_Form.popup.a_bol_visible = True
        obj_Form = Nothing
    End Sub

#Region "BARRA DE HERRAMIENTAS"

    Protected Sub imbBuscar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbBuscar.Click
        'El buscar puede estar actuando como cancelar también
        If m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.buscar Then
            'El filtro actual del formulario lo pone en la grilla
            s_enlazarGrilla(sender, New CommandEventArgs("ActualizaGrilla", m_obj_formulario.f_str_obtenerFiltro))

            'Establece el foco del formulario
            m_obj_formulario.Focus()
        Else
            'Deshabilitar los controles del formulario
            m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.buscar
            Me.a_int_idRegistroSeleccionado = 0
            s_llenarInformacion()
        End If

        s_estadoInicial()
    End Sub

    Protected Sub imbDuplicar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbDuplicar.Click
        'Deshabilita los controles del formulario
        m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.duplicar
        'Deshabilitar los Tabs excepto el de buscar
        Me.a_int_idRegistroSeleccionado = 0

        s_estadoInicial()

        'Establece el foco del formulario
        m_obj_formulario.Focus()
        s_llenarInformacion()
        s_eliminarSerializado()
    End Sub

    Protected Sub imbEliminar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbEliminar.Click
        popupInterno.a_str_titulo = Resources.res_controles.eliminar
        popupInterno.a_str_control = ""
        popupInterno.a_bol_mostrarSAMM = True

        popupInterno.a_str_parametro = "eliminar|" & Resources.res_mensajes.confirmarEliminacion & "|" & m_str_tabla & "|" & Me.a_int_idRegistroSeleccionado
        popupInterno.a_bol_visible = True

        CType(Me.Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
    End Sub

    Protected Sub imbGirar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGirar.Click
        Dim l_cok_disposicion As HttpCookie
        If f_bol_formularioHorizontal() Then
            l_cok_disposicion = New HttpCookie("samm_disposicionPantalla", "1")
        Else
            l_cok_disposicion = New HttpCookie("samm_disposicionPantalla", "0")
        End If

        l_cok_disposicion.Expires = Date.Now.AddYears(100)
        Response.Cookies.Add(l_cok_disposicion)

        Response.Redirect(Request.RawUrl)
    End Sub

    'Actualiza el panel de la grilla en la cual ha queda sólo un elemento seleccionado 
    Protected Sub lnk_nuevoDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnk_nuevoDoc.Click
        s_enlazarGrilla(Nothing, Nothing)


        s_seleccionarItemGrilla(Me, New CommandEventArgs("", Me.a_int_idRegistroSeleccionado))
    End Sub

    Protected Sub popupInterno_aceptar(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupInterno.aceptar
        If Not e Is Nothing Then
            'El formulario reestablece el estado inicial
            If CType(e, CommandEventArgs).CommandName = "filtroAvanzado" Then
                m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.buscar
                'Deshabilita los controles del formulario
                s_estadoInicial()
                s_enlazarGrilla(sender, e)
            End If
            'El usuario acepto la confirmacion
            If CType(e, CommandEventArgs).CommandName = "aceptarConfirmar" Then
                'Acciona las opciones de confirmacion (eliminar)
                If CType(e, CommandEventArgs).CommandArgument = "eliminar" Then
                    Dim l_str_resultado As String = ""
                    Dim l_ot As New doc_documento_ot(f_int_usuarioActual())
                    l_ot.a_int_id = Me.a_int_idRegistroSeleccionado
                    l_ot.a_bol_active = False
                    l_str_resultado = l_ot.f_strActivar(Nothing)
                    If l_str_resultado <> "" Then
                        Throw New Exception(l_str_resultado)
                    End If
                    m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.buscar
                    s_enlazarGrilla(Nothing, Nothing)
                    'Deshabilita los controles del formulario
                    s_estadoInicial()

                End If
            End If

            'Si hubo un cambió de estado, reenlaza el actual
            If CType(e, CommandEventArgs).CommandName = "cambioEstado" Then
                s_enlazarGrilla(Nothing, Nothing)
                s_seleccionarItemGrilla(Nothing, e)

                CType(Me.Page.Master.FindControl("upp_detalle"), UpdatePanel).Update()
            End If

        End If
    End Sub

    Protected Sub barraHerramientas_AccionBarra(ByVal sender As Object, ByVal e As System.EventArgs) Handles barraHerramientas.AccionBarra
        s_accionBarra(CStr(CType(e, CommandEventArgs).CommandArgument))
    End Sub


#End Region


    'Este procedimiento reinicia el formulario cuando se ordena la grilla.
    Public Sub s_ordenarGrilla(ByVal sender As Object, ByVal e As EventArgs) Handles griPrincipal.Ordenar
        s_estadoInicial()
    End Sub

    'Este procedimiento reinicia el formulario cuando se selecciona una pagina de la grilla.
    Public Sub s_paginarGrilla(ByVal sender As Object, ByVal e As EventArgs) Handles griPrincipal.Paginar
        s_estadoInicial()
    End Sub

#Region "acciona las herramientas de la barra"
    Private Sub s_accionBarra(ByVal p_str_comando As String)
        Dim l_str_lenguaje As String
        Dim l_rsx_archivoRecursos As System.Resources.ResourceManager

        'Determina el lenguaje del archivo de recursos que abre dependiendo del lenguaje del sitio
        l_str_lenguaje = Me.Request.Url.Segments(Me.Request.Url.Segments.Length - 2).Substring(0, 3)
        l_rsx_archivoRecursos = New System.Resources.ResourceManager("Resources.res_etiquetas_" & l_str_lenguaje, System.Reflection.Assembly.Load("App_GlobalResources"))

        Me.popup.a_str_titulo = l_rsx_archivoRecursos.GetString(p_str_comando.Split("|"c)(1))
        Me.popup.a_str_control = l_str_lenguaje & "/" & p_str_comando.Split("|"c)(1) & ".ascx"
        Me.popup.a_str_parametro = CStr(a_int_idRegistroSeleccionado)

        If p_str_comando.Split("|"c)(1).ToLower = "pop_cambiarestado" Then
            If p_str_comando.Split("|"c)(0) = "aprobar" Then
                Me.popup.a_str_parametro = a_int_idRegistroSeleccionado & "|" & Documento.f_int_estadoDocumento("APR", enu_tipoDocumento.documentoGasto, f_str_empresaActual("doc_estadoTipoDocumento"))
            End If
        End If

        'Implementamos el manejo para la parametrizacion del equipo
        If p_str_comando.Split("|"c)(1).ToLower = "pop_registrarparametros" Then
            Me.popup.a_str_titulo = Resources.res_etiquetas_ort.pop_registrarParametros
            Me.popup.a_str_control = "equ/" & _
                        p_str_comando.Split("|"c)(1) & ".ascx"
            Dim l_ot As New doc_documento_ot(a_int_idRegistroSeleccionado, f_int_usuarioActual)
            Me.popup.a_str_parametro = l_ot.a_int_id_equipo & "|" & a_int_idRegistroSeleccionado
        End If

        If p_str_comando.Split("|"c)(1).ToLower = "pop_overhall" Then
            Dim l_ot As New doc_documento_ot(a_int_idRegistroSeleccionado, f_int_usuarioActual)
            Me.popup.a_str_parametro = l_ot.a_int_id_equipo & "|" & a_int_idRegistroSeleccionado
        End If

        'Llamado al formulario de desmontaje del equipo
        If p_str_comando.Split("|"c)(1).ToLower = "pop_desmontarequipo" Then
            Me.popup.a_str_titulo = f_str_textoDesdeArchivoRecurso("res_etiquetas_equ", "pop_desmontarEquipo")
            Me.popup.a_str_control = "equ/" & _
                        p_str_comando.Split("|"c)(1) & ".ascx"
            Dim l_ot As New doc_documento_ot(a_int_idRegistroSeleccionado, f_int_usuarioActual)
            Me.popup.a_str_parametro = l_ot.a_int_id_equipo & "|" & a_int_idRegistroSeleccionado
        End If

        Me.popup.a_bol_visible = True
    End Sub
#End Region


#End Region

End Class
