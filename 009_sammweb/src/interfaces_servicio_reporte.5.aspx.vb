Imports capadatos.samm_datos
Imports samm_logica
Imports samm_web.web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class interfaces_servicio_reporte
    Inherits FormularioASPX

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

            ' Required-text validation starts off and each case turns it back on from obligatorio.
            ' Cases 4, 9 and 10 never touch it, so they rely on rfv_lista instead.
            rfv_texto.Enabled = False
            ' The type name is compared because a DBNull section means the row only labels a
            ' group, so every input is hidden and both validators are turned off.
            If CType(e.Row.DataItem, DataRowView).Row("cat_atributo_id_seccionAtributo").GetType.ToString = "System.DBNull" Then
                txt_descList.Visible = False
                txt_valor.Visible = False
                drp_valor.Visible = False
                chb_valor.Visible = False
                txt_hora.Visible = False
                rfv_texto.Enabled = False
                rfv_lista.Enabled = False
            Else

                ' Each attribute type gets its own input. Case 3 uses a date box plus a time box,
                ' 4, 9 and 10 a dropdown with a detail box, 5 a checkbox list, 2 a numeric box, 1
                ' a text box and 6 a multiline box. Any other type shows no input.
                Select Case CInt(CType(e.Row.DataItem, DataRowView).Row("cat_atributo_id_tipoAtributo"))
                    Case 3
                        rev_numerico.Enabled = False
                        txt_valor.CssClass = "form_datetime form-control"
                        txt_hora.CssClass = "form-control grid time"
                        drp_valor.Visible = False
                        chb_valor.Visible = False
                        txt_descList.Visible = False
                        txt_valor.Style.Item("width") = "20%"
                        ' The stored value is split on its first space, with the date part going
                        ' to this box and the time part to txt_hora. A value with no space leaves
                        ' txt_hora empty, because the index error below is swallowed.
                        txt_valor.Text = CType(e.Row.DataItem, DataRowView).Row("valor").split(" ")(0)
                        Try
                            txt_hora.Text = CType(e.Row.DataItem, DataRowView).Row("valor").split(" ")(1)
                        Catch ex As Exception

                        End Try
                        ' The obligatorio column decides whether the date is required.
                        rfv_texto.Enabled = CType(e.Row.DataItem, DataRowView).Row("obligatorio")
                        txt_hora.Visible = True
                        txt_hora.Style("width") = "10%"
                        txt_hora.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "ph_formatoHora"))
                        txt_valor.Attributes.Add("placeholder", f_str_textoDesdeArchivoRecurso("res_etiquetas_doc", "ph_formatoFecha"))
                    Case 4, 9, 10
                        rev_numerico.Enabled = False
                        ' The fourth argument is 0 when no row in the whole table has id>0 and 1
                        ' otherwise, so it reflects the table and not this row.
                        s_bindControl(CType(e.Row.DataItem, DataRowView).Row("id_atributo"), drp_valor, CType(e.Row.DataItem, DataRowView).Row("pruebaCheckList_atributo"), IIf(CType(e.Row.DataItem, DataRowView).Row.Table.Select("id>0").Length = 0, 0, 1), CType(e.Row.DataItem, DataRowView).Row("valor"))
                        drp_valor.CssClass = "form-control"
                        chb_valor.Visible = False
                        txt_valor.Visible = False
                        txt_descList.Visible = True
                        txt_descList.Text = CType(e.Row.DataItem, DataRowView).Row("valor")
                        ' The default is applied after s_bindControl so the list already holds its
                        ' items. A non-numeric valorDefecto is ignored.
                        If CType(e.Row.DataItem, DataRowView).Row("valorDefecto") <> "" Then
                            If IsNumeric(CType(e.Row.DataItem, DataRowView).Row("valorDefecto")) Then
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
                            ' The client check is wired only for required lists, so optional
                            ' checkbox lists post back without client validation.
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
                            ' CInt rounds to even, so "12.6" shows 13 and "12.5" shows 12. A value
                            ' CInt cannot convert leaves the box empty instead of failing the row.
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
            ' This runs after the Select and overwrites any text a case put in txt_valor. Unsaved
            ' rows, where id is "0" or empty, show valordefecto, and saved rows show valor. Rows
            ' with hidden txt_valor (cases 5, 4, 9, 10 and unknown types) keep what their case
            ' set.
            If txt_valor.Visible = True Then

                If CType(e.Row.DataItem, DataRowView).Row("id").ToString = "0" Or String.IsNullOrEmpty(CType(e.Row.DataItem, DataRowView).Row("id").ToString) Then
                    txt_valor.Text = CType(e.Row.DataItem, DataRowView).Row("valordefecto")
                Else
                    txt_valor.Text = CType(e.Row.DataItem, DataRowView).Row("valor")
                End If

            End If
        End If
    End Sub
    Protected Sub grd_tiempos_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grd_tiempos.RowCommand

        '****3.0.15*************
        Dim cont As Integer = a_dtt_actividades.Rows.Count
        If e.CommandName = "eliminar" Then
            ' The command argument must match an existing id. Select returns an empty array
            ' otherwise, and (0) throws.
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

        ' This runs for every command, so the activity's checkbox is cleared in both lists even
        ' when no row was removed.
        For Each itm As ListItem In cbl_actividades.Items
            If itm.Value = e.CommandArgument Then itm.Selected = False
        Next
        For Each itm As ListItem In cbl_actividadesTodas.Items
            If itm.Value = e.CommandArgument Then itm.Selected = False
        Next
    End Sub

    ''' <summary>
    ''' The row must carry valormaximo, valorminimo, ultimo_valor and fecha_ff. The values are
    ''' written into the table as they are.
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
    ''' The given text is shown under the same maximum label used by f_str_HTMLDetalleAtributo.
    ''' </summary>
    Private Function f_str_HTMLDetalleAtributoControl(ByVal p_str_cadena As String) As String
        Dim l_str_html As String = "<table>"
        l_str_html &= "<tr><td class='text-primary'><label>" & f_str_textoDesdeArchivoRecurso("res_nombrecolumna", "maximo") & ":</label></td><td>" & p_str_cadena & " </td></tr>"
        l_str_html &= "</table>"

        Return l_str_html
    End Function

    Protected Sub lnk_guardar_Click(sender As Object, e As EventArgs) Handles lnk_guardar.Click
        '********4.0****************
        If Request.QueryString("idot") <> Nothing Then

            ' The loader is hidden before any outcome, so it stays hidden whether saving succeeds
            ' or errors are shown.
            lnk_guardar.ValidationGroup = "atr"
            loaderG.Attributes.Add("style", "display:none")
            ' Each check returns "" on success or an HTML list of messages. The time adjustment
            ' runs only after validations pass.
            Dim t_str As String = f_str_validaciones()
            If t_str = "" Then
                s_verificarReporte()
                t_str = f_str_ajustarTiempoGuardar()
                ''*************************Ajusta el time al momento de guardar
                If t_str = "" Then
                    ' Reminders are inserted before the report. t_str is passed by reference and
                    ' comes back holding the result of the last insert.
                    s_crearRecordatorio(Request.QueryString("idot"), t_str)
                    s_crearreporte()
                Else
                    msg_Error.Visible = True
                    msg_Error.InnerHtml = t_str
                End If

            Else
                msg_Error.Visible = True
                msg_Error.InnerHtml = t_str
            End If
        ElseIf Request.QueryString("idProgramacion") <> Nothing Then

            lnk_guardar.ValidationGroup = "atr"
            loaderG.Attributes.Add("style", "display:none")
            Dim t_str As String = f_str_validaciones()
            If t_str = "" Then
                t_str = f_str_ajustarTiempoGuardar()
                ''*************************Ajusta el time al momento de guardar
                If t_str = "" Then
                    s_crearreporteProgramacion()
                Else
                    msg_Error.Visible = True
                    msg_Error.InnerHtml = t_str
                End If
            Else
                msg_Error.Visible = True
                msg_Error.InnerHtml = t_str
            End If
        Else
            msg_Error.Visible = True
            ' Neither idot nor idProgramacion was given, so nothing is saved.
            msg_Error.InnerHtml = "<li>" & f_str_textoDesdeArchivoRecurso("res_mensajes", "reporteDSinOT") & "</li>"
        End If
    End Sub

    ''' <summary>
    ''' Each reminder is created only when its box is checked and its text is not empty. Both date
    ''' fields take the current time, and the current user is recorded as both original and current
    ''' user.
    ''' </summary>
    Public Sub s_crearRecordatorio(ByVal p_int_idOT As Integer, ByRef t_str As String)
        ''Se crea documento recordatorio
        If chb_recordarCompromiso.Checked AndAlso txt_compromisos.Text <> "" Then
            Dim l_doc_documentoComentario_compromiso As New doc_documentoComentario(0, f_int_usuarioActual())
            With l_doc_documentoComentario_compromiso
                .a_str_documentoComentario = f_str_textoDesdeArchivoRecurso("res_metadata", "ort_reportetecnico_compromisos")
                .a_int_id_documento = p_int_idOT
                .a_dat_fechaRecordar_fh = CType(DateTime.Now, Date)
                .a_dat_fechaOriginal = CType(DateTime.Now, Date)
                .a_int_id_usuarioOriginal = f_int_usuarioActual()
                .a_int_id_usuario = f_int_usuarioActual()
                .a_str_comentario = Me.txt_compromisos.Text
                ' The result replaces t_str, so when both reminders are inserted only the
                ' recommendation's result remains.
                t_str = .f_strInsertar(f_str_licencia(True), f_str_empresaActual("doc_documentoComentario"), Nothing)
            End With
        End If
        If chb_recordarRecomendaciones.Checked AndAlso txt_recomendaciones.Text <> "" Then
            Dim l_doc_documentoComentario_recomendacion As New doc_documentoComentario(0, f_int_usuarioActual())
            With l_doc_documentoComentario_recomendacion
                .a_str_documentoComentario = f_str_textoDesdeArchivoRecurso("res_metadata", "ort_reportetecnico_recomendaciones")
                .a_int_id_documento = p_int_idOT
                .a_dat_fechaRecordar_fh = CType(DateTime.Now, Date)
                .a_dat_fechaOriginal = CType(DateTime.Now, Date)
                .a_int_id_usuarioOriginal = f_int_usuarioActual()
                .a_int_id_usuario = f_int_usuarioActual()
                .a_str_comentario = Me.txt_recomendaciones.Text
                t_str = .f_strInsertar(f_str_licencia(True), f_str_empresaActual("doc_documentoComentario"), Nothing)
            End With
        End If
    End Sub

    Protected Sub drp_subCat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drp_subCat.SelectedIndexChanged
        Dim l_str_where As String = ""
        ' The "0" option means no subcategory, so the empty filter loads every expense.
        If drp_subCat.SelectedValue <> "0" Then
            Dim l_drp_subCat As Integer = CInt(drp_subCat.SelectedValue)
            ' The integer conversion means only a number is placed in the filter text, and a
            ' non-numeric value throws here. The fragment starts with "and" because s_cargarGastos
            ' appends it to its own condition.
            l_str_where = "and cat_catalogo_otro_id_subTipoCatalogo = " & l_drp_subCat & ""
            s_cargarGastos(l_str_where)
        Else
            s_cargarGastos(l_str_where)
        End If
    End Sub

    Protected Sub drp_gastos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles drp_gastos.SelectedIndexChanged

        If drp_gastos.SelectedValue <> "0" Then
            ' The new row is appended at the end, which is why the lines below address Rows.Count
            ' - 1.
            a_dtt_gastos.Rows.Add(a_dtt_gastos.NewRow)
            a_dtt_gastos.Rows(a_dtt_gastos.Rows.Count - 1).Item("gasto") = drp_gastos.SelectedItem.Text
            ' The option value has the form "id-code", so "15-A7" gives id 15 and inventory code
            ' A7. A code holding another dash keeps only its first segment, and a value with no
            ' dash throws at index 1.
            a_dtt_gastos.Rows(a_dtt_gastos.Rows.Count - 1).Item("id") = drp_gastos.SelectedValue.Split("-")(0)
            a_dtt_gastos.Rows(a_dtt_gastos.Rows.Count - 1).Item("codigoinventario") = drp_gastos.SelectedValue.Split("-")(1)
            ' Quantity starts at 0 and the unit value comes from the catalog item's cost.
            a_dtt_gastos.Rows(a_dtt_gastos.Rows.Count - 1).Item("cantidad") = 0
            a_dtt_gastos.Rows(a_dtt_gastos.Rows.Count - 1).Item("valor") = (New cat_catalogo_otro(CInt(drp_gastos.SelectedValue.Split("-")(0)), -1).a_dbl_costo)
        End If
        grd_gastos.DataSource = a_dtt_gastos
        grd_gastos.DataBind()
        ' Resetting to "0" lets the same expense be picked again, since choosing the already
        ' selected option raises no change event.
        drp_gastos.SelectedValue = "0"
    End Sub

    Protected Sub grd_gastos_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grd_gastos.RowCommand
        If e.CommandName = "eliminar" Then
            ' As with activities, the argument must match one id or (0) throws. Only the first
            ' match is removed.
            a_dtt_gastos.Rows.Remove(a_dtt_gastos.Select("id='" & e.CommandArgument & "'")(0))
        End If
        grd_gastos.DataSource = a_dtt_gastos
        grd_gastos.DataBind()
    End Sub

    Protected Sub grd_falla_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grd_falla.RowCommand
        If e.CommandName = "eliminar" Then
            ' Only the first failure row with this id is removed, and a missing id throws.
            a_dtt_fallas.Rows.Remove(a_dtt_fallas.Select("id='" & e.CommandArgument & "'")(0))
        End If
        grd_falla.DataSource = a_dtt_fallas
        grd_falla.DataBind()
    End Sub

    Protected Sub lnk_cancela_Click(sender As Object, e As EventArgs) Handles lnk_cancela.Click
        ' This always returns to the work order page. For a scheduled task idot is absent and the
        ' id parameter is empty.
        Response.Redirect(f_str_sitioWeb() & "/forms/doc/doc_documento_ot.aspx?id=" & Request.QueryString("idot"))
    End Sub


End Class
