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

        ''' <summary>Tabla del formulario: el nombre de su archivo.</summary>
        Protected ReadOnly Property a_str_tabla As String
            Get
                Return IO.Path.GetFileNameWithoutExtension(AppRelativeVirtualPath)
            End Get
        End Property

        Private ReadOnly Property a_arr_campos As IEnumerable(Of Control)
            Get
                Return f_arr_campos(Me).Where(Function(c) TypeOf c Is TextBox OrElse TypeOf c Is CheckBox)
            End Get
        End Property

        Private Function f_arr_campos(ByVal p_ctl As Control) As IEnumerable(Of Control)
            Return p_ctl.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(f_arr_campos(c)))
        End Function

        ''' <summary>Columna del campo: su ID sin el prefijo.</summary>
        Private Shared Function f_str_columna(ByVal p_ctl As Control) As String
            Return p_ctl.ID.Substring(p_ctl.ID.IndexOf("_"c) + 1)
        End Function

        Private Function f_obj_registro(ByVal p_int_id As Integer) As RegistroBD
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
            lbl_error.Text = ""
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
            a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.editar
        End Sub

        ''' <summary>Bloquea o libera la edición del registro.</summary>
        Public Sub s_establecerBloqueo(ByVal p_bln_bloquear As Boolean)
            a_bln_bloqueado = p_bln_bloquear
            s_cambiarEstadoControles()
        End Sub

        ''' <summary>Vacía los campos.</summary>
        Public Overridable Sub s_limpiarControles()
            For Each l_ctl As Control In a_arr_campos
                If TypeOf l_ctl Is CheckBox Then CType(l_ctl, CheckBox).Checked = False Else CType(l_ctl, TextBox).Text = ""
            Next
        End Sub

        ''' <summary>Deja los campos listos para escribir un criterio de búsqueda.</summary>
        Public Sub s_mostrarControlesBusqueda()
            a_enu_estadoFormulario = samm_logica.enu_estadoFormulario.buscar
        End Sub

        ''' <summary>Habilita los campos y el botón guardar según el estado y los permisos.</summary>
        Protected Overridable Sub s_cambiarEstadoControles()
            Dim l_enu As samm_logica.enu_estadoFormulario = a_enu_estadoFormulario
            Dim l_bln_guarda As Boolean = ((l_enu = samm_logica.enu_estadoFormulario.creando OrElse l_enu = samm_logica.enu_estadoFormulario.duplicar) AndAlso a_bln_puedeCrear) OrElse
                                          (l_enu = samm_logica.enu_estadoFormulario.editar AndAlso a_bln_puedeEditar AndAlso Not a_bln_bloqueado)
            btn_guardar.Visible = l_bln_guarda
            For Each l_ctl As WebControl In a_arr_campos.Cast(Of WebControl)
                l_ctl.Enabled = l_bln_guarda OrElse l_enu = samm_logica.enu_estadoFormulario.buscar
            Next
        End Sub

        ''' <summary>Filtro SQL con los campos llenos (texto: contiene; casilla: marcada).</summary>
        Public Function f_str_obtenerFiltro() As String
            Dim l_lst As New List(Of String)
            For Each l_ctl As Control In a_arr_campos
                If TypeOf l_ctl Is CheckBox Then
                    If CType(l_ctl, CheckBox).Checked Then l_lst.Add(f_str_columna(l_ctl) & "=1")
                ElseIf CType(l_ctl, TextBox).Text.Trim() <> "" Then
                    l_lst.Add(f_str_columna(l_ctl) & " like '%" & CType(l_ctl, TextBox).Text.Trim().Replace("'", "''") & "%'")
                End If
            Next
            Return String.Join(" and ", l_lst)
        End Function

        ''' <summary>Guarda el registro: nuevo al crear o duplicar, si no el actual; luego avisa a la página.</summary>
        Public Sub s_guardarFormulario()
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
            Catch ex As InvalidCastException
                lbl_error.Text = ex.Message
                Return
            End Try
            Dim l_str_error As String = If(l_bln_nuevo, l_obj.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual(a_str_tabla), Nothing), l_obj.f_strActualizar(Nothing))
            lbl_error.Text = l_str_error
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
