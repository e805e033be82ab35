Imports samm_controles
Imports samm_logica
Imports capadatos.samm_datos
Imports System.Web
Imports System.Web.UI.WebControls
Imports samm_controles.controles_generales_tabs
Imports obtetor
Imports reportes
Imports System.Web.UI

Partial Class frm_doc_documento_cotizacion : Inherits FormularioDocumento

#Region "Variables"
    ''' <summary>
    ''' Multiview built again by s_crearViews on every request, with one View per tab the role may
    ''' see, each View's ID being "svw_" plus the name of the control it holds. s_mostrarTab and
    ''' imbNuevo_Click switch the visible tab by activating one of these Views. Because it is
    ''' created in code, it exists only after Page_Init has run on that request.
    ''' </summary>
    Private m_mvw As MultiView                          'Multiview que contentrá los formularios
    ''' <summary>
    ''' Set in s_crearViews only for the permitted row whose control name equals m_str_tabla.
    ''' s_inicializarBotones, s_estadoInicial, s_enlazarGrilla and the click handlers dereference it
    ''' directly, so they depend on that row having been found.
    ''' </summary>
    Private m_obj_formulario As formularioASCX          'Formulario de formulario
    ''' <summary>
    ''' Holds the page file name without its extension, taken from the raw URL in Page_Init. It
    ''' serves as the main form's control ID, the suffix of its View ID ("svw_" plus this value),
    ''' and the table key passed to popups and the export page.
    ''' </summary>
    Private m_str_tabla As String                       'Tabla principal del formulario
    ''' <summary>
    ''' Recomputed from the role's "eliminar" permission on every Load by s_inicializarBotones.
    ''' s_seleccionarItemGrilla reads it before deciding whether the delete button can be enabled
    ''' for the chosen record.
    ''' </summary>
    Private m_bln_puedeEliminar As Boolean              'Indica si se puede eliminar el registro
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' Filter last sent with an "ActualizaGrilla" command. It is kept in ViewState so it survives
    ''' postbacks, and s_enlazarGrilla ANDs it onto an advanced filter whose flag field is True.
    ''' </summary>
    Public Property t_str_filtroFormulario() As String
        Get
            Return CStr(ViewState("t_str_filtroFormulario"))
        End Get
        Set(ByVal value As String)
            ViewState("t_str_filtroFormulario") = value
        End Set
    End Property

    Public Property a_int_idRegistroSeleccionado() As Integer
        Get
            ' CInt of a missing ViewState entry gives 0, so 0 means "no record selected" until a
            ' value is stored; the code tests > 0 to tell a real record from none.
            Return CInt(ViewState("a_int_idRegistroSeleccionado"))
        End Get
        Set(ByVal value As Integer)
            ViewState("a_int_idRegistroSeleccionado") = value
        End Set
    End Property

#End Region

#Region "Eventos"

#Region "Página"

    ''' <summary>
    ''' Runs before ViewState is loaded, so the dynamically built tabs, toolbar and multiview exist
    ''' in time to receive posted data and events. That is why the views are rebuilt here on every
    ''' request and not only on the first one.
    ''' </summary>
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'Se incluyen los js
        If Not IsPostBack Then
            ' The application version is appended as a query string, so the script URL changes
            ' whenever that version does; both includes are registered only on the first request.
            System.Web.UI.ScriptManager.RegisterClientScriptInclude(Page, GetType(Page), "barraHerramientas", "../../js/Interfaz/barraHerramientas.js?" + samm_logica.Aplicacion.f_str_version())
            System.Web.UI.ScriptManager.RegisterClientScriptInclude(Page, GetType(Page), "arbol", "../../js/interfaz/arbol.js?" + samm_logica.Aplicacion.f_str_version())
        End If

        ' Keeps the last path segment before the first dot. For
        ' "/forms/doc/doc_documento_cotizacion.aspx?id=5", splitting on "." gives
        ' "/forms/doc/doc_documento_cotizacion", and its last "/" segment is
        ' "doc_documento_cotizacion". This must run before s_inicializarControles, which uses the
        ' value to find and load the main form.
        m_str_tabla = Request.RawUrl.Split(".")(0).Split("/")(Request.RawUrl.Split(".")(0).Split("/").Length - 1)
        s_inicializarControles()

        ' Gives the inherited popup reference the page's popup control; s_accionBarra and
        ' s_asociar write to the popup through that inherited member.
        popup = popupInterno
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Permissions are not kept between requests, so buttons are enabled or disabled from the
        ' role again on every Load, postbacks included.
        s_inicializarBotones()

        If Not IsPostBack Then
            'Se mira si se está directamente al formulario.
            s_parametrosURL()

            ' Called with no command arguments, so s_enlazarGrilla reuses
            ' griPrincipal.a_str_filtro. s_parametrosURL may just have set that filter from the
            ' id, st or qry query parameters.
            s_enlazarGrilla(sender, Nothing)
            'Se obtiene el parámetro de consulta id
            If Request.QueryString("id") <> "" Then
                ' Selects the record named by the id parameter once the grid is bound. If binding
                ' returned a single row, s_enlazarGrilla has already selected it, and this call
                ' runs the selection again with the same id.
                s_seleccionarItemGrilla(Me, New System.Web.UI.WebControls.CommandEventArgs("", Request.QueryString("id")))
            End If
        End If
    End Sub

    Protected Sub barraHerramientas_AccionBarra(ByVal sender As Object, ByVal e As System.EventArgs) Handles barraHerramientas.AccionBarra
        ' The toolbar's command argument is pipe-separated, and s_accionBarra uses only its second
        ' field as the name of the control to show.
        s_accionBarra(CType(e, System.Web.UI.WebControls.CommandEventArgs).CommandArgument)
    End Sub

    Protected Sub imbBuscar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbBuscar.Click

        ' In list mode the form's own filter is sent with the "ActualizaGrilla" command, so
        ' s_enlazarGrilla also stores it in t_str_filtroFormulario. In any other mode the click
        ' only returns the form to list mode and clears the selected record, without querying the
        ' grid.
        If m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.lista Then
            s_enlazarGrilla(sender, New System.Web.UI.WebControls.CommandEventArgs("ActualizaGrilla", m_obj_formulario.f_str_obtenerFiltro))
            m_obj_formulario.Focus()
        Else
            m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.lista
            a_int_idRegistroSeleccionado = 0
            s_llenarInformacion()
        End If

        ' In both branches the grid selection, the tab links and the toolbar are then reset to
        ' their no-record state.
        s_estadoInicial()
    End Sub

    Protected Sub imbNuevo_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbNuevo.Click
        ' Activates the main form's View directly by its "svw_" ID instead of going through
        ' s_mostrarTab, so no tab binding or locking runs here.
        m_mvw.SetActiveView(m_mvw.FindControl("svw_" & m_str_tabla))
        Dim obj_formulario As Object = m_mvw.Controls(m_mvw.ActiveViewIndex).FindControl(m_str_tabla)
        CType(obj_formulario, formularioASCX).a_bln_atributoObligatorio = False
        a_int_idRegistroSeleccionado = 0
        ' On the first request s_estadoInicial forces the form to list mode, as when
        ' s_parametrosURL calls this handler for nuevo=1. Setting the nuevo state after this call
        ' keeps that reset from cancelling it.
        s_estadoInicial()
        m_obj_formulario.Focus()
        m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
        s_llenarInformacion()
    End Sub

    Protected Sub imbEliminar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbEliminar.Click
        popupInterno.a_str_titulo = Resources.res_controles.eliminar
        popupInterno.a_str_control = ""
        popupInterno.a_bol_mostrarSAMM = True
        ' Pipe-separated parameter "eliminar|message|table|id", which carries the id of the record
        ' currently selected. popup_aceptar handles the confirmation when it arrives as an
        ' "aceptarConfirmar" command whose argument is "eliminar".
        popupInterno.a_str_parametro = "eliminar|" & Resources.res_mensajes.confirmarEliminacion & "|" & m_str_tabla & "|" & a_int_idRegistroSeleccionado
        popupInterno.a_bol_visible = True

        ' The popup sits in the master page's toolbar update panel, so that panel must be
        ' refreshed for the popup to appear after a partial postback.
        CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()
    End Sub

    Protected Sub imbGirar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGirar.Click
        Dim ck_disposicionPantalla As HttpCookie

        ' Page_PreInit picks the vertical master for "1" and the horizontal one for any other
        ' non-empty value. Writing "1" while the form is horizontal, and "0" otherwise, therefore
        ' switches the layout on the next request.
        If web.f_bol_formularioHorizontal Then
            ck_disposicionPantalla = New HttpCookie("samm_disposicionPantalla", "1")
        Else
            ck_disposicionPantalla = New HttpCookie("samm_disposicionPantalla", "0")
        End If
        ck_disposicionPantalla.Expires = Date.Now.AddYears(100)
        Response.Cookies.Add(ck_disposicionPantalla)
        ' Redirects to the same URL so that a fresh request runs Page_PreInit, the only stage at
        ' which MasterPageFile may still be changed.
        Response.Redirect(Request.RawUrl)
    End Sub

    Protected Sub Page_LoadComplete1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LoadComplete

        'Se verifica que no se hizo click en los controles que generan postback 
        If Page.IsPostBack Then
            'Se recupera el valor del comando que hizo el llamado
            Dim str_comando As String = Page.Request.Params("__EVENTTARGET").ToString()
            ' Links whose ID contains "lkb_asociar" post back through the raw __EVENTTARGET field
            ' and not through a server event. Their __EVENTARGUMENT is passed unchanged to
            ' s_asociar, which expects a pipe-separated value with an integer in its second field.
            If str_comando.Contains("lkb_asociar") Then
                'Se recupera el idcorreo del evento onclick
                Dim str_argumento As String = Page.Request.Params("__EVENTARGUMENT").ToString()
                s_asociar(str_argumento)
            End If
        End If

    End Sub

    Protected Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
        ' An empty preference, or "1", selects the vertical master; s_crearViews applies the same
        ' rule to choose between the formsH and formsV versions of the main form.
        If web.f_str_leerPreferencia("samm_disposicionPantalla") <> "" AndAlso web.f_str_leerPreferencia("samm_disposicionPantalla") <> "1" Then
            Me.MasterPageFile = "~/master/master/mas_grillaFormularioHorizontal.master"
        Else
            Me.MasterPageFile = "~/master/master/mas_grillaFormularioVertical.master"
        End If
    End Sub

