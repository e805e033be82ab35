Namespace samm_web

    ''' <summary>
    ''' Base de los formularios principales (controles/formsV|formsH/&lt;tabla&gt;.ascx): cada campo es un
    ''' control txt_&lt;columna&gt; (o chk_&lt;columna&gt;) de la clase de datos capadatos.samm_datos.&lt;tabla&gt;, y
    ''' hid_&lt;columna&gt; un valor fijo de los registros nuevos. Maneja el estado (buscar, crear, editar,
    ''' duplicar), arma el filtro de búsqueda con los campos llenos y guarda el registro.
    ''' </summary>
    Public Class formularioASCX
        Inherits UserControl

        ''' <summary>Se guardó un registro ("guardarRegistro") o se pide filtrar la grilla.</summary>
        Public Event ActualizaGrilla(ByVal sender As Object, ByVal e As EventArgs)

        Protected WithEvents btn_guardar As Button
        Protected WithEvents lbl_error As Label

        Public Property popup As samm_controles.controles_general_popup
        Public Property a_bln_puedeBuscar As Boolean
        Public Property a_bln_puedeCrear As Boolean
        Public Property a_bln_puedeEditar As Boolean
        Public Property a_bln_atributoObligatorio As Boolean
        ''' <summary>Identificador de los registros que trae la aplicación; los documentos no lo tienen.</summary>
        Public Property a_str_uid As String

        Public Property a_int_idRegistroSeleccionado As Integer
            Get
                Return CInt(If(ViewState("a_int_idRegistroSeleccionado"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("a_int_idRegistroSeleccionado") = value
            End Set
        End Property

        Public Property a_enu_estadoFormulario As samm_logica.enu_estadoFormulario
            Get
                Return CType(If(ViewState("a_enu_estadoFormulario"), samm_logica.enu_estadoFormulario.buscar), samm_logica.enu_estadoFormulario)
            End Get
            Set(ByVal value As samm_logica.enu_estadoFormulario)
                ViewState("a_enu_estadoFormulario") = value
                s_cambiarEstadoControles()
            End Set
        End Property

        ''' <summary>El estado del documento no deja editarlo.</summary>
        Public Property a_bln_bloqueado As Boolean
            Get
                Return CBool(If(ViewState("a_bln_bloqueado"), False))
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bln_bloqueado") = value
            End Set
        End Property

        ''' <summary>Se eligió la prioridad en esta petición: solo entonces, al editar, el formulario recalcula la fecha límite.</summary>
        Public Property a_bln_prioridadElegida As Boolean

        ''' <summary>Argumento que el formulario devuelve a la página con "guardarRegistro".</summary>
        Public Property a_str_argumento As String

        ''' <summary>Tabla del formulario: el nombre de su archivo.</summary>
        Protected Overridable ReadOnly Property a_str_tabla As String
            Get
                Return IO.Path.GetFileNameWithoutExtension(AppRelativeVirtualPath)
            End Get
        End Property

        ''' <summary>Etiqueta donde el formulario muestra el resultado de guardar.</summary>
        Protected Overridable ReadOnly Property a_lbl_mensaje As Label
            Get
                Return lbl_error
            End Get
        End Property

        Private ReadOnly Property a_arr_campos As IEnumerable(Of Control)
            Get
                Return f_arr_campos(Me).Where(Function(c) TypeOf c Is TextBox OrElse TypeOf c Is CheckBox)
            End Get
        End Property

        ''' <summary>Campos de lista (bus_&lt;columna sin id_&gt;), fecha (fec_) y opciones (rbl_) del formulario.</summary>
        Private ReadOnly Property a_arr_camposControl As IEnumerable(Of Control)
            Get
                Return f_arr_campos(Me).Where(Function(c) TypeOf c Is samm_controles.controles_busquedaAvanzada OrElse
                                                  TypeOf c Is samm_controles.controles_general_fechaAvanzada OrElse TypeOf c Is RadioButtonList)
            End Get
        End Property

        ''' <summary>Controles del formulario, sin entrar en los de sus controles de usuario.</summary>
        Private Function f_arr_campos(ByVal p_ctl As Control) As IEnumerable(Of Control)
            Return p_ctl.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(If(TypeOf c Is UserControl, {}, f_arr_campos(c))))
        End Function

        ''' <summary>Columna del campo: su ID sin el prefijo (las listas bus_x guardan id_x).</summary>
        Private Shared Function f_str_columna(ByVal p_ctl As Control) As String
            Return If(TypeOf p_ctl Is samm_controles.controles_busquedaAvanzada, "id_", "") & p_ctl.ID.Substring(p_ctl.ID.IndexOf("_"c) + 1)
        End Function

        ''' <summary>Valor de un campo de lista, fecha u opciones (Nothing si está vacío).</summary>
        Private Shared Function f_obj_valorControl(ByVal p_ctl As Control) As Object
            If TypeOf p_ctl Is samm_controles.controles_busquedaAvanzada Then
                Dim l_int As Integer = CType(p_ctl, samm_controles.controles_busquedaAvanzada).ValorSeleccionado
                Return If(l_int > 0, CObj(l_int), Nothing)
            ElseIf TypeOf p_ctl Is samm_controles.controles_general_fechaAvanzada Then
                Dim l_dat As Date = CType(p_ctl, samm_controles.controles_general_fechaAvanzada).FechaSeleccionada
                Return If(l_dat = Date.MinValue, Nothing, CObj(l_dat))
            End If
            Dim l_str As String = CType(p_ctl, RadioButtonList).SelectedValue
            Return If(l_str = "", Nothing, CObj(l_str = "1"))
        End Function

        Private Shared Sub s_valorControl(ByVal p_ctl As Control, ByVal p_obj As Object)
            If TypeOf p_ctl Is samm_controles.controles_busquedaAvanzada Then
                CType(p_ctl, samm_controles.controles_busquedaAvanzada).ValorSeleccionado = CInt(If(p_obj, 0))
            ElseIf TypeOf p_ctl Is samm_controles.controles_general_fechaAvanzada Then
                CType(p_ctl, samm_controles.controles_general_fechaAvanzada).FechaSeleccionada = CDate(If(p_obj, Date.MinValue))
            Else
                CType(p_ctl, RadioButtonList).SelectedValue = If(CBool(If(p_obj, False)), "1", "0")
            End If
        End Sub

        Protected Function f_obj_registro(ByVal p_int_id As Integer) As RegistroBD
            Dim l_typ As Type = GetType(RegistroBD).Assembly.GetType("capadatos.samm_datos." & a_str_tabla, True)
            Return CType(Activator.CreateInstance(l_typ, p_int_id, web.f_int_usuarioActual()), RegistroBD)
        End Function

        Private Shared Function f_pro_propiedad(ByVal p_obj As RegistroBD, ByVal p_str_columna As String) As Reflection.PropertyInfo
            Return p_obj.GetType().GetProperties().FirstOrDefault(Function(p) p.Name.StartsWith("a_") AndAlso p.CanWrite AndAlso
                p.Name.Substring(p.Name.IndexOf("_"c, 2) + 1).Equals(p_str_columna, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Muestra el registro de id dado; con 0 limpia los campos, salvo al duplicar (que parte de los del registro).</summary>
        Public Sub s_enlazar(ByVal p_id As Integer)
            a_int_idRegistroSeleccionado = p_id
            a_lbl_mensaje.Text = ""
            If p_id <= 0 Then
                If a_enu_estadoFormulario <> samm_logica.enu_estadoFormulario.duplicar Then s_limpiarControles()
                s_cambiarEstadoControles()
                Return
            End If
            Dim l_obj As RegistroBD = f_obj_registro(p_id)
            For Each l_ctl As Control In a_arr_campos
                Dim l_pro As Reflection.PropertyInfo = f_pro_propiedad(l_obj, f_str_columna(l_ctl))
                If l_pro Is Nothing Then Continue For
                Dim l_obj_valor As Object = l_pro.GetValue(l_obj, Nothing)
                If TypeOf l_ctl Is CheckBox Then
                    CType(l_ctl, CheckBox).Checked = CBool(l_obj_valor)
                ElseIf TypeOf l_obj_valor Is Date Then
                    CType(l_ctl, TextBox).Text = If(CDate(l_obj_valor) = Date.MinValue, "", CDate(l_obj_valor).ToString("yyyy-MM-dd"))
                Else
                    CType(l_ctl, TextBox).Text = CStr(If(l_obj_valor, ""))
                End If
            Next
            For Each l_ctl As Control In a_arr_camposControl
                Dim l_pro As Reflection.PropertyInfo = f_pro_propiedad(l_obj, f_str_columna(l_ctl))
                If l_pro IsNot Nothing Then s_valorControl(l_ctl, l_pro.GetValue(l_obj, Nothing))
            Next
            a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.editar
        End Sub

        ''' <summary>Bloquea o libera la edición del registro.</summary>
        Public Sub s_establecerBloqueo(ByVal p_bln_bloquear As Boolean)
            a_bln_bloqueado = p_bln_bloquear
            s_cambiarEstadoControles()
        End Sub

        ''' <summary>Vacía los campos, también los de lista, fecha y opciones.</summary>
        Public Overridable Sub s_limpiarControles()
            For Each l_ctl As Control In a_arr_campos
                If TypeOf l_ctl Is CheckBox Then CType(l_ctl, CheckBox).Checked = False Else CType(l_ctl, TextBox).Text = ""
            Next
            For Each l_ctl As Control In a_arr_camposControl
                If TypeOf l_ctl Is RadioButtonList Then CType(l_ctl, RadioButtonList).ClearSelection() Else s_valorControl(l_ctl, Nothing)
            Next
        End Sub

        ''' <summary>Deja los campos listos para escribir un criterio de búsqueda.</summary>
        Public Sub s_mostrarControlesBusqueda()
            If a_enu_estadoFormulario <> samm_logica.enu_estadoFormulario.buscar Then a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.buscar
            s_verControlesBusqueda(True)
        End Sub

        ''' <summary>Oculta los campos que solo sirven para buscar (x_bus, x_busDesde, x_busA).</summary>
        Public Sub s_ocultarControlesBusqueda()
            s_verControlesBusqueda(False)
        End Sub

        Private Sub s_verControlesBusqueda(ByVal p_bln As Boolean)
            For Each l_ctl As Control In f_arr_campos(Me).Where(Function(c) c.ID IsNot Nothing AndAlso (c.ID.EndsWith("_bus") OrElse c.ID.EndsWith("_busDesde") OrElse c.ID.EndsWith("_busA")))
                l_ctl.Visible = p_bln
            Next
        End Sub

        ''' <summary>Apaga la validación de los campos obligatorios (al ver o buscar).</summary>
        Public Sub s_quitarPropiedadesEdicion()
            For Each l_val As BaseValidator In f_arr_campos(Me).OfType(Of BaseValidator)()
                l_val.Enabled = False
            Next
        End Sub

        ''' <summary>Enciende la validación de los campos obligatorios (al crear o editar).</summary>
        Public Sub s_controlesEdicion()
            For Each l_val As BaseValidator In f_arr_campos(Me).OfType(Of BaseValidator)()
                l_val.Enabled = True
            Next
        End Sub

        ''' <summary>Marca como obligatorias (clase lbl_obligatorio) las etiquetas lbl_&lt;columna&gt; de los campos con validador rfv_&lt;columna&gt;.</summary>
        Public Sub camposRequeridosObligatorios()
            For Each l_rfv As RequiredFieldValidator In f_arr_campos(Me).OfType(Of RequiredFieldValidator)()
                Dim l_lbl As Label = TryCast(FindControl("lbl_" & f_str_columna(l_rfv)), Label)
                If l_lbl IsNot Nothing Then l_lbl.CssClass = "lbl_obligatorio"
            Next
        End Sub

        ''' <summary>La fecha de cierre (fec_fechaCierre_ff) solo se ve al ver o buscar, no al crear o editar.</summary>
        Public Sub s_esconderCampoFechaCierre()
            Dim l_bln As Boolean = a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.buscar OrElse a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.seleccionado
            For Each l_str As String In {"fec_fechaCierre_ff", "lbl_fechaCierre_ff"}
                If FindControl(l_str) IsNot Nothing Then FindControl(l_str).Visible = l_bln
            Next
        End Sub

        ''' <summary>Un documento cuyo estado no deja editarlo se muestra solo para ver.</summary>
        Public Sub s_estrategiaDocumento()
            If a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.editar AndAlso Not samm_logica.Documento.f_bln_puedeEditar(a_int_idRegistroSeleccionado) Then
                a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.seleccionado
            End If
        End Sub

        ''' <summary>Ayuda de los campos: cada uno muestra como ToolTip el texto de su etiqueta.</summary>
        Public Sub establecerToolTipAyuda()
            s_toolTipAyuda(True)
        End Sub

        Public Sub quitarToolTipAyuda()
            s_toolTipAyuda(False)
        End Sub

        Private Sub s_toolTipAyuda(ByVal p_bln As Boolean)
            For Each l_lbl As Label In f_arr_campos(Me).OfType(Of Label)().Where(Function(l) l.ID IsNot Nothing AndAlso l.ID.StartsWith("lbl_"))
                Dim l_str_columna As String = l_lbl.ID.Substring(4)
                For Each l_ctl As Control In {FindControl("txt_" & l_str_columna), FindControl("bus_" & l_str_columna.Replace("id_", "")), FindControl("fec_" & l_str_columna), FindControl("rbl_" & l_str_columna)}
                    If TypeOf l_ctl Is WebControl Then CType(l_ctl, WebControl).ToolTip = If(p_bln, l_lbl.Text, "")
                    If TypeOf l_ctl Is UserControl Then CType(l_ctl, UserControl).Attributes("title") = If(p_bln, l_lbl.Text, "")
                Next
            Next
        End Sub

        ''' <summary>La lista de contactos (busContactos) muestra solo los del tercero del que el usuario es contacto.</summary>
        Public Sub s_filtroContacto(ByVal p_str_filtro As String)
            Dim l_bus As samm_controles.controles_busquedaContactos = TryCast(FindControl("busContactos"), samm_controles.controles_busquedaContactos)
            If l_bus Is Nothing Then Return
            l_bus.a_str_filtroTemporal = "c.id_tercero in (select id_tercero from ter_contacto where id_usuario = " & web.f_int_usuarioActual() & " and active = 1)" & If(p_str_filtro = "", "", " and " & p_str_filtro)
            l_bus.s_enlazar()
        End Sub

        ''' <summary>Pone el foco en el elemento de ClientID dado.</summary>
        Public Sub SetFocus(ByVal p_str_clientID As String)
            Page.SetFocus(p_str_clientID)
        End Sub

        ''' <summary>Avisa a la página que se guardó un registro o que filtre su grilla.</summary>
        Protected Sub OnActualizaGrilla(ByVal e As CommandEventArgs)
            RaiseEvent ActualizaGrilla(Me, e)
        End Sub

        ''' <summary>Habilita los campos y el botón guardar según el estado y los permisos.</summary>
        Protected Overridable Sub s_cambiarEstadoControles()
            Dim l_enu As samm_logica.enu_estadoFormulario = a_enu_estadoFormulario
            Dim l_bln_guarda As Boolean = ((l_enu = samm_logica.enu_estadoFormulario.creando OrElse l_enu = samm_logica.enu_estadoFormulario.duplicar) AndAlso a_bln_puedeCrear) OrElse
                                          (l_enu = samm_logica.enu_estadoFormulario.editar AndAlso a_bln_puedeEditar AndAlso Not a_bln_bloqueado)
            If btn_guardar IsNot Nothing Then btn_guardar.Visible = l_bln_guarda
            For Each l_ctl As WebControl In a_arr_campos.Cast(Of WebControl)
                l_ctl.Enabled = l_bln_guarda OrElse l_enu = samm_logica.enu_estadoFormulario.buscar
            Next
        End Sub

        ''' <summary>
        ''' Filtro SQL con los campos llenos (texto: contiene; casilla: marcada; x y x_bus: de x a x_bus;
        ''' lista: ese registro; fecha: ese día).
        ''' </summary>
        Public Function f_str_obtenerFiltro() As String
            Dim l_lst As New List(Of String)
            For Each l_ctl As Control In a_arr_campos
                If TypeOf l_ctl Is CheckBox Then
                    If CType(l_ctl, CheckBox).Checked Then l_lst.Add(f_str_columna(l_ctl) & "=1")
                ElseIf CType(l_ctl, TextBox).Text.Trim() <> "" Then
                    Dim l_txt_hasta As TextBox = TryCast(FindControl(l_ctl.ID & "_bus"), TextBox)
                    If l_ctl.ID.EndsWith("_bus") Then
                        l_lst.Add(f_str_columna(l_ctl).Substring(0, f_str_columna(l_ctl).Length - 4) & " <= " & f_str_numero(CType(l_ctl, TextBox).Text))
                    ElseIf l_txt_hasta IsNot Nothing AndAlso l_txt_hasta.Visible Then
                        l_lst.Add(f_str_columna(l_ctl) & " >= " & f_str_numero(CType(l_ctl, TextBox).Text))
                    Else
                        l_lst.Add(f_str_columna(l_ctl) & " like '%" & CType(l_ctl, TextBox).Text.Trim().Replace("'", "''") & "%'")
                    End If
                End If
            Next
            Dim l_obj_registro As RegistroBD = f_obj_registro(0)
            For Each l_ctl As Control In a_arr_camposControl.Where(Function(c) c.Visible AndAlso f_pro_propiedad(l_obj_registro, f_str_columna(c)) IsNot Nothing)
                Dim l_obj As Object = f_obj_valorControl(l_ctl)
                If TypeOf l_obj Is Date Then
                    l_lst.Add(f_str_columna(l_ctl) & " >= '" & CDate(l_obj).ToString("yyyy-MM-dd") & "' and " & f_str_columna(l_ctl) & " < '" & CDate(l_obj).AddDays(1).ToString("yyyy-MM-dd") & "'")
                ElseIf l_obj IsNot Nothing Then
                    l_lst.Add(f_str_columna(l_ctl) & "=" & If(TypeOf l_obj Is Boolean, If(CBool(l_obj), "1", "0"), CStr(l_obj)))
                End If
            Next
            Return String.Join(" and ", l_lst)
        End Function

        ''' <summary>El número escrito (en la cultura del usuario) como literal SQL; 0 si no es un número.</summary>
        Private Shared Function f_str_numero(ByVal p_str As String) As String
            Dim l_dbl As Double
            Double.TryParse(p_str.Trim(), l_dbl)
            Return l_dbl.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Guarda el registro: nuevo al crear o duplicar, si no el actual; luego avisa a la página.</summary>
        Public Sub s_guardarFormulario()
            Page.Validate()
            If Not Page.IsValid Then Return
            Dim l_bln_nuevo As Boolean = a_enu_estadoFormulario <> samm_logica.enu_estadoFormulario.editar
            Dim l_obj As RegistroBD = f_obj_registro(If(l_bln_nuevo, 0, a_int_idRegistroSeleccionado))
            Try
                For Each l_ctl As Control In f_arr_campos(Me)
                    Dim l_pro As Reflection.PropertyInfo = If(TypeOf l_ctl Is TextBox OrElse TypeOf l_ctl Is CheckBox OrElse (l_bln_nuevo AndAlso TypeOf l_ctl Is HiddenField),
                                                             f_pro_propiedad(l_obj, f_str_columna(l_ctl)), Nothing)
                    If l_pro Is Nothing Then Continue For
                    Dim l_obj_valor As Object
                    If TypeOf l_ctl Is CheckBox Then
                        l_obj_valor = CType(l_ctl, CheckBox).Checked
                    Else
                        Dim l_str As String = If(TypeOf l_ctl Is TextBox, CType(l_ctl, TextBox).Text, CType(l_ctl, HiddenField).Value).Trim()
                        l_obj_valor = If(l_str = "" AndAlso l_pro.PropertyType IsNot GetType(String), Activator.CreateInstance(l_pro.PropertyType), CTypeDynamic(l_str, l_pro.PropertyType))
                    End If
                    l_pro.SetValue(l_obj, l_obj_valor, Nothing)
                Next
                For Each l_ctl As Control In a_arr_camposControl
                    Dim l_pro As Reflection.PropertyInfo = f_pro_propiedad(l_obj, f_str_columna(l_ctl))
                    If l_pro Is Nothing OrElse (TypeOf l_ctl Is samm_controles.controles_busquedaAvanzada AndAlso CType(l_ctl, samm_controles.controles_busquedaAvanzada).a_bol_deshabilitar) Then Continue For
                    Dim l_obj_valor As Object = f_obj_valorControl(l_ctl)
                    l_pro.SetValue(l_obj, If(l_obj_valor Is Nothing, Activator.CreateInstance(l_pro.PropertyType), l_obj_valor), Nothing)
                Next
            Catch ex As InvalidCastException
                a_lbl_mensaje.Text = ex.Message
                Return
            End Try
            Dim l_str_error As String = If(l_bln_nuevo, l_obj.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual(a_str_tabla), Nothing), l_obj.f_strActualizar(Nothing))
            a_lbl_mensaje.Text = l_str_error
            If l_str_error <> "" Then Return
            a_int_idRegistroSeleccionado = l_obj.a_int_id
            a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.editar
            RaiseEvent ActualizaGrilla(Me, New CommandEventArgs("guardarRegistro", ""))
        End Sub

        Protected Sub btn_guardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_guardar.Click
            s_guardarFormulario()
        End Sub

        ''' <summary>Pone el foco en el primer campo habilitado.</summary>
        Public Overrides Sub Focus()
            Dim l_ctl As WebControl = a_arr_campos.Cast(Of WebControl).FirstOrDefault(Function(c) c.Enabled)
            If l_ctl IsNot Nothing Then l_ctl.Focus()
        End Sub

    End Class

End Namespace
