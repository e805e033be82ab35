' Lists the tempario entries linked to one document as a checkbox list and writes each entry's
' checked state back as its active flag. s_establecerParametro loads the rows and fills cbl_,
' keeping each row's id in the item value. imbGuardar_Click reads those ids back, saves every
' item, then signals acceptance to the host.
Option Strict On
Imports System
Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.WebControls
Imports capadatos
Imports capadatos.samm_datos
Imports samm_web
Imports System.Data

Partial Class controles_doc_pop_asignaTempario
    Inherits Componente


    Dim m_dtt_documentoTempario As DataTable


#Region "métodos sobrecargados"
    Public Overrides Sub s_establecerParametro(p_str As String)
        Dim li_int As Int16
        Dim lit_tempario As ListItem
        Dim li_idDocumento As Integer
        MyBase.s_establecerParametro(p_str)

        ' A non-numeric parameter leaves li_idDocumento at 0, so the filter becomes
        ' id_documento=0.
        Integer.TryParse(p_str, li_idDocumento)
        m_dtt_documentoTempario = samm_datos.doc_documento_catalogo_tempario.f_dttdoc_documento_catalogo_temparios("id_documento=" & li_idDocumento, "", "id,active,[cat_catalogo.tempario_catalogo.tempario] as tempario", web.f_str_empresaActual("doc_documento_catalogo.tempario"))
        For li_int = 0 To CShort(m_dtt_documentoTempario.Rows.Count - 1)
            lit_tempario = New ListItem
            lit_tempario.Text = CType(m_dtt_documentoTempario.Rows.Item(li_int).Item("tempario"), String)
            lit_tempario.Selected = CType(m_dtt_documentoTempario.Rows.Item(li_int).Item("active"), Boolean)
            lit_tempario.Value = CType(m_dtt_documentoTempario.Rows.Item(li_int).Item("id"), String)
            Me.cbl_.Items.Add(lit_tempario)
        Next li_int

    End Sub
#End Region

    Protected Sub imbGuardar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imbGuardar.Click
        Dim lit_asignar As ListItem
        Dim lobj_tempario As doc_documento_catalogo_tempario

        lobj_tempario = New doc_documento_catalogo_tempario(web.f_int_usuarioActual())

        ' One object is reused for every item, and its id and active values are overwritten before
        ' each f_strActivar call, so unchecked items are saved as inactive too.
        For Each lit_asignar In Me.cbl_.Items
            lobj_tempario.a_int_id = CType(lit_asignar.Value, Integer)
            lobj_tempario.a_bol_active = lit_asignar.Selected
            lobj_tempario.f_strActivar(Nothing)
        Next lit_asignar

        Me.OnAceptar(New System.Web.UI.WebControls.CommandEventArgs("asignaTempario", True))
    End Sub
End Class
