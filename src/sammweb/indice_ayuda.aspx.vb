Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports capadatos.samm_datos
Imports samm_logica
Imports System.Resources
Imports System.Reflection
Imports System.Globalization
Imports System.IO

''' <summary>
''' Builds the help page: a tree index of help topics loaded on demand from a topics table, a
''' keyword search over the current culture's help HTML files, and a form that adds a new question
''' under the selected topic. On first load it fetches the topics table into m_dtt_arbol, adds the
''' tree root, and points the content frame at either the start page or the page resolved from the
''' "frm" query value. If "bus" is present it also runs a search. Tab links raise tbp.Tab, and
''' tbp_Tab shows one of the tree, search and news panels. Tree node values have the form
''' "id|pageCode". s_crearNodos passes the page part down to children, and s_guardarFormulario
''' parses the id part back out. m_dtt_arbol is a plain field, so on postbacks it stays Nothing
''' until s_enlazarNodo reloads it.
''' </summary>
Public Class ayuda_indice_ayuda
    Inherits FormularioASPX
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents lbl_tituloPagina As Global.System.Web.UI.WebControls.Label
    Protected WithEvents popupInterno As Global.samm_controles.controles_general_popup
    Protected WithEvents tbp As Global.samm_controles.controles_general_tabsPersonalizados
    Protected WithEvents lab_formulePregunta As Global.System.Web.UI.WebControls.Label
    Protected WithEvents txt_ayuda As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator2 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents btn_agregarPregunta As Global.controles.BotonImagen
    Protected WithEvents trvIndice As Global.System.Web.UI.WebControls.TreeView
    Protected WithEvents divarbol As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txt_buscar As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents btn_buscar As Global.controles.BotonImagen
    Protected WithEvents grid As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents divbuscar As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents hpk_manual As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents hpy_capacitacion As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents lnk_versiones As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents hpr_recursos As Global.System.Web.UI.WebControls.HyperLink
    Protected WithEvents divPagina As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents ifrContenido As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents frmContenido As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' Topics table with columns id, id_ayuda (parent id, 0 for top level), ayuda (resource key or
    ''' text) and ayuda_codigo (anchor code); filled on first load or lazily in s_enlazarNodo.
    ''' </summary>
    Dim m_dtt_arbol As DataTable

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(MyBase.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return CType(MyBase.Context.ApplicationInstance, Global.System.Web.HttpApplication)
        End Get
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lbl_tituloPagina.Text = Resources.res_tituloPagina.ayuda
        s_enlazarTabs()


        ' These are registered on every load, postbacks included, so the client resizes each panel
        ' by its rendered ClientID after every round trip.
        ScriptManager.RegisterClientScriptInclude(Me, Me.GetType(), "redimensionarar", "../../js/ayuda/ayuda.js")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "redimensionar", "redimensionarIframe('" & ifrContenido.ClientID & "');", True)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "redimensionar3", "redimensionarIframe('" & divPagina.ClientID & "');", True)

        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "redimensionar1", "redimensionarIframe('" & divbuscar.ClientID & "');", True)
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "redimensionar2", "redimensionarIframe('" & divarbol.ClientID & "');", True)

        If Not IsPostBack Then
            ' Must run before f_str_ubicarPagina below, which filters this table to resolve the
            ' "frm" code.
            m_dtt_arbol = gui_ayuda.f_dttgui_ayudas("", "", "", f_str_empresaActual("gui_ayuda"))
            s_iniciararbol()

            With ifrContenido


                If Me.Request.QueryString("frm") = "" Then
                    .Attributes("src") = f_str_sitioWeb() & "/ayuda/" & CultureInfo.CurrentCulture.Name & "/inicio.html"
                Else


                    ' f_str_ubicarPagina turns a topic code into "page.html#code", or
                    ' "inicio.html" when the code is unknown.
                    .Attributes("src") = f_str_sitioWeb() & "/ayuda/" & CultureInfo.CurrentCulture.Name & "/" & f_str_ubicarPagina(Me.Request.QueryString("frm"))
                End If

            End With

            'pregunto si tiene parametro de busqueda por una  palabra clave
            If Me.Request.QueryString("bus") <> "" Then
                s_buscarPalabraClave(Me.Request.QueryString("bus"))
                txt_buscar.Text = Me.Request.QueryString("bus")
                tbp.a_str_tabActivo = "buscar|2"
                ' Calls the tab handler directly with a synthesized argument so panel visibility
                ' matches the preselected tab; the handler ignores sender, so Nothing is
                ' acceptable.
                tbp_Tab(Nothing, New System.Web.UI.WebControls.CommandEventArgs("", "buscar|2"))
            Else
                tbp.a_str_tabActivo = "ayuda|1"
                tbp_Tab(Nothing, New System.Web.UI.WebControls.CommandEventArgs("", "ayuda|1"))
            End If

            tbp.s_enlazar()

        End If

        ' Set again here after Page_PreInit, so the base form's popup refers to this page's popup
        ' control on every request.
        Me.popup = Me.popupInterno

    End Sub
    ''' <summary>
    ''' Exact mode applies when the text starts and ends with a double quote; otherwise each
    ''' space-separated word is searched and the results are merged. Expects a non-empty string,
    ''' since it reads p_str(0).
    ''' </summary>
    Sub s_buscarPalabraClave(ByVal p_str As String)

        Dim ls_str_path As String = Me.Server.MapPath("~/ayuda/") & CultureInfo.CurrentCulture.Name
        ' The VB upper bound gives one slot per help file plus one spare that stays Nothing.
        Dim lstr_contenidoArchivos(System.IO.Directory.GetFiles(ls_str_path).Length) As String
        Dim lstr_palabras(100) As String
        Dim i As Integer

        Dim lint_contadorArchivos As Integer = 0
        Dim ldtt_resultados As DataTable = Nothing


        'pregunto si la busqueda es exacta
        If p_str(0) = """" And p_str(p_str.Length - 1) = """" Then
            ' Trim removes every leading and trailing quote, so ""red car"" becomes red car.
            p_str = p_str.Trim(""""c)

            'cargo los archivos en memoria
            For Each archivo As String In System.IO.Directory.GetFiles(ls_str_path)
                ' Contents are stored in GetFiles order, and f_str_buscar receives a fresh
                ' GetFiles call, so the pairing of paths with contents depends on both calls
                ' returning the same order.
                lstr_contenidoArchivos(lint_contadorArchivos) = My.Computer.FileSystem.ReadAllText(archivo)
                lint_contadorArchivos += 1
            Next

            'actualizo el grid
            grid.DataSource = Ayuda.f_str_buscar(System.IO.Directory.GetFiles(ls_str_path), lstr_contenidoArchivos, p_str, f_str_sitioWeb)
            grid.DataBind()

        Else


            ' lstr_palabras has 101 slots, so only text of up to 100 characters is searched;
            ' longer text leaves the grid as it was.
            If lstr_palabras.Length > p_str.Length Then

                'pregunto si es mas de una palabra
                Dim lint_cantidadpalabras As Integer = buscarnumeropalabras(lstr_palabras, p_str)
                'proceso para buscar
                'cargo los archivos en memoria
                For Each archivo As String In System.IO.Directory.GetFiles(ls_str_path)
                    lstr_contenidoArchivos(lint_contadorArchivos) = My.Computer.FileSystem.ReadAllText(archivo)
                    lint_contadorArchivos += 1
                Next


                For i = 0 To lint_cantidadpalabras - 1

                    If ldtt_resultados Is Nothing Then
                        ' The first word's table becomes the base, so each later Merge has a
                        ' schema to merge into.
                        ldtt_resultados = Ayuda.f_str_buscar(System.IO.Directory.GetFiles(ls_str_path), lstr_contenidoArchivos, lstr_palabras(i), f_str_sitioWeb)
                    Else
                        ldtt_resultados.Merge(Ayuda.f_str_buscar(System.IO.Directory.GetFiles(ls_str_path), lstr_contenidoArchivos, lstr_palabras(i), f_str_sitioWeb))
                    End If

                Next

                'ordeno los datos
                Dim ldtv As New DataView(ldtt_resultados, "", "valorancore", DataViewRowState.CurrentRows)
                ' ToTable copies the rows sorted by valorancore into a new table, so rows can be
                ' inserted in sorted order.
                Dim ldtt_nuevo As DataTable = ldtv.ToTable

                'inserto el criterio de busqueda en las diferentes tablas

                Dim valorAnterior As String = ""
                i = 0

                ' Inserts an empty-text heading row before each run of equal valorancore values.
                ' Example: sorted A, A, B becomes hA, A, A, hB, B, with i stepping 0, 2, 3, 5.
                Do While i < ldtt_nuevo.Rows.Count
                    Dim ldrr_fila As DataRow
                    ' Rows with a null anchor get no heading and leave valorAnterior unchanged.
                    If ldtt_nuevo.Rows(i)("valorancore").GetType.ToString <> "System.DBNull" Then

                        If valorAnterior <> ldtt_nuevo.Rows(i)("valorancore") Then
                            'inserto el criterio de busqueda'
                            ldrr_fila = ldtt_nuevo.NewRow
                            valorAnterior = ldtt_nuevo.Rows(i)("valorancore")
                            ldrr_fila("textobuscar") = ""
                            ldrr_fila("valorancore") = valorAnterior
                            ldtt_nuevo.Rows.InsertAt(ldrr_fila, i)
                            ' Skips the original row that the insert pushed down to i, so it is
                            ' not compared again.
                            i += 1
                        End If

                    End If


                    i += 1
                Loop
                'asigno
                grid.DataSource = ldtt_nuevo
                grid.DataBind()
            End If


        End If
    End Sub

    ''' <summary>
    ''' The root value "0|" makes s_crearNodos select rows whose id_ayuda is 0 when the node is
    ''' expanded. PopulateOnDemand is what raises TreeNodePopulate.
    ''' </summary>
    Sub s_iniciararbol()
        'creo manejador que contiene las rutas de los recursos
        Dim lres_recursos As ResourceManager

        lres_recursos = New ResourceManager("Resources.res_ayuda", System.Reflection.Assembly.Load("App_GlobalResources"))

        Dim tn_Nodo As TreeNode
        tn_Nodo = New TreeNode
        tn_Nodo.Text = lres_recursos.GetString("inicio")
        tn_Nodo.Value = "0|"
        tn_Nodo.PopulateOnDemand = True
        tn_Nodo.SelectAction = System.Web.UI.WebControls.TreeNodeSelectAction.Select
        tn_Nodo.Target = "ifrContenido"
        tn_Nodo.NavigateUrl = f_str_sitioWeb() & "/ayuda/" & CultureInfo.CurrentCulture.Name & "/inicio.html"
        trvIndice.Nodes.Add(tn_Nodo)

    End Sub
    ''' <summary>
    ''' Finds the row whose ayuda_codigo matches, then climbs id_ayuda links to its top-level
    ''' ancestor and uses that ancestor's code as the page name. Example: code "x" on id 7 with
    ''' parent 3, and id 3 (parent 0) has code "modA", gives "modA.html#x". A top-level match gives
    ''' "x.html#x".
    ''' </summary>
    Private Function f_str_ubicarPagina(ByVal p_str_tabla As String) As String
        Dim ldtv As New DataView(m_dtt_arbol, "", "", DataViewRowState.CurrentRows)
        Dim ls_str_pagina As String = ""
        ' Doubling single quotes keeps the code a valid RowFilter string literal.
        ldtv.RowFilter = "ayuda_codigo='" & Replace(p_str_tabla, "'", "''") & "'"

        If ldtv.Count > 0 Then
            Dim ls_int_id As Integer = ldtv(0)("id")
            Dim i As Integer
            ldtv.RowFilter = ""
            ' The row count only bounds the number of steps; once the parent id reaches 0 no
            ' further filtering happens, and the filter is left on the ancestor row read below.
            For i = ldtv.Count To 1 Step -1
                If ls_int_id > 0 And i > 0 Then
                    ldtv.RowFilter = "id=" & ls_int_id
                    ls_int_id = ldtv(0)("id_ayuda")
                End If
            Next
            ls_str_pagina = ldtv(0)("ayuda_codigo")
        End If

        Return IIf(ls_str_pagina = "", "inicio.html", ls_str_pagina & ".html#" & p_str_tabla)

    End Function
    ''' <summary>
    ''' Runs when a PopulateOnDemand node is expanded; on postbacks the table has to be fetched
    ''' again because the field is not kept between requests.
    ''' </summary>
    Protected Sub s_enlazarNodo(ByVal sender As Object, ByVal e As TreeNodeEventArgs) Handles trvIndice.TreeNodePopulate

        If m_dtt_arbol Is Nothing Then m_dtt_arbol = gui_ayuda.f_dttgui_ayudas("", "", "", f_str_empresaActual("gui_ayuda"))
        s_crearNodos(e.Node.ChildNodes, e.Node.Value)

    End Sub
    ''' <summary>
    ''' Adds one child node per row whose id_ayuda equals the id part of p_str_value. A top-level
    ''' child takes its own ayuda_codigo as the page part; deeper children inherit the parent's page
    ''' part. Example: parent "5|modA" and child id 9 gives "9|modA" and a link to
    ''' modA.html#childCode.
    ''' </summary>
    Private Sub s_crearNodos(ByVal p_tnc_nodos As TreeNodeCollection, ByVal p_str_value As String)
        'traigo los nodos para mostrarlos
        Dim ldtv = New DataView(m_dtt_arbol, "id_ayuda=" & p_str_value.Split("|"c)(0), "", DataViewRowState.CurrentRows)

        'creo manejador que contiene las rutas de los recursos
        Dim lres_recursos As ResourceManager

        lres_recursos = New ResourceManager("Resources.res_ayuda", System.Reflection.Assembly.Load("App_GlobalResources"))
        Dim ls_str_valor_anterior As String = ""
        For j As Int16 = 0 To ldtv.Count - 1


            Dim tn_Nodo As New TreeNode
            tn_Nodo.Text = lres_recursos.GetString(ldtv(j)("ayuda"))
            ' A missing resource key yields Nothing, which VB's = treats as equal to "", so both
            ' cases fall back to the raw text.
            If tn_Nodo.Text = "" Then
                tn_Nodo.Text = ldtv(j)("ayuda")
            End If

            tn_Nodo.Value = ldtv(j)("id") & "|" & IIf(p_str_value.Split("|"c)(0) = "0", ldtv(j)("ayuda_codigo"), p_str_value.Split("|"c)(1))

            tn_Nodo.SelectAction = System.Web.UI.WebControls.TreeNodeSelectAction.Select

            If ldtv(j)("ayuda_codigo") <> "" Then
                tn_Nodo.NavigateUrl = f_str_sitioWeb() & "/ayuda/" & CultureInfo.CurrentCulture.Name & "/" & tn_Nodo.Value.Split("|"c)(1) & ".html#" & ldtv(j)("ayuda_codigo")
            Else
                ' Rows without a code link to a generic no-help page.
                tn_Nodo.NavigateUrl = f_str_sitioWeb() & "/ayuda/" & CultureInfo.CurrentCulture.Name & "/noAyuda.html"
            End If

            tn_Nodo.Target = "ifrContenido"
            'lo creo como un padre agregandole estar en modo de espera
            tn_Nodo.PopulateOnDemand = True
            tn_Nodo.Expand()
            tn_Nodo.Collapse()

            p_tnc_nodos.Add(tn_Nodo)

        Next
    End Sub


    ''' <summary>
    ''' Tab ids 1 to 3 give CommandArguments "ayuda|1", "buscar|2" and "noticia|3", the exact
    ''' strings tbp_Tab compares against.
    ''' </summary>
    Public Sub s_enlazarTabs()
        With tbp
            .s_crearControlTab(f_lnk_crearLink("ayuda", 1))
            .s_crearControlTab(f_lnk_crearLink("buscar", 2))
            .s_crearControlTab(f_lnk_crearLink("noticia", 3))
        End With
    End Sub
    Public Function f_lnk_crearLink(ByRef p_str_campo As String, ByVal p_int_id As Integer) As LinkButton

        Dim ls_link As New LinkButton

        With ls_link
            ' Without this, switching tabs would be blocked by the page's required-field
            ' validators.
            .CausesValidation = False
            .ID = "lnk_" & p_str_campo & "|" & p_int_id
            .CommandArgument = p_str_campo & "|" & p_int_id
            .CssClass = "lnk_tab"
            .CommandName = "Tab"
            .Text = f_str_textoDesdeArchivoRecurso("res_ayuda", p_str_campo)
        End With

        Return ls_link
    End Function
    Protected Sub btn_buscar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btn_buscar.Click
        If Page.IsValid Then s_buscarPalabraClave(txt_buscar.Text)
    End Sub

    Protected Sub btn_agregarPregunta_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btn_agregarPregunta.Click
        If Page.IsValid Then s_guardarFormulario()
    End Sub
    ''' <summary>
    ''' The parent id is the part of the selected value before the last "|", so "12|modA" gives 12.
    ''' With nothing selected, SelectedValue is empty, so Remove throws and the catch files the
    ''' question under the root with parent 0.
    ''' </summary>
    Sub s_guardarFormulario()

        Dim lgui_ayuda As New gui_ayuda(f_int_usuarioActual)
        Dim ls_str As String = ""


        Dim ltnd_nodo As New TreeNode
        ltnd_nodo.Text = txt_ayuda.Text


        ' si esta seleccionado el nodo super lo inserto en el
        Dim ls_int_pos As Integer
        Dim ls_str_valor As String
        Dim ls_str_padre As String
        Try
            ls_str_valor = trvIndice.SelectedValue
            ls_int_pos = ls_str_valor.LastIndexOf("|")
            ls_str_padre = ls_str_valor.Remove(ls_int_pos, ls_str_valor.Length - ls_int_pos)
            ' The node is added to the tree before the insert runs, so it appears even if saving
            ' then fails with the exception below.
            trvIndice.SelectedNode.ChildNodes.Add(ltnd_nodo)
        Catch ex As Exception
            ls_str_padre = "0"
            trvIndice.Nodes(0).ChildNodes.Add(ltnd_nodo)
        End Try

        lgui_ayuda.a_str_ayuda = txt_ayuda.Text
        lgui_ayuda.a_str_ayuda_codigo = ""
        lgui_ayuda.a_int_id_ayuda = ls_str_padre

        ls_str = lgui_ayuda.f_strInsertar(f_str_licencia(True), f_str_empresaActual(), Nothing)
        If ls_str <> "" Then Throw New Exception(Resources.res_mensajes.errorGuardar & ls_str)
    End Sub

    ''' <summary>
    ''' Shows the content frame, gives it the start page if no src is set yet, then shows only the
    ''' panel for the chosen tab; any other argument leaves the panels as they were.
    ''' </summary>
    Protected Sub tbp_Tab(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbp.Tab

        frmContenido.Style("display") = ""

        If ifrContenido.Attributes("src") = "" Then
            ifrContenido.Attributes("src") = f_str_sitioWeb() & "/ayuda/" & CultureInfo.CurrentCulture.Name & "/inicio.html"
        End If

        If CType(e, System.Web.UI.WebControls.CommandEventArgs).CommandArgument = "ayuda|1" Then
            divbuscar.Style("display") = "none"
            divarbol.Style("display") = ""
            divPagina.Style("display") = "none"


        ElseIf CType(e, System.Web.UI.WebControls.CommandEventArgs).CommandArgument = "buscar|2" Then
            divarbol.Style("display") = "none"
            divPagina.Style("display") = "none"
            divbuscar.Style("display") = ""

        ElseIf CType(e, System.Web.UI.WebControls.CommandEventArgs).CommandArgument = "noticia|3" Then

            divarbol.Style("display") = "none"
            divbuscar.Style("display") = "none"
            divPagina.Style("display") = ""
        End If


    End Sub


    ''' <summary>
    ''' Splits on single spaces, skipping repeats and trimming the ends, writes the words into
    ''' p_arreglo and returns their count. Example: "  red  blue " gives red, blue and 2. Only space
    ''' characters separate words.
    ''' </summary>
    Function buscarnumeropalabras(ByRef p_arreglo() As String, ByVal p_str As String) As Integer

        Dim posicion As Integer
        Dim continuar As Boolean
        Dim i As Integer

        p_str = p_str.TrimStart(" "c)
        p_str = p_str.TrimEnd(" "c)

        continuar = True
        i = 0
        Do While continuar
            posicion = p_str.IndexOf(" ")
            If posicion = -1 Then
                p_arreglo(i) = p_str
                i = i + 1
                continuar = False
            Else

                p_arreglo(i) = p_str.Substring(0, p_str.IndexOf(" "))
                ' Keeps the text from the first space onward; the TrimStart after it drops that
                ' space and any that follow.
                p_str = p_str.Substring(p_str.IndexOf(" "), p_str.Length - p_str.IndexOf(" "))
                p_str = p_str.TrimStart(" "c)
                i = i + 1
            End If

        Loop

        Return i
    End Function


    ''' <summary>
    ''' Set this early so the popup is assigned before any later page event uses it.
    ''' </summary>
    Protected Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreInit
        Me.popup = Me.popupInterno
    End Sub

    Protected Sub hpk_manual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hpk_manual.Click
        ' Each of these links loads a fixed external page into the content frame instead of a
        ' local help file.
        ifrContenido.Attributes("src") = "http://soporte.example/sammweb/manual.pdf"
    End Sub

    Protected Sub hpy_capacitacion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hpy_capacitacion.Click
        ifrContenido.Attributes("src") = "http://soporte.example/posv/autocapacitacion.aspx"
    End Sub

    Protected Sub lnk_versiones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lnk_versiones.Click
        ' Passes the running application version as the v query value.
        ifrContenido.Attributes("src") = "http://soporte.example/posv/version.aspx?v=" & Aplicacion.f_str_version
    End Sub
End Class