#End Region

#Region "Bloque central"

    Protected Sub s_mostrarTab(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Tab links raise this handler with the tab's control name as the command argument; the
        ' call forwards it to the overload that activates the View and binds its control.
        s_mostrarTab(CType(e, System.Web.UI.WebControls.CommandEventArgs).CommandArgument)
    End Sub

    Protected Sub s_seleccionarItemGrilla(ByVal sender As Object, ByVal e As System.EventArgs)
        'Mostrar información del registro de la grilla

        'Llena el id del documento con el valor de la grilla
        a_int_idRegistroSeleccionado = CInt(CType(e, System.Web.UI.WebControls.CommandEventArgs).CommandArgument)
        'Sólo el administrador se quiere mostrar el tab comentarios cuando ingresa por medio de un link.
        'Cortar el nombre del tab
        If Not Me.IsPostBack And Request.QueryString("nc") = "1" And Not Me.Tabs.FindControl("lnk_inc_comentarios") Is Nothing Then
            ' Goes straight to the comments tab only on a first request with nc=1, and only when
            ' the role can see that tab's link.
            s_mostrarTab("inc_comentarios")
        Else
            ' Otherwise the tab already shown is re-bound for the new record. Its name is the View
            ' ID minus the four-character "svw_" prefix, so "svw_inc_comentarios" (19 characters)
            ' yields its rightmost 15 characters, "inc_comentarios".
            s_mostrarTab(Right(m_mvw.Views(m_mvw.ActiveViewIndex).ID, m_mvw.Views(m_mvw.ActiveViewIndex).ID.Length - 4))
        End If

        ' The document is reloaded before s_llenarInformacion, because f_tbl_Informacion and
        ' f_tbl_InformacionMovil build the side panels from m_obj_documento.
        m_obj_documento = New doc_documento(a_int_idRegistroSeleccionado, web.f_int_usuarioActual)
        s_llenarInformacion()

        Me.m_obj_formulario.Focus()

        'Se inhabilitan los links
        Me.Tabs.s_habilitarLinks(a_int_idRegistroSeleccionado)

        If m_bln_puedeEliminar Then
            ' Delete stays off for records that Aplicacion.f_bln_registroPorDefecto reports as
            ' default ones. A Nothing uid is passed on as an empty string.
            Me.imbEliminar.Enabled = Not Aplicacion.f_bln_registroPorDefecto(IIf(m_obj_formulario.a_str_uid Is Nothing, "", m_obj_formulario.a_str_uid))
        Else
            Me.imbEliminar.Enabled = False
        End If

        s_bloquearPorEstado(m_obj_formulario, a_int_idRegistroSeleccionado)

        Me.barraHerramientas.a_int_idDocumento = a_int_idRegistroSeleccionado
        ' Builds a pipe-separated list of "name,query" entries for the toolbar links. With id 42
        ' the appended part reads
        ' "|itemDocumento,d=42|archivos,t=arc&tab=doc_documento_cotizacion&id=42|crearalquiler,src=42|atributosDocumento,id_documento=42".
        Me.barraHerramientas.a_str_parametrosLink = f_str_parametrosBarra(New doc_documento(a_int_idRegistroSeleccionado, -1), False) &
                                               "|itemDocumento,d=" & a_int_idRegistroSeleccionado &
                                               "|archivos,t=arc&tab=" & m_str_tabla & "&id=" & a_int_idRegistroSeleccionado &
                                               "|crearalquiler,src=" & a_int_idRegistroSeleccionado &
                                               "|atributosDocumento,id_documento=" & a_int_idRegistroSeleccionado

        ' s_estadoInicial disables every toolbar button, so selecting a record must turn them back
        ' on before s_enlazar(True) renders the toolbar.
        Me.barraHerramientas.a_bln_inhabilitarTodos = False

        'Se inhabilita el botón de cierre.
        Me.barraHerramientas.a_str_ocultarBotonBarra = IIf(Not bln_sePuedeCerrar(), "aprobar", "")

        ' The print button opens the PDF export directly only when a report exists and the
        ' pdf_reportes preference is exactly "1". With no preference, any other value, or a report
        ' id of 0, it opens the 'imp' popup for the selected record.
        Dim int_idReporte As Integer = Documento.f_int_obtener_idReporte(Me.a_int_idRegistroSeleccionado, web.f_int_usuarioActual(), web.f_str_empresaActual())
        If int_idReporte > 0 Then

            If web.f_str_leerPreferencia([Enum].GetName(GetType(enu_preferencias), enu_preferencias.pdf_reportes)) <> "" Then
                If web.f_str_leerPreferencia([Enum].GetName(GetType(enu_preferencias), enu_preferencias.pdf_reportes)) = "1" Then
                    imbImprimir.OnClientClick = "javascript:window.open('../../forms/rep/exportarReporte.aspx?r=" & int_idReporte & "&acep=1&t=doc_documento_salida&key=rfi&id=" & a_int_idRegistroSeleccionado & "&exportPDF=1','_blank')"
                Else
                    imbImprimir.OnClientClick = "javascript: popup_ventanaNuevo('" & m_str_tabla & "','imp',null,null,'&id=" & a_int_idRegistroSeleccionado & "');return false;"
                End If
            Else
                imbImprimir.OnClientClick = "javascript: popup_ventanaNuevo('" & m_str_tabla & "','imp',null,null,'&id=" & a_int_idRegistroSeleccionado & "');return false;"
            End If
        Else
            imbImprimir.OnClientClick = "javascript: popup_ventanaNuevo('" & m_str_tabla & "','imp',null,null,'&id=" & a_int_idRegistroSeleccionado & "');return false;"
        End If

        ' Binds the toolbar only after the document id, link parameters and hidden buttons have
        ' been set, since it renders from those properties.
        Me.barraHerramientas.s_enlazar(True)

        'se actualizan los botones
        CType(Page.Master.FindControl("upp_botones"), UpdatePanel).Update()
        ' The buttons and the toolbar live in separate update panels of the master page, so both
        ' must be refreshed after a partial postback.
        CType(Page.Master.FindControl("upp_barra"), UpdatePanel).Update()

        'Obtener el reporte relacionado.
        Dim idReporte As Integer = reportes.samm_logica.RFI.f_int_idReporteXRDL("formatos/Cotizacion", web.f_str_empresaActual("rep_reporte"))

        'Armar el link relacionado.
        If barraHerramientas.FindControl("imb_firmar") IsNot Nothing AndAlso _
           CType(barraHerramientas.FindControl("imb_firmar"), controles.BotonImagen).Enabled Then
            ' The signing buttons are redirected only when imb_firmar exists and is enabled. Both
            ' the link and the image button open the 'firma' popup with
            ' "r=report|id=record|acep=1", where the report is the one f_int_idReporteXRDL returns
            ' for "formatos/Cotizacion".
            CType(Me.barraHerramientas.FindControl("lnk_firmar"), LinkButton).OnClientClick = _
                "javascript: popup_ventanaNuevo('doc_documento_cotizacion','firma',null,null,'&qry=r=" & idReporte & "|id=" & Me.a_int_idRegistroSeleccionado & "|acep=1');return false;"
            CType(Me.barraHerramientas.FindControl("imb_firmar"), controles.BotonImagen).OnClientClick = _
                                            "javascript: popup_ventanaNuevo('doc_documento_cotizacion','firma',null,null,'&qry=r=" & idReporte & "|id=" & Me.a_int_idRegistroSeleccionado & "|acep=1');return false;"
        End If
    End Sub

    Public Sub s_ordenarGrilla(ByVal sender As Object, ByVal e As System.EventArgs) Handles griPrincipal.Ordenar
        ' Sorting changes which rows are shown, so the selection, the tab links and the toolbar go
        ' back to their no-record state.
        s_estadoInicial()
    End Sub

    Public Sub s_paginarGrilla(ByVal sender As Object, ByVal e As System.EventArgs) Handles griPrincipal.Paginar
        ' Paging does the same reset, since the selected row may no longer be on the page being
        ' shown.
        s_estadoInicial()
    End Sub

#End Region

#End Region

#Region "Metodos"

#Region "bloque de botones"

    Public Sub s_inicializarBotones()
        Dim obj_seguridad As New Seguridad

        ' Loads the permissions of the current role; every later f_bln_tienePermiso call checks
        ' one action against this page.
        obj_seguridad.s_setPermisos(CInt(web.f_str_rolActual()))

        ' The page key is the last segment of Request.Path, which has no query string, cut before
        ' ".aspx": "/forms/doc/doc_documento_cotizacion.aspx" gives "doc_documento_cotizacion".
        m_bln_puedeEliminar = obj_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "eliminar")

        Me.imbImprimir.Enabled = obj_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "imprimir")
        Me.imbExportar.Enabled = obj_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "exportar")
        Me.imbBuscar.Enabled = obj_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "buscar")
        ' The main form learns from the button whether searching is allowed, so both follow the
        ' same permission.
        m_obj_formulario.a_bln_puedeBuscar = Me.imbBuscar.Enabled

        ' The generic print popup is set only on the first request. On postbacks the current
        ' OnClientClick is kept, which s_seleccionarItemGrilla may have pointed at the selected
        ' record.
        Me.imbImprimir.OnClientClick = IIf(Not IsPostBack, "javascript: popup_ventanaNuevo('" & m_str_tabla & "','imp');return false;", Me.imbImprimir.OnClientClick)

        ' A company that is not a leaf cannot create quotes when their table is multi-company. In
        ' that branch imbCompartir is left as it already was instead of being checked against the
        ' role.
        If web.f_bln_empresaActualEsHoja() Then
            Me.imbNuevo.Enabled = obj_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "crear")
            Me.imbCompartir.Enabled = obj_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "compartir")
        Else
            If samm_logica.Aplicacion.f_bol_tablaMultiempresa("doc_documento.cotizacion") Then
                'Si la empresa no es hoja, se inhabilita el botón de crear carta, independiente de que el usuario tenga el permiso
                Me.imbNuevo.Enabled = False
            Else
                Me.imbNuevo.Enabled = obj_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "crear")
                Me.imbCompartir.Enabled = obj_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "compartir")
            End If
        End If

        'Si se llego por el link de origen de la orden de servicio
        If Me.imbNuevo.Enabled And Me.Request.QueryString("src") = "" Then
            ' When the page was not opened from a source document (no src parameter), creation is
            ' further limited by the document flow, checked against an empty doc_documento(-1).
            ' With src, s_estableceGenerarDeOtroDoc checks the source document instead.
            Me.imbNuevo.Enabled = Documento.f_bln_puedeCrear(New doc_documento(-1), m_enu_tipoDocumento, web.f_str_empresaActual("doc_flujoDocumento"))
        End If

        Me.imbDuplicar.ToolTip = web.f_str_textoDesdeArchivoRecurso("res_controles", "duplicar")
        Me.imbDuplicar.Enabled = obj_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "duplicar")
        ' Copied after the document flow check, so the form's create flag matches the final state
        ' of imbNuevo.
        m_obj_formulario.a_bln_puedeCrear = imbNuevo.Enabled

        Me.imbCompartir.OnClientClick = "javascript: popup_ventanaNuevo('" & m_str_tabla & "','com');return false;"

        ' Editing has no toolbar button; the permission goes straight to the main form.
        m_obj_formulario.a_bln_puedeEditar = obj_seguridad.f_bln_tienePermiso(Split(Me.Request.Path.Split("/")(Me.Request.Path.Split("/").Length - 1), ".aspx")(0), "editar")

        ' The icon shows the layout the button switches to, so a horizontal form shows the
        ' vertical icon.
        If web.f_bol_formularioHorizontal Then
            imbGirar.ImageUrl = "~/images/botones/girarV.gif"
        Else
            imbGirar.ImageUrl = "~/images/botones/girarH.gif"
        End If

        ' The help page receives the file name without its query string;
        ' ".../doc_documento_cotizacion.aspx?id=5" gives "doc_documento_cotizacion.aspx".
        imbAyuda.OnClientClick = "window.open('" & web.f_str_sitioWeb() & "/ayuda/indice/ayuda.aspx?frm=" & Me.Request.RawUrl.Split("/")(Me.Request.RawUrl.Split("/").Length - 1).Split("?")(0) & " ','_blank','');return false;"
        Me.imbColumnas.OnClientClick = "javascript: popup_ventanaNuevo('" & m_str_tabla & "','col');return false;"

        ' Registers the client function s_actualizarXNuevoDoc on every Load, so it stays available
        ' after partial postbacks.
        s_scriptPostBackNuevoDoc()
    End Sub

