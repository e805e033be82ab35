Namespace samm_controles

    ''' <summary>
    ''' Lista de búsqueda (controles/busquedaAvanzada.ascx) sobre los registros activos de la empresa
    ''' en la tabla a_str_tabla (su vista view_&lt;tabla&gt;), mostrando la columna a_str_campo; la
    ''' configura el marcado. ValorSeleccionado es el id elegido (0: ninguno).
    ''' </summary>
    Public Class controles_busquedaAvanzada
        Inherits UserControl

        ''' <summary>El usuario eligió un registro.</summary>
        Public Event seleccionar(ByVal sender As Object, ByVal e As EventArgs)

        Protected WithEvents drd_lista As DropDownList

        Public Property a_str_tabla As String
            Get
                Return CStr(ViewState("a_str_tabla"))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_tabla") = value
            End Set
        End Property

        Public Property a_str_campo As String
            Get
                Return CStr(ViewState("a_str_campo"))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_campo") = value
            End Set
        End Property

        ''' <summary>Filtro SQL que se aplica siempre a la lista.</summary>
        Public Property a_str_filtros As String
            Get
                Return CStr(If(ViewState("a_str_filtros"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_filtros") = value
            End Set
        End Property

        ''' <summary>Filtro SQL que se aplica solo en el próximo s_enlazar.</summary>
        Public Property a_str_filtroTemporal As String = ""

        Public Property CssClass As String
            Get
                Return drd_lista.CssClass
            End Get
            Set(ByVal value As String)
                drd_lista.CssClass = value
            End Set
        End Property

        Public Property ValorSeleccionado As Integer
            Get
                Return If(drd_lista.SelectedValue = "", 0, CInt(drd_lista.SelectedValue))
            End Get
            Set(ByVal value As Integer)
                If drd_lista.Items.Count = 0 Then s_enlazar()
                drd_lista.ClearSelection()
                Dim l_itm As ListItem = drd_lista.Items.FindByValue(CStr(value))
                If l_itm IsNot Nothing Then l_itm.Selected = True
            End Set
        End Property

        ''' <summary>Elegir un registro recarga la página (y vuelve a aplicar el estado del formulario que la contiene).</summary>
        Public Property a_bol_postBack As Boolean
            Get
                Return CBool(If(ViewState("a_bol_postBack"), True))
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bol_postBack") = value
            End Set
        End Property

        ''' <summary>La lista no deja elegir.</summary>
        Public Property a_bol_deshabilitar As Boolean
            Get
                Return Not drd_lista.Enabled
            End Get
            Set(ByVal value As Boolean)
                drd_lista.Enabled = Not value
            End Set
        End Property

        ''' <summary>En tablas en árbol, si lista también los niveles de abajo.</summary>
        Public Property a_bol_recursivoTodoelArbol As Boolean

        ''' <summary>Script que corre en el navegador al cambiar la elección.</summary>
        Public Property a_str_onClientDropChange As String
            Get
                Return CStr(If(ViewState("a_str_onClientDropChange"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_onClientDropChange") = value
            End Set
        End Property

        ''' <summary>ClientID (o ID) de la caja que recibe el prefijo (columna prefijo) del registro elegido.</summary>
        Public Property a_str_clientIDTxtPrefijo As String
            Get
                Return CStr(If(ViewState("a_str_clientIDTxtPrefijo"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_clientIDTxtPrefijo") = value
            End Set
        End Property

        ''' <summary>ClientID de la caja de fecha que recibe la fecha límite de la prioridad elegida.</summary>
        Public Property a_str_clientIDTxtFechaLimite As String
            Get
                Return CStr(If(ViewState("a_str_clientIDTxtFechaLimite"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_clientIDTxtFechaLimite") = value
            End Set
        End Property

        ''' <summary>ClientID de la caja que recibe la hora límite de la prioridad elegida.</summary>
        Public Property a_str_clientIDTxtHoraLimite As String
            Get
                Return CStr(If(ViewState("a_str_clientIDTxtHoraLimite"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_clientIDTxtHoraLimite") = value
            End Set
        End Property

        ''' <summary>ClientID de la lista, para darle el foco.</summary>
        Public ReadOnly Property a_str_clientID As String
            Get
                Return drd_lista.ClientID
            End Get
        End Property

        Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            If Not IsPostBack AndAlso drd_lista.Items.Count = 0 Then s_enlazar()
        End Sub

        Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreRender
            drd_lista.AutoPostBack = a_bol_postBack OrElse a_str_clientIDTxtPrefijo <> "" OrElse a_str_clientIDTxtFechaLimite <> ""
            If a_str_onClientDropChange <> "" Then drd_lista.Attributes("onchange") = a_str_onClientDropChange
        End Sub

        ''' <summary>Llena la lista con los registros que cumplen los filtros.</summary>
        Public Sub s_enlazar()
            Dim l_str_sql As String = "select id, [" & a_str_campo & "] as texto from [view_" & a_str_tabla & "] where active=1 and id_empresa=@p0"
            If a_str_filtros <> "" Then l_str_sql &= " and (" & a_str_filtros & ")"
            If a_str_filtroTemporal <> "" Then l_str_sql &= " and (" & a_str_filtroTemporal & ")"
            a_str_filtroTemporal = ""
            Dim l_str_elegido As String = drd_lista.SelectedValue
            drd_lista.Items.Clear()
            drd_lista.Items.Add(New ListItem("", "0"))
            For Each l_dtr As DataRow In ConexionBD.f_dtt_consultar(l_str_sql & " order by texto", samm_web.web.f_str_empresaActual(a_str_tabla)).Rows
                drd_lista.Items.Add(New ListItem(Convert.ToString(l_dtr("texto")), Convert.ToString(l_dtr("id"))))
            Next
            Dim l_itm As ListItem = drd_lista.Items.FindByValue(l_str_elegido)
            If l_itm IsNot Nothing Then l_itm.Selected = True
        End Sub

        ''' <summary>Quita la selección.</summary>
        Public Sub s_limpiar()
            drd_lista.ClearSelection()
        End Sub

        ''' <summary>
        ''' Avisa la elección; pasa el prefijo del registro elegido y, salvo al buscar, la fecha límite de su
        ''' prioridad (desde hoy) a las cajas dadas, y al crear o editar vuelve a aplicar el estado del formulario
        ''' (con a_bol_postBack, o tras la fecha límite: al editar, el formulario la calcula desde la fecha del documento).
        ''' </summary>
        Protected Sub drd_lista_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drd_lista.SelectedIndexChanged
            Dim l_frm As samm_web.formularioASCX = TryCast(NamingContainer, samm_web.formularioASCX)
            If a_str_clientIDTxtPrefijo <> "" Then
                Dim l_txt As TextBox = f_txt_caja(a_str_clientIDTxtPrefijo)
                If l_txt IsNot Nothing Then l_txt.Text = Convert.ToString(ConexionBD.f_obj_ejecutar(Nothing, "select prefijo from [view_" & a_str_tabla & "] where id=@p0", ValorSeleccionado))
            End If
            If a_str_clientIDTxtFechaLimite <> "" AndAlso ValorSeleccionado > 0 AndAlso (l_frm Is Nothing OrElse l_frm.a_enu_estadoFormulario <> samm_logica.enu_estadoFormulario.buscar) Then
                Dim l_dat As Date = samm_logica.Documento.f_dat_fechaLimite(ValorSeleccionado, samm_web.web.f_dta_fechaConfigurada(), Nothing)
                Dim l_txt As TextBox = f_txt_caja(a_str_clientIDTxtFechaLimite)
                If l_txt IsNot Nothing AndAlso TypeOf l_txt.NamingContainer Is controles_general_fechaAvanzada Then
                    CType(l_txt.NamingContainer, controles_general_fechaAvanzada).FechaSeleccionada = l_dat
                ElseIf l_txt IsNot Nothing Then
                    l_txt.Text = l_dat.ToString("dd/MM/yyyy")
                End If
                l_txt = f_txt_caja(a_str_clientIDTxtHoraLimite)
                If l_txt IsNot Nothing Then l_txt.Text = l_dat.ToString("HH:mm")
            End If
            If (a_bol_postBack OrElse a_str_clientIDTxtFechaLimite <> "") AndAlso l_frm IsNot Nothing AndAlso
               (l_frm.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.creando OrElse l_frm.a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.editar) Then
                l_frm.a_bln_prioridadElegida = a_str_clientIDTxtFechaLimite <> ""
                l_frm.a_enu_estadoFormulario = l_frm.a_enu_estadoFormulario
            End If
            RaiseEvent seleccionar(Me, e)
        End Sub

        ''' <summary>La caja de texto del formulario con el ClientID (o el ID, si lo da el marcado) dado.</summary>
        Private Function f_txt_caja(ByVal p_str_clientID As String) As TextBox
            Return f_arr_cajas(NamingContainer).FirstOrDefault(Function(t) t.ClientID = p_str_clientID OrElse t.ID = p_str_clientID)
        End Function

        Private Shared Function f_arr_cajas(ByVal p_ctl As Control) As IEnumerable(Of TextBox)
            Return p_ctl.Controls.Cast(Of Control).SelectMany(Function(c) If(TypeOf c Is TextBox, {CType(c, TextBox)}, f_arr_cajas(c)))
        End Function

    End Class

End Namespace
