Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports capadatos.samm_datos
Imports samm_logica
Imports samm_web.web
Imports System.Web.UI.HtmlControls
Imports System.Web

Partial Public Class interfaces_servicio_reporte
    Inherits FormularioASPX

    Private Sub s_cargarchequeo()
        ' Stays True unless no checklist is found by any source below, where it is set to False
        ' and the selector is hidden.
        a_bol_noexisteChequeo = True
        Dim l_dtt_documentoPruebaNoEliminadoPadre As DataTable
        Dim l_dtt_pruebaCheckListCatalogo As DataTable
        Dim l_dtt_todoChequeo As DataTable
        ' The query string must carry a numeric "idot", or CInt throws before anything is loaded.
        Dim l_doc_documentoot = New doc_documento_ot(CInt(Request.QueryString("idot")), -1)

        Dim l_equ_equipo = New equ_equipo(l_doc_documentoot.a_int_id_equipo, -1)
        l_dtt_pruebaCheckListCatalogo = cat_catalogo_equipo_pruebaCheckList.f_dttcat_catalogo_equipo_pruebaCheckListes("id_pruebaCheckList in (select id from cat_pruebaCheckList where active=1 ) and active=1 and [id_catalogo.equipo]=" & l_equ_equipo.a_int_id_catalogo_equipo, "", "id_pruebaCheckList as id_lista,cat_pruebaCheckList_pruebaCheckList as checklist", f_str_empresaActual("equ_equipo"))
        l_dtt_documentoPruebaNoEliminadoPadre = doc_documento_ot_pruebaCheckList.f_dttdoc_documento_ot_pruebaCheckListes("active=1 and [id_documento.ot] = " & l_doc_documentoot.a_int_id & " ", "", "id,id_pruebaCheckList,cat_pruebaCheckList_pruebaCheckList", f_str_empresaActual())
        ' Leaves out checklists already active on this order, so the fallback list never offers
        ' one twice.
        l_dtt_todoChequeo = cat_pruebaCheckList.f_dttcat_pruebaCheckListes("active=1 and id not in(select id_pruebaCheckList from [doc_documento.ot_pruebaCheckList] where active=1 and [id_documento.ot]=" & l_doc_documentoot.a_int_id & ")", "", "id,pruebaCheckList as lista", f_str_empresaActual("cat_pruebaCheckList"))
        ' Sources are tried in order: checklists already on the order, then all unassigned ones
        ' when the catalogue has none, then the equipment catalogue's, then the last query below.
        If l_dtt_documentoPruebaNoEliminadoPadre.Rows.Count > 0 Then
            drp_chequeo.DataSource = l_dtt_documentoPruebaNoEliminadoPadre

            drp_chequeo.DataValueField = "id_pruebaCheckList"
            drp_chequeo.DataTextField = "cat_pruebaCheckList_pruebaCheckList"
            drp_chequeo.DataBind()
            ' Inserted after DataBind, because DataBind replaces the items; value "0" means
            ' nothing chosen.
            drp_chequeo.Items.Insert(0, New ListItem("-Seleccione-", "0"))
            If l_dtt_documentoPruebaNoEliminadoPadre.Rows.Count = 1 Then
                a_bol_mostrarLista = True
                drp_chequeo.SelectedValue = CStr(l_dtt_documentoPruebaNoEliminadoPadre.Rows(0).Item("id_pruebaCheckList"))
                ' The handler is called directly, so it gets Nothing for sender and e and must
                ' read drp_chequeo itself.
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
            ' Same filter as the all-checklists query above, but with the columns aliased id_lista
            ' and lista.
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
    Public Sub s_bindControl(ByVal p_id_atributo As Integer, ByVal p_drp As DropDownList, ByVal p_str_valordefecto As String, ByVal p_int_id As Integer, ByVal p_str_valorEdicion As String)
        p_drp.DataSource = equ_opcionAtributo.f_dttequ_opcionAtributos("id_atributo=" & p_id_atributo, "orden", "id,opcionAtributo", f_str_empresaActual("opcionAtributo"))
        ' "opcionatributo" still finds the column opcionAtributo, because DataTable column lookup
        ' falls back to a case-insensitive match.
        p_drp.DataTextField = "opcionatributo"
        p_drp.DataValueField = "id"
        p_drp.DataBind()
        p_drp.Items.Insert(0, New ListItem(Resources.res_controles.seleccioneLista, "0"))
        ' The default applies only to a new record (p_int_id = 0); otherwise the saved value is
        ' shown.
        If Not String.IsNullOrEmpty(p_str_valordefecto) And p_int_id = 0 Then
            p_drp.SelectedValue = p_str_valordefecto
        Else
            ' SelectedValue must match a bound value or the placeholder "0", or the list throws
            ' ArgumentOutOfRangeException.
            p_drp.SelectedValue = p_str_valorEdicion
        End If

    End Sub
    Public Sub s_bindControl(ByVal p_id_atributo As Integer, ByVal p_chb As CheckBoxList, ByVal p_str_valordefecto As String, ByVal p_int_id As Integer, ByVal p_str_valorEdicion As String)
        p_chb.DataSource = equ_opcionAtributo.f_dttequ_opcionAtributos("id_atributo=" & p_id_atributo, "orden", "id,opcionAtributo", f_str_empresaActual("opcionAtributo"))
        p_chb.DataTextField = "opcionatributo"
        p_chb.DataValueField = "id"
        p_chb.DataBind()
        p_chb.Attributes.Add("style", "width:50%;")
        If Not String.IsNullOrEmpty(p_str_valordefecto) And p_int_id = 0 Then
            ' The default is comma-separated ids; "3,7" checks items 3 and 7, and unknown ids are
            ' ignored.
            For Each c_str_valor As String In p_str_valordefecto.Split(","c)
                For Each chb As ListItem In p_chb.Items
                    If chb.Value = c_str_valor Then
                        chb.Selected = True
                    End If
                Next
            Next
        Else
            ' The saved value is pipe-separated; in an entry with "&&" only the text before the
            ' first "&" is the id, so "3&&x|7" checks 3 and 7.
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
        validarCheck(Nothing)
    End Sub

    Protected Sub imb_actualizar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imb_actualizar.Click
        s_ajustarTiempos("actualizar")
    End Sub

End Class