#End Region

#Region "Bloque Central"

    Public Sub s_inicializarControles()
        ' Must come first: it creates m_mvw and sets m_obj_formulario, which the following steps
        ' and every handler use.
        s_crearViews()

        'Se llena la información inicial del formulario
        s_llenarInformacion()

        'Se adicionan los view al multiview
        Me.Master.FindControl("form1").FindControl("cph_general").Controls.Add(m_mvw)

        ' The multiview is placed in the master's cph_general placeholder before the tabs and the
        ' toolbar are bound. The toolbar is bound disabled here and enabled later, once a record
        ' is selected.
        Me.Tabs.s_enlazar()

        Me.barraHerramientas.s_enlazar(False)

        If Not IsPostBack Then
            ' Only the first request is reset to its initial state. Postbacks keep the state
            ' restored from ViewState.
            s_estadoInicial()
        End If
    End Sub

    ''' <summary>
    ''' The information tables are rendered to HTML text and handed to the two panels, which display
    ''' the markup and not the controls. Both panels always receive the current table and id, even
    ''' when no record is selected.
    ''' </summary>
    Public Sub s_llenarInformacion()
        'Se llena el objeto informacion principal
        infPrincipal.a_str_textoHtml = web.f_str_controlToHtmlPlano(f_tbl_Informacion, False)
        infPrincipal.a_str_tabla = m_str_tabla
        infPrincipal.a_int_id = a_int_idRegistroSeleccionado
        infPrincipal.s_eligeTabla()

        'Se llena el objeto informacionMovil
        If a_int_idRegistroSeleccionado > 0 Then
            ' The mobile panel gets content only for a real record (id > 0). Otherwise its text is
            ' cleared so it does not keep a previous record's details.
            InformacionMovil.a_str_textoHtml = web.f_str_controlToHtmlPlano(f_tbl_InformacionMovil, False)
            InformacionMovil.a_str_tabla = m_str_tabla
            InformacionMovil.a_int_id = a_int_idRegistroSeleccionado
            InformacionMovil.s_eligeTabla()
        Else
            InformacionMovil.a_str_textoHtml = ""
            InformacionMovil.a_str_tabla = m_str_tabla
            InformacionMovil.a_int_id = a_int_idRegistroSeleccionado
            InformacionMovil.s_eligeTabla()
        End If
    End Sub

    ''' <summary>
    ''' Compact two-row version of the information panel. Row one holds the state cells, the
    ''' document number and the document label; row two holds the f_lbl_trm table and the
    ''' association links.
    ''' </summary>
    Public Function f_tbl_InformacionMovil() As Table
        Dim tbl_informacion As New Table
        Dim tr_fila As New TableRow
        Dim td_celda As New TableCell
        Dim lbl_titulo As Label
        Dim lbl_documento As Label
        Dim lbl_trm As Label

        'Si aun no existe el documento, se crea
        If m_obj_documento Is Nothing AndAlso a_int_idRegistroSeleccionado > 0 Then
            m_obj_documento = New doc_documento(a_int_idRegistroSeleccionado, web.f_int_usuarioActual)
        ElseIf m_obj_documento IsNot Nothing AndAlso m_obj_documento.a_int_id = 0 Then
            m_obj_documento = New doc_documento(a_int_idRegistroSeleccionado, web.f_int_usuarioActual)
        End If


        ' Only a loaded document (id > 0) produces content. Otherwise the table holds one empty
        ' row.
        If m_obj_documento IsNot Nothing AndAlso m_obj_documento.a_int_id > 0 Then
            With m_obj_documento
                tr_fila.Controls.Add(f_tr_estadoDocumentoMovil(m_obj_documento))

                lbl_documento = New Label
                lbl_titulo = New Label
                lbl_trm = New Label

                'Se le asigna el css
                lbl_documento.CssClass = "lbl_textoInformacion"
                lbl_titulo.CssClass = "lbl_etiquetaInformacion"
                lbl_trm.CssClass = "lbl_etiquetaInformacion"

                'Se llenan los controles
                lbl_titulo.Text = Resources.res_metadata.doc_documento_documento & ": "
                lbl_trm.Text = Resources.res_metadata.doc_documento_trm & ": "

                td_celda = New TableCell

                lbl_documento.Text = .a_str_documento
                td_celda.Controls.Add(f_lbl_numeroDoc(a_int_idRegistroSeleccionado, False))
                tr_fila.Controls.Add(td_celda)

                td_celda = New TableCell
                td_celda.Controls.Add(lbl_titulo)
                td_celda.Controls.Add(New LiteralControl("<br/>"))
                td_celda.Controls.Add(lbl_documento)
                tr_fila.Controls.Add(td_celda)

                ' The first row is added here; tr_fila is then replaced, and the second row is
                ' appended by the shared Add after the If block.
                tbl_informacion.Controls.Add(tr_fila)

                tr_fila = New TableRow
                td_celda = New TableCell
                td_celda.Controls.Add(f_lbl_trm(a_int_idRegistroSeleccionado, False))
                tr_fila.Controls.Add(td_celda)

                td_celda = New TableCell

                'Link de asociación
                td_celda.Controls.Add(New LiteralControl("<br/>"))
                'agregar el tbl.
                td_celda.Controls.Add(f_tbl_linksDoc(a_int_idRegistroSeleccionado))

                tr_fila.Controls.Add(td_celda)
            End With

        Else
            td_celda.Style.Item("height") = "100px"
        End If
        tbl_informacion.Controls.Add(tr_fila)

        Return tbl_informacion

    End Function
    ''' <summary>
    ''' Single-column version of the information panel. A state row comes from f_tr_estadoDocumento,
    ''' then one cell stacks the number, the document label, the f_lbl_trm table and the links,
    ''' separated by line breaks.
    ''' </summary>
    Public Function f_tbl_Informacion() As Table
        Dim tbl_informacion As New Table
        Dim tr_fila As New TableRow
        Dim td_celda As New TableCell
        Dim lbl_titulo As Label
        Dim lbl_documento As Label
        Dim lbl_trm As Label

        'Si aun no existe el documento, se crea
        If m_obj_documento Is Nothing AndAlso a_int_idRegistroSeleccionado > 0 Then
            m_obj_documento = New doc_documento(a_int_idRegistroSeleccionado, web.f_int_usuarioActual)
        ElseIf m_obj_documento IsNot Nothing AndAlso m_obj_documento.a_int_id = 0 Then
            m_obj_documento = New doc_documento(a_int_idRegistroSeleccionado, web.f_int_usuarioActual)
        End If

        If m_obj_documento IsNot Nothing AndAlso m_obj_documento.a_int_id > 0 Then
            With m_obj_documento
                'Se pone la informacion inicial del documento
                tbl_informacion.Controls.Add(f_tr_estadoDocumento(m_obj_documento))

                lbl_documento = New Label
                lbl_titulo = New Label
                lbl_trm = New Label

                'Se le asigna el css
                lbl_documento.CssClass = "lbl_textoInformacion"
                lbl_titulo.CssClass = "lbl_etiquetaInformacion"
                lbl_trm.CssClass = "lbl_etiquetaInformacion"

                'Se llenan los controles
                lbl_titulo.Text = Resources.res_metadata.doc_documento_documento & ": "
                lbl_trm.Text = Resources.res_metadata.doc_documento_trm & ": "
                lbl_documento.Text = .a_str_documento
                td_celda.Controls.Add(f_lbl_numeroDoc(a_int_idRegistroSeleccionado, False))
                td_celda.Controls.Add(New LiteralControl("<br/>"))
                td_celda.Controls.Add(lbl_titulo)
                td_celda.Controls.Add(New LiteralControl("<br/>"))
                td_celda.Controls.Add(lbl_documento)
                td_celda.Controls.Add(New LiteralControl("<br/>"))
                td_celda.Controls.Add(f_lbl_trm(a_int_idRegistroSeleccionado, False))
                td_celda.Controls.Add(New LiteralControl("<br/>"))

                'Link de asociación
                'agregar el tbl.
                td_celda.Controls.Add(f_tbl_linksDoc(a_int_idRegistroSeleccionado))

            End With

        Else
            ' With no document the panel keeps an empty cell 100 pixels tall.
            td_celda.Style.Item("height") = "100px"
        End If
        tr_fila.Controls.Add(td_celda)
        tbl_informacion.Controls.Add(tr_fila)

        Return tbl_informacion
    End Function

    ''' <summary>
    ''' Despite its name, this returns a Table, and it reads m_obj_documento, not p_int_id. It must
    ''' only be called while m_obj_documento is loaded, which both callers ensure through their id
    ''' &gt; 0 check.
    ''' </summary>
    Public Function f_lbl_trm(ByVal p_int_id As Integer, ByVal p_bln_link As Boolean) As Table
        Dim tbl_informacion As New Table
        Dim tr_fila As New TableRow
        Dim td_celda As New TableCell
        Dim obj_documentoCotizacion As doc_documento_cotizacion

        obj_documentoCotizacion = New doc_documento_cotizacion(m_obj_documento.a_int_id, web.f_int_usuarioActual)

        ' A value of 0 produces an empty row, so nothing about this field is shown.
        If m_obj_documento.a_dbl_trm <> 0 Then

            td_celda.Controls.Add(New LiteralControl("<span class='lbl_etiquetaInformacion'>"))
            td_celda.Controls.Add(New LiteralControl(Resources.res_metadata.doc_documento_trm & ": "))
            td_celda.Controls.Add(New LiteralControl("</span>"))
            td_celda.Controls.Add(New LiteralControl("</br>"))
            td_celda.Controls.Add(New LiteralControl("<span class='lbl_docResaltado'>"))
            ' The Double is turned into text by implicit conversion, so its decimal separator
            ' follows the request's current culture.
            td_celda.Controls.Add(New LiteralControl(m_obj_documento.a_dbl_trm))
            td_celda.Controls.Add(New LiteralControl("</span>"))
            td_celda.Controls.Add(New LiteralControl("</br>"))

            tr_fila.Controls.Add(td_celda)
        End If

        tbl_informacion.Controls.Add(tr_fila)

        Return tbl_informacion
    End Function

    Protected Sub s_mostrarTab(ByVal p_str_nombreControl As String)
        Dim dtt_configuracion As Data.DataTable
        Dim obj_metodo As Reflection.MethodInfo
        Dim obj_controlHijo As Object
        Dim str_tipoComunicacion As String

        'Revisa si el administrador quiere usar conversación o llamadas
        If m_str_tabla <> p_str_nombreControl Then
            dtt_configuracion = gen_config.f_dttgen_configes("modulo = 'documentos' and config = 'UsarHilosConversacion'", "eid", "id, config,valor", web.f_str_empresaActual)
            str_tipoComunicacion = dtt_configuracion.Rows(0).Item("valor").ToString

            If str_tipoComunicacion <> "" And str_tipoComunicacion.Contains("False") Then
                p_str_nombreControl = "inc_comentariosAnt"
            End If
        End If


        ' The View is found by the "svw_" prefix and the control inside it by the bare name,
        ' matching the IDs set in s_crearViews.
        m_mvw.SetActiveView(m_mvw.FindControl("svw_" & p_str_nombreControl))
        obj_controlHijo = m_mvw.Controls(m_mvw.ActiveViewIndex).FindControl(p_str_nombreControl)

        Try
            If m_str_tabla <> p_str_nombreControl Then
                ' Tab controls are reached through reflection and must expose public
                ' s_establecerBloqueo(Boolean) and s_enlazar(Integer). Tabs are locked when
                ' Documento.f_bln_puedeEditar is False for the record; the main form skips this
                ' step.
                obj_metodo = obj_controlHijo.GetType().GetMethod("s_establecerBloqueo")
                obj_metodo.Invoke(obj_controlHijo, New Object() {Not Documento.f_bln_puedeEditar(a_int_idRegistroSeleccionado)})
            End If

            obj_metodo = obj_controlHijo.GetType().GetMethod("s_enlazar")
            obj_metodo.Invoke(obj_controlHijo, New Object() {a_int_idRegistroSeleccionado})

            ' On postbacks with a real record, state-based locking runs after s_enlazar, so
            ' binding cannot leave editable a form the document's state should lock.
            If IsPostBack And a_int_idRegistroSeleccionado > 0 Then
                s_bloquearPorEstado(m_obj_formulario, a_int_idRegistroSeleccionado)
            End If
        Catch ex As Exception
            ' Exceptions from Invoke arrive wrapped, so the inner exception is used when present.
            ' Its message and the exception itself are carried into the new error.
            Throw New Exception("Error no controlado: " & If(ex.InnerException, ex).Message, If(ex.InnerException, ex))
        End Try
    End Sub

    ''' <summary>
    ''' Crea los views que pueden mostrarse en el multiview
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub s_crearViews()
        Dim int_cantidadViews As Integer
        Dim dtt_funcionalidadesFormulario As Data.DataTable
        Dim img_imagen As Image
        Dim int_idFuncionalidad As Integer
        Dim ctr_control As Control
        Dim str_nombreControl As String
        Dim vw_view As View
        Dim tbl_tabla As Table
        Dim tcl_celda As TableCell
        Dim tr_fila As TableRow
        Dim str_config As String

        int_cantidadViews = 0
        ' Looks up the tab functionality registered for this page's control name. If none exists,
        ' no multiview is created and both m_mvw and m_obj_formulario stay unset.
        dtt_funcionalidadesFormulario = gui_funcionalidad.f_dttgui_funcionalidades("id_tipofuncionalidad=" & enu_tipoFuncionalidad.tab & " and nombreControl='" & m_str_tabla & "'", "", "", "")

        If dtt_funcionalidadesFormulario.Rows.Count > 0 Then
            int_idFuncionalidad = CInt(dtt_funcionalidadesFormulario.Rows(0)("id"))
            ' The table is replaced by the tabs the role may see. Its row order becomes the View
            ' order, and the first row is active until s_estadoInicial shows the main form.
            dtt_funcionalidadesFormulario = New Seguridad().f_dtt_permisosTAB(CInt(web.f_str_rolActual()), int_idFuncionalidad)

            'Se crea el multiview
            m_mvw = New MultiView

            'Se crea el view para el formulario principal 
            For Each dtr_funcionalidad As Data.DataRow In dtt_funcionalidadesFormulario.Rows
                vw_view = New View

                vw_view.ID = "svw_" & dtr_funcionalidad("nombreControl")

                '----------------------
                tbl_tabla = New Table
                tbl_tabla.CellPadding = 0
                tbl_tabla.CellSpacing = 0
                ' Each View wraps its control in a full-width table: a content row whose cell
                ' spans 3 columns, then a footer row with an 8-pixel image cell at each end.
                tbl_tabla.Width = New Unit(100, UnitType.Percentage)
                '----------------------

                '----------------------
                tr_fila = New TableRow
                tcl_celda = New TableCell
                tcl_celda.ColumnSpan = 3
                tcl_celda.CssClass = "tbl_marcoFormulario"

                If dtr_funcionalidad("nombreControl") <> m_str_tabla Then
                    str_nombreControl = dtr_funcionalidad("nombreControl")

                    ' Si el administrador o el usuario(cliente) activo llamadas.
                    If str_nombreControl = "inc_comentarios" Then
                        ' With the conversation setting containing "False", the comments tab loads
                        ' inc_comentariosAnt and its View ID changes to match, so s_mostrarTab's
                        ' redirect finds it.
                        str_config = gen_config.f_dttgen_configes("modulo = 'documentos' and config = 'UsarHilosConversacion'", "eid", "id, config,valor", web.f_str_empresaActual).Rows(0).Item("valor").ToString

                        If str_config <> "" And str_config.Contains("False") Then
                            str_nombreControl = "inc_comentariosAnt"
                            vw_view.ID = "svw_inc_comentariosAnt"
                        End If
                    End If

                    ctr_control = Me.LoadControl("../../controles/doc/" & str_nombreControl & ".ascx")
                    ' Tab controls must derive from Componente. Their ActualizaGrilla event
                    ' re-runs s_enlazarGrilla, passing on whatever command arguments they raise.
                    AddHandler CType(ctr_control, Componente).ActualizaGrilla, AddressOf Me.s_enlazarGrilla
                Else
                    str_nombreControl = m_str_tabla
                    'Se valida qué tipo de formularios se cargarán
                    If web.f_str_leerPreferencia("samm_disposicionPantalla") <> "" AndAlso web.f_str_leerPreferencia("samm_disposicionPantalla") <> "1" Then
                        ' Layout rule shared with Page_PreInit: any non-empty preference other
                        ' than "1" loads the horizontal form from formsH.
                        ctr_control = Me.LoadControl("../../controles/formsH/" & str_nombreControl & ".ascx")
                    Else
                        ctr_control = Me.LoadControl("../../controles/formsV/" & str_nombreControl & ".ascx")
                    End If

                    m_obj_formulario = CType(ctr_control, formularioASCX)
                    ' The main form shares the page's popup and must derive from formularioASCX;
                    ' its ActualizaGrilla carries the "guardarregistro" and "ActualizaGrilla"
                    ' commands handled in s_enlazarGrilla.
                    m_obj_formulario.popup = Me.popupInterno
                    AddHandler CType(ctr_control, formularioASCX).ActualizaGrilla, AddressOf Me.s_enlazarGrilla
                End If

                ' The control ID equals its name, so FindControl(name) in s_mostrarTab and
                ' imbNuevo_Click can locate it inside its View.
                ctr_control.ID = str_nombreControl
                tcl_celda.Controls.Add(ctr_control)
                tr_fila.Controls.Add(tcl_celda)
                tbl_tabla.Controls.Add(tr_fila)
                '----------------------

                '----------------------
                tr_fila = New TableRow
                tcl_celda = New TableCell

                img_imagen = New Image
                img_imagen.ImageUrl = "../../images/interfaz/pieFormIzq.png"
                tcl_celda.Controls.Add(img_imagen)
                tcl_celda.HorizontalAlign = HorizontalAlign.Left
                tcl_celda.Width = New Unit(8, UnitType.Pixel)
                tr_fila.Controls.Add(tcl_celda)

                tcl_celda = New TableCell
                tcl_celda.CssClass = "td_pieFormulario"
                tr_fila.Controls.Add(tcl_celda)

                tcl_celda = New TableCell
                img_imagen = New Image
                img_imagen.ImageUrl = "../../images/interfaz/pieFormDer.png"
                tcl_celda.Controls.Add(img_imagen)
                tcl_celda.HorizontalAlign = HorizontalAlign.Right
                tcl_celda.Width = New Unit(8, UnitType.Pixel)
                tr_fila.Controls.Add(tcl_celda)

                tbl_tabla.Controls.Add(tr_fila)
                '----------------------

                vw_view.Controls.Add(tbl_tabla)
                'Se agrega el view al multiview
                m_mvw.Views.Add(vw_view)
                int_cantidadViews += 1
            Next

            ' The multiview is added to the page by s_inicializarControles; here it only gets its
            ' first View active and a fixed ID.
            m_mvw.ActiveViewIndex = 0
            m_mvw.ID = "mvw_secciones"
        End If
    End Sub

    Public Sub s_enlazarGrilla(ByVal sender As Object, ByVal e As EventArgs)
        Dim str_filtroAvanzado As String
        Dim bln_filtroAvanzado_estado As Boolean
        Dim bln_esCliente As Boolean
        Dim bln_esProveedor As Boolean
        Dim int_terceroAutenticado As Integer
        Dim str_sucursalAutenticado As String
        Dim str_filtro As String
        Dim str_filtroSucursal As String
        Dim str_filtroCotizacionesXasesor As String
        Dim dtt_datos As Data.DataTable
        Dim str_filtroEMP As String
        Dim dtt_sucursales As Data.DataTable

        ' Builds the grid filter in stages: a base taken from the command, then the advisor limit,
        ' then the client or provider limit, then the branch limit. Finally it counts and loads
        ' the rows and may select a single result.
        bln_esCliente = Perfil.f_bool_esCliente(CInt(web.f_str_rolActual), web.f_str_empresaUsuario)
        bln_esProveedor = Perfil.f_bool_esProveedor(CInt(web.f_str_rolActual), web.f_str_empresaUsuario)

        int_terceroAutenticado = Perfil.f_int_terceroAutenticado(web.f_int_usuarioActual, web.f_str_empresaActual)
        str_sucursalAutenticado = Perfil.f_str_sucursalAutenticado(web.f_int_usuarioActual, web.f_str_empresaActual)

        str_filtro = ""
        str_filtroSucursal = ""

        If Not e Is Nothing AndAlso TypeOf e Is CommandEventArgs Then
            ' The command name is compared in lower case, so "ActualizaGrilla" matches. Its
            ' argument becomes the whole base filter and is also remembered in ViewState.
            If CType(e, CommandEventArgs).CommandName.ToLower = "actualizagrilla" Then
                str_filtro = CType(e, System.Web.UI.WebControls.CommandEventArgs).CommandArgument
                'Se guarda el filtro solicitado por el usuario 
                'Sólo se pregunta si el filtro, el filtro no tiene el id del formulario
                t_str_filtroFormulario = str_filtro
            ElseIf CType(e, CommandEventArgs).CommandName.ToLower = "guardarregistro" Then
                ' A save keeps the current grid filter. The data is ordered by fechaModificacion
                ' descending, so when sorting by that column, or by none, the saved record is
                ' expected in the first row.
                str_filtro = griPrincipal.a_str_filtro
                If Session("columna_Ordenar") = "fechaModificacion" Or Session("columna_Ordenar") = Nothing Then
                    griPrincipal.a_int_indiceSeleccionado = 0
                End If
                griPrincipal.a_int_valorSeleccionado = m_obj_formulario.a_int_idRegistroSeleccionado
                ' Selects the record the form just saved, using the id the form holds.
                s_seleccionarItemGrilla(Me, New System.Web.UI.WebControls.CommandEventArgs("", m_obj_formulario.a_int_idRegistroSeleccionado))

                ' An argument naming inc_datosEquipo moves straight to the equipment tab with only
                ' the main form link enabled and the toolbar disabled. The later checks for the
                ' same text skip the export link and the grid reload.
                If CType(e, CommandEventArgs).CommandArgument.ToString().Contains("inc_datosEquipo") Then
                    Me.Tabs.s_inhabilitarLinks()
                    s_mostrarTab("inc_datosEquipo")
                    Me.Tabs.a_str_tabActivo = "inc_datosEquipo"
                    Me.Tabs.s_habilitarTab(m_str_tabla)
                    Me.barraHerramientas.a_bln_inhabilitarTodos = True
                    Me.barraHerramientas.a_int_idDocumento = 0
                    Me.barraHerramientas.s_enlazar(False)
                End If
                If CType(e, CommandEventArgs).CommandArgument.ToString().Contains("actualiza") Then
                    ' Drops the first ten characters, so the id must follow a ten-character
                    ' prefix: "actualiza" plus one separator character.
                    s_seleccionarItemGrilla(Me, New System.Web.UI.WebControls.CommandEventArgs("", CType(e, CommandEventArgs).CommandArgument.ToString().Remove(0, 10)))
                End If
            ElseIf CType(e, CommandEventArgs).CommandName = "filtroAvanzado" Then
                str_filtroAvanzado = CType(e, CommandEventArgs).CommandArgument
                If str_filtroAvanzado <> "" Then
                    ' The argument has three "@" fields: filter, message and a flag. For
                    ' "estado=1@Estado = 1@ True" the filter is "estado=1", the message is "Estado
                    ' = 1", and TrimStart lets " True" parse as True. Fewer than three fields make
                    ' the indexing fail.
                    bln_filtroAvanzado_estado = Boolean.Parse(str_filtroAvanzado.Split("@")(2).TrimStart)
                    Me.griPrincipal.a_str_mensajeFiltro = str_filtroAvanzado.Split("@")(1)
                    str_filtroAvanzado = str_filtroAvanzado.Split("@")(0)
                    If Request.QueryString("st") <> "" Then
                        ' With a subtype parameter, the subtype's name is appended to the message
                        ' shown above the grid.
                        Me.griPrincipal.a_str_mensajeFiltro &= "," & Resources.res_metadata.cat_subtipocatalogo_subtipocatalogo & " = " & New cat_subtipoCatalogo(CInt(Request.QueryString("st")), web.f_int_usuarioActual).a_str_subtipoCatalogo
                    End If

                    ' Only a True flag keeps the last form search, joined with " and "; a False
                    ' flag uses the advanced filter alone.
                    If bln_filtroAvanzado_estado Then
                        If t_str_filtroFormulario <> Nothing Then
                            str_filtro = str_filtroAvanzado & " and " & t_str_filtroFormulario
                        Else
                            str_filtro = str_filtroAvanzado
                        End If
                    Else
                        str_filtro = str_filtroAvanzado
                    End If
                End If
            End If
        Else
            ' No command arguments, as on first load or after deletion, reuse the filter the grid
            ' already holds.
            str_filtro = griPrincipal.a_str_filtro
        End If


        str_filtroCotizacionesXasesor = f_str_filtroCotizacionesXasesor()

        ' The advisor restriction is ANDed onto any existing filter, or becomes the filter when
        ' there is none.
        If str_filtroCotizacionesXasesor <> "" Then
            If str_filtro = "" Then
                str_filtro = str_filtroCotizacionesXasesor
            Else
                str_filtro = str_filtro & " and " & str_filtroCotizacionesXasesor
            End If
        End If

        If Not e Is Nothing AndAlso TypeOf e Is CommandEventArgs AndAlso CType(e, CommandEventArgs).CommandArgument.ToString().Contains("inc_datosEquipo") Then
        ElseIf str_filtro Is Nothing Then
            Me.imbExportar.OnClientClick = "javascript: window.open('../../forms/general/exportarDatos.aspx?tbl=" & m_str_tabla & "&f=','_blank');return false;"
        Else
            ' The filter is placed in the export URL's f parameter. Quote-percent pairs and single
            ' quotes are swapped for the alt_ tokens, and "+" becomes "%2B" so it is not read back
            ' as a space.
            Me.imbExportar.OnClientClick = "javascript: window.open('../../forms/general/exportarDatos.aspx?tbl=" & m_str_tabla & "&f=" &
                                           str_filtro.Replace("'%", "alt_491").Replace("%'", "alt_492").Replace("'", "alt_39").Replace("+", "%2B") &
                                           "' ,'_blank');return false;"
        End If

        ' This branch runs only when the filter is Nothing. Because AND binds tighter than OR, "A
        ' and S or B and S" means (A and S) or (B and S); with client 12 and no branch it reads
        ' "equ_equipo_id_tercero=12 or doc_documento_cotizacion_id_tercero_cliente=12".
        If str_filtro Is Nothing Then
            If bln_esCliente Then
                If int_terceroAutenticado > 0 Then
                    If str_sucursalAutenticado <> "" Then
                        str_filtro = "equ_equipo_id_tercero=" & int_terceroAutenticado & " and " & str_sucursalAutenticado & " or doc_documento_cotizacion_id_tercero_cliente=" & int_terceroAutenticado & " and " & str_sucursalAutenticado
                    Else
                        str_filtro = "equ_equipo_id_tercero=" & int_terceroAutenticado & " or doc_documento_cotizacion_id_tercero_cliente=" & int_terceroAutenticado
                    End If
                End If
            ElseIf bln_esProveedor Then
                ' In this branch the provider condition depends on web.f_int_clienteAutenticado,
                ' while the filter text still uses int_terceroAutenticado.
                If web.f_int_clienteAutenticado() > 0 Then
                    str_filtro = "equ_equipo_id_tercero=" & int_terceroAutenticado & " or doc_documento_cotizacion_id_tercero_proveedor=" & int_terceroAutenticado
                End If
            End If
        Else
            If bln_esCliente Then
                If int_terceroAutenticado > 0 Then
                    If str_sucursalAutenticado <> "" Then
                        ' An existing filter gets the same client or provider condition, wrapped
                        ' in parentheses so its ORs cannot escape the preceding AND.
                        str_filtro &= " and (equ_equipo_id_tercero=" & int_terceroAutenticado & " and " & str_sucursalAutenticado & " or doc_documento_cotizacion_id_tercero_cliente=" & int_terceroAutenticado & " and " & str_sucursalAutenticado & ")"
                    Else
                        str_filtro &= " and (equ_equipo_id_tercero=" & int_terceroAutenticado & " or doc_documento_cotizacion_id_tercero_cliente=" & int_terceroAutenticado & ")"
                    End If
                End If
            ElseIf bln_esProveedor Then
                If int_terceroAutenticado > 0 Then
                    str_filtro &= " and (equ_equipo_id_tercero=" & int_terceroAutenticado & " or doc_documento_cotizacion_id_tercero_proveedor=" & int_terceroAutenticado & ")"
                End If
            End If
        End If

        str_filtroEMP = ""

        If Sucursal.f_bol_esComercial_esCotClientesAsociados(web.f_int_usuarioActual, web.f_str_empresaActual) Then
            ' For users flagged by f_bol_esComercial_esCotClientesAsociados, rows are limited to
            ' the branches linked to the user's active contacts. If there are none, the branches
            ' of every third party the user is an active contact of are used.
            dtt_sucursales = ter_contacto_sucursal.f_dttter_contacto_sucursales("ter_contacto_id_usuario=" & web.f_int_usuarioActual & " and active=1", "id_sucursal", "distinct id_sucursal", IIf(samm_logica.Aplicacion.f_bol_tablaMultiempresa("ter_sucursal"), web.f_str_empresaActual(), ""))

            If dtt_sucursales.Rows.Count <= 0 Then
                dtt_sucursales = ter_contacto_sucursal.f_dttter_contacto_sucursales(" ter_contacto_id_tercero in (select id_tercero from ter_contacto where id_usuario =  " & web.f_int_usuarioActual & " and active=1) ", "id_sucursal", "distinct id_sucursal", IIf(samm_logica.Aplicacion.f_bol_tablaMultiempresa("ter_sucursal"), web.f_str_empresaActual(), ""))
            End If

            If dtt_sucursales.Rows.Count > 0 Then
                ' Joins the branch ids with commas; ids 3 and 7 give " id_sucursal in (3,7)". With
                ' no branches the limit stays empty and nothing is added.
                str_filtroEMP = " id_sucursal in (" & Miscelanea.f_str_campoToComas(dtt_sucursales, "id_sucursal", ",") & ")"
            End If
        End If

        If str_filtro Is Nothing Then
            ' A filter that is still Nothing becomes the branch limit, which may be an empty
            ' string.
            str_filtro = str_filtroEMP
        Else
            If str_filtroEMP <> "" Then str_filtro &= " and " & str_filtroEMP
        End If

        ' The equipment tab case leaves the grid and panels as they are, so the tab opened above
        ' stays in view.
        If Not e Is Nothing AndAlso TypeOf e Is CommandEventArgs AndAlso CType(e, CommandEventArgs).CommandArgument.ToString().Contains("inc_datosEquipo") Then
        Else
            CType(Page.Master.FindControl("upp_botones"), UpdatePanel).Update()

            ' A first query returns only count(*) so the grid knows the total for paging. A second
            ' query loads the page rows, newest modification first, limited by f_str_topBusquedas
            ' and the grid's page size.
            dtt_datos = doc_documento_cotizacion.f_dttdoc_documento_cotizaciones(str_filtro, "1", "count(*) as cuenta", web.f_str_empresaActual("doc_documento.cotizacion"))
            griPrincipal.s_establecerCantidadTotalRegistros(dtt_datos.Rows(0)("cuenta"))

            dtt_datos = doc_documento_cotizacion.f_dttdoc_documento_cotizaciones(str_filtro, " fechaModificacion DESC ", Aplicacion.f_str_topBusquedas(str_filtro, Me.griPrincipal.s_obtenerNumeroRegistros()) & web.f_str_columnasGrilla("doc_documento.cotizacion", False, True, False), IIf(Aplicacion.f_bol_tablaMultiempresa("doc_documento.cotizacion"), web.f_str_empresaActual, ""))

            ' The final filter is stored on the grid, so later calls without arguments, and saves,
            ' reuse it.
            griPrincipal.a_str_filtro = str_filtro
            griPrincipal.s_enlazar(dtt_datos, False)

            ' A single result is selected automatically, except while a new record is being
            ' created. Otherwise only the side panels are refreshed.
            If dtt_datos.Rows.Count = 1 And Me.m_obj_formulario.a_enu_estadoFormulario <> enu_estadoFormulario.nuevo Then
                griPrincipal.a_int_indiceSeleccionado = 0
                s_seleccionarItemGrilla(Me.griPrincipal, New System.Web.UI.WebControls.CommandEventArgs("seleccion", dtt_datos.Rows(0)("id")))
            Else
                s_llenarInformacion()
            End If
        End If
    End Sub

    Public Sub s_estadoInicial()
        ' Deletes this user's serialized draft before anything else; see s_eliminarSerializado.
        s_eliminarSerializado()

        griPrincipal.a_int_indiceSeleccionado = -1
        Me.griPrincipal.a_int_valorSeleccionado = 0
        ' Clears the selection in the grid and in the form, but not a_int_idRegistroSeleccionado,
        ' which callers reset themselves when needed.
        m_obj_formulario.a_int_idRegistroSeleccionado = 0

        If Not Me.IsPostBack Then
            ' Only the first request forces list mode, so handlers can set nuevo or duplicar
            ' before or after calling this method on a postback.
            m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.lista
        End If

        s_mostrarTab(m_str_tabla)

        Me.Tabs.s_inhabilitarLinks()

        imbEliminar.Enabled = False


        ' All toolbar buttons are disabled except "buscar", and document id 0 is sent, so toolbar
        ' links carry no record.
        Me.barraHerramientas.a_bln_inhabilitarTodos = True
        Me.barraHerramientas.a_str_mostrarBotonBarra = "buscar"
        Me.barraHerramientas.a_int_idDocumento = 0
        Me.barraHerramientas.s_enlazar(False)

        s_removerSeleccionGrilla(griPrincipal)
    End Sub

    ''' <summary>
    ''' Muestra en el popup el control indicado
    ''' </summary>
    ''' <param name="p_str_comando">Comando de la barra tiene la información sobre el control a mostrar</param>
    ''' <remarks></remarks>
    Private Sub s_accionBarra(ByVal p_str_comando As String)
        Dim str_localizacion As String
        Dim obj_rm As System.Resources.ResourceManager

        ' Takes the first three characters of the second-to-last URL segment. For
        ' "/forms/doc/doc_documento_cotizacion.aspx" that segment is "doc/", giving "doc". This
        ' value names both the resource file and the control folder.
        str_localizacion = Request.Url.Segments(Request.Url.Segments.Length - 2).Substring(0, 3)

        ' The title comes from the global resource class "Resources.res_etiquetas_doc", looked up
        ' by the command's second field, which must exist as a resource key.
        obj_rm = New System.Resources.ResourceManager("Resources.res_etiquetas_" & str_localizacion, System.Reflection.Assembly.Load("App_GlobalResources"))
        popup.a_str_titulo = obj_rm.GetString(p_str_comando.Split("|")(1))
        ' A command "x|cambioEstado" would load "doc/cambioEstado.ascx", with the selected record
        ' id as its parameter.
        popup.a_str_control = str_localizacion & "/" & p_str_comando.Split("|")(1) & ".ascx"
        popup.a_str_parametro = a_int_idRegistroSeleccionado
        popup.a_bol_visible = True
    End Sub

    Protected Sub popup_aceptar(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupInterno.aceptar
        ' Every branch converts e to CommandEventArgs, so the popup must raise only that type. The
        ' three checks are independent and are tested one after another.
        If Not e Is Nothing Then
            'Para filtro avanzado.
            If CType(e, CommandEventArgs).CommandName = "filtroAvanzado" Then
                ' An advanced filter resets the page to list mode, then rebinds the grid with the
                ' popup's "filter@message@flag" argument.
                m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.lista
                'Se reetablecen los valores para detalle y encabezado.
                s_estadoInicial()
                s_enlazarGrilla(sender, e)
            End If

            If CType(e, CommandEventArgs).CommandName = "aceptarConfirmar" Then
                If CType(e, CommandEventArgs).CommandArgument = "eliminar" Then
                    Dim str_resultado As String = ""
                    Dim obj_documentoCotizacion As New doc_documento_cotizacion(web.f_int_usuarioActual)
                    obj_documentoCotizacion.a_int_id = a_int_idRegistroSeleccionado
                    obj_documentoCotizacion.a_bol_active = False
                    ' Deletion deactivates the record by saving a_bol_active as False. Any
                    ' non-empty result from f_strActivar is raised as an error; otherwise the grid
                    ' is rebound and the page reset.
                    str_resultado = obj_documentoCotizacion.f_strActivar(Nothing)
                    If str_resultado <> "" Then
                        Throw New Exception(str_resultado)
                    Else
                        m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.lista
                        s_enlazarGrilla(Nothing, Nothing)
                        s_estadoInicial()
                    End If
                End If
            End If

            If CType(e, CommandEventArgs).CommandName = "cambioEstado" Or CType(e, CommandEventArgs).CommandName = "facturar" Then
                ' These commands carry a record id as their argument, and that record is
                ' reselected so the panels show its new state.
                s_seleccionarItemGrilla(Nothing, e)
                CType(Page.Master.FindControl("upp_detalle"), UpdatePanel).Update()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Realiza el llamado al formulario en caso de qué llegue por directamente por qrystring
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub s_parametrosURL()

        'Verdadero si se llega a este formulario desde el menú
        'de lo contrario se llamo desde otro formulario
        If Request.QueryString("nuevo") = "1" Then imbNuevo_Click(Nothing, Nothing)

        'Se obtiene el parámetro de consulta id
        If Request.QueryString("id") <> "" Then
            'Se llena el id del documento con el valor de la grilla
            a_int_idRegistroSeleccionado = Request.QueryString("id")
            ' An id parameter selects that record and limits the grid to "id=<value>", marking the
            ' first row as selected before the grid is bound.
            griPrincipal.a_int_valorSeleccionado = Request.QueryString("id")
            griPrincipal.a_str_filtro = "id=" & Request.QueryString("id")
            'Se simula selección de primera fila
            griPrincipal.a_int_indiceSeleccionado = 0
            s_mostrarTab(m_str_tabla)
        End If

        ' An st parameter replaces the grid filter instead of extending it, so it overrides a
        ' filter set from an id parameter.
        If Request.QueryString("st") <> "" Then
            griPrincipal.a_str_filtro = "doc_documento_cotizacion_id_subtipodocumento=" & Request.QueryString("st")
            'Se cambia el título de la página para preliquidación
            If Request.QueryString("st") = 5 Then
                ' When st is 5, the page title switches to the "preliquidacion" text.
                lbl_tituloPagina.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "preliquidacion")
                Me.Title = lbl_tituloPagina.Text
            End If
        End If

        'Se obtiene el parámetro de consultas qrystring (solo condiciones simples, ver f_bln_filtroURLValido)
        If f_bln_filtroURLValido(Request.QueryString("qry")) Then
            ' The qry value is joined with " and " after any filter set above, and only when
            ' f_bln_filtroURLValido accepts it.
            If griPrincipal.a_str_filtro <> "" Then
                griPrincipal.a_str_filtro &= " and "
            End If
            griPrincipal.a_str_filtro &= Request.QueryString("qry")
        End If
    End Sub

    Public Overrides Sub s_estableceTipoDoc()
        'Se establece el tipo de documento del formulario
        m_enu_tipoDocumento = enu_tipoDocumento.cotizacion
    End Sub

    Public Overrides Sub s_estableceGenerarDeOtroDoc()
        ' Runs only on the first request that names a source document. When the document flow
        ' allows a quote from that source, the form opens empty in nuevo state.
        If Me.Request.QueryString("src") <> "" And Not Me.IsPostBack Then
            Dim obj_documentoOrigen As New doc_documento(CInt(Me.Request.QueryString("src")), -1)
            If Documento.f_bln_puedeCrear(obj_documentoOrigen, m_enu_tipoDocumento, web.f_str_empresaActual("doc_flujodocumento")) Then
                a_int_idRegistroSeleccionado = 0
                m_obj_formulario.a_int_idRegistroSeleccionado = 0
                m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.nuevo
                m_obj_formulario.Focus()
            End If
        End If
    End Sub

    Private Function f_str_filtroCotizacionesXasesor() As String
        Dim str_filtro As String
        ' Loads the current user and their position to learn whether the position is
        ' administrative.
        Dim seg_usuarioActivo As New seg_usuario(web.f_int_usuarioActual, -1)
        Dim seg_cargoUsuario As New seg_cargo(seg_usuarioActivo.a_int_id_cargo, -1)

        str_filtro = ""

        'Si no es el administrador, de lo contrario ve todas
        If web.f_str_rolActual() <> 1 Then
            'Y es un usuario interno
            'Si se activa la configuración sólo ve las cotizaciones de sus clientes asociados, a menos que sea un coordinador administrativo que ve todas (porque les asigna el proyecto).
            If Aplicacion.f_str_parametroGeneral("CotClientesAsociados", "documentos", web.f_str_empresaActual("gen_config")) = "1" AndAlso _
                Tercero.f_bol_escomercial(web.f_int_usuarioActual, web.f_str_empresaActual("seg_usuario")) AndAlso Not seg_cargoUsuario.a_bol_esAdministrativo Then

                str_filtro = "doc_documento_cotizacion_id_TERCERO_CLIENTE in (select id_tercero from ter_contacto where active=1 and id_usuario=" & web.f_int_usuarioActual() & ")"


            End If
        End If

        Return str_filtro
    End Function

    ''' <summary>
    ''' Link para actualizar la información al crear un nuevo documento.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub s_scriptPostBackNuevoDoc()
        ' Defines a client function that posts back through lnk_nuevoDoc. The key includes the
        ' page's ClientID, so the block is registered once per page.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "lnkCargarScriptDOC" & Me.ClientID, _
                                                    "function s_actualizarXNuevoDoc(){" & _
                                                    Page.ClientScript.GetPostBackClientHyperlink(Me.lnk_nuevoDoc, "") & _
                                                    "}", True)
    End Sub

    Protected Sub lnk_nuevoDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnk_nuevoDoc.Click
        ' After a new document is created, the grid is rebound with its current filter and the
        ' record held in a_int_idRegistroSeleccionado is reselected.
        s_enlazarGrilla(Nothing, Nothing)
        s_seleccionarItemGrilla(Me, New System.Web.UI.WebControls.CommandEventArgs("", a_int_idRegistroSeleccionado))
    End Sub


    Protected Sub imbDuplicar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbDuplicar.Click
        ' The duplicar state is set before s_estadoInicial. That is safe here because on postbacks
        ' s_estadoInicial does not change the form state.
        m_obj_formulario.a_enu_estadoFormulario = enu_estadoFormulario.duplicar
        a_int_idRegistroSeleccionado = 0
        Me.s_estadoInicial()
        m_obj_formulario.Focus()
        s_llenarInformacion()
    End Sub

    ''' <summary>
    ''' Borra los documentos serializados en el servidor.
    ''' </summary>
    ''' <remarks>
    ''' Creada      :   17/06/2014
    ''' Modificada  :   17/06/2014
    ''' </remarks>
    Public Sub s_eliminarSerializado()
        Dim str_rutaSerializado As String = ""   'Contiene la ruta del serializado a borrar

        ' The file name is the URL text from the first "doc_" up to ".aspx", plus "_" and the user
        ' id. User 7 on ".../doc_documento_cotizacion.aspx?id=3" gives
        ' "doc_documento_cotizacion_7.dat" in archivos/temp. A URL missing either marker makes
        ' Substring fail.
        str_rutaSerializado = System.Web.HttpContext.Current.Server.MapPath("../../archivos/temp/") & Me.Request.RawUrl.Substring(Me.Request.RawUrl.IndexOf("doc_"), Me.Request.RawUrl.IndexOf(".aspx") - Me.Request.RawUrl.IndexOf("doc_")) & "_" & web.f_int_usuarioActual() & ".dat"

        ' A missing file is not an error; nothing is deleted.
        If IO.File.Exists(str_rutaSerializado) Then
            IO.File.Delete(str_rutaSerializado)
        End If
    End Sub

    Public Sub s_asociar(ByVal p_str_argumento As String)
        Dim obj_form As FormularioASPX = CType(Page, FormularioASPX)
        ' A second field of 0 titles the popup "asociarDoc", any other integer "desasociarDoc".
        ' The whole argument is passed to pop_asociarDocumento as its parameter.
        obj_form.popup.a_str_titulo = web.f_str_textoDesdeArchivoRecurso("res_etiquetas", IIf(CInt(p_str_argumento.Split("|")(1)) = 0, "asociarDoc", "desasociarDoc"))
        obj_form.popup.a_str_control = "/doc/pop_asociarDocumento.ascx"
        obj_form.popup.a_str_parametro = p_str_argumento
        obj_form.popup.a_bol_mostrarSAMM = True
        obj_form.popup.a_bol_visible = True

        obj_form = Nothing
    End Sub

#End Region

#End Region

End Class
