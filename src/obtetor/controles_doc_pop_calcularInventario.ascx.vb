' A user control that lists a document's active items and lets the user record an executed
' quantity for each, posting it against warehouse stock. s_establecerParametro takes the document
' id, keeps it in ViewState and fills the grid. While filling the grid, each row gets a browser
' script that shows the planned quantity minus the typed quantity, and entry is disabled when the
' item's catalog has no usable warehouse row. On accept, each filled row is checked again. Valid
' rows then have the warehouse existencia and the item's executed and planned quantities updated
' in one transaction. Finally the base OnAceptar is raised.
Imports System
Imports System.Data
Imports samm_web
Imports capadatos
Imports capadatos.samm_datos
Imports System.Web.UI.WebControls

Public Class controles_doc_pop_calcularInventario
    Inherits Componente

    '''<summary>
    '''Control grv_programacion.
    '''</summary>
    Protected WithEvents grv_programacion As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''Control contenido_grilla.
    '''</summary>
    Protected WithEvents contenido_grilla As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Control bti_aceptar.
    '''</summary>
    Protected WithEvents bti_aceptar As Global.controles.BotonImagen

    '''<summary>
    '''Control pnl_inventario.
    '''</summary>
    Protected WithEvents pnl_inventario As Global.System.Web.UI.WebControls.Panel

    '''<summary>
    '''Propiedad Profile.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Propiedad ApplicationInstance.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return CType(Me.Context.ApplicationInstance, Global.System.Web.HttpApplication)
        End Get
    End Property

    '''<summary>
    '''se utiliza para almacenar en el viewstate el valor de la clave del registro a trabajar
    '''</summary>
    Public Property a_int_idDocumento() As Integer
        Get
            ' ViewState returns Object, and the value is converted implicitly to Integer. If the
            ' key was never set, Nothing converts to 0, so the queries would filter on
            ' id_documento=0.
            Return Me.ViewState("m_int_idDocumento")
        End Get
        Set(ByVal p_int_valor As Integer)
            ' ViewState carries the id across postbacks. bti_aceptar_Click depends on it, because
            ' it queries by this id on the accept postback without s_establecerParametro running
            ' again.
            Me.ViewState("m_int_idDocumento") = p_int_valor
        End Set
    End Property

    ''' <summary>
    ''' Asigna valor al parametro.
    ''' </summary>
    Public Overrides Sub s_establecerParametro(ByVal p_str As String)
        'obtener id recibido desde la pagina de definicion del componente
        a_int_idDocumento = p_str

        ' The string is also passed to the base class and to a_obj_pop. Before that, the
        ' assignment above converts it to Integer, which throws if the string is not numeric.
        MyBase.s_establecerParametro(p_str)
        a_obj_pop.a_str_parametro = p_str
        ' The grid queries filter by a_int_idDocumento, so it must be set before loading.
        s_funcionCargarGrilla()
    End Sub

    ''' <summary>
    ''' Le carga los datos a la grilla
    ''' </summary>
    Public Sub s_funcionCargarGrilla()
        ' The document id is concatenated into the filter, and only rows with active = 1 are
        ' returned. The grid binds one row per returned item.
        Dim dtt_doc_itemdocumento As DataTable = doc_itemDocumento.f_dttdoc_itemDocumentos("active = 1  and id_documento=" & a_int_idDocumento, "", "", web.f_str_empresaActual)
        ' The query does not return cantidad_ajuste, so the column is added here so the grid can
        ' bind it.
        dtt_doc_itemdocumento.Columns.Add(New DataColumn("cantidad_ajuste", GetType(Integer)))
        dtt_doc_itemdocumento.Columns("cantidad_ajuste").DefaultValue = 0
        grv_programacion.DataSource = dtt_doc_itemdocumento
        grv_programacion.DataBind()
        Dim txt_cantidadPlaneado As TextBox
        Dim lbl_cantidadPlaneada As Label
        Dim lbl_cantidadAjuste As Label
        Dim lbl_id As Label
        Dim lbl_mensaje As Label
        ' Controls are located by ID inside each row's template. If a control is missing, CType
        ' yields Nothing and the first member access on it fails.
        For Each fil As GridViewRow In grv_programacion.Rows
            txt_cantidadPlaneado = CType(fil.FindControl("txt_cantidadPlaneado"), TextBox)
            lbl_cantidadPlaneada = CType(fil.FindControl("lbl_cantidadPlaneada"), Label)
            lbl_cantidadAjuste = CType(fil.FindControl("lbl_cantidadAjuste"), Label)
            ' The planned quantity is written into the script as a literal when the page is
            ' rendered. Example: planned 10, user types 4, the label shows 6. The server
            ' recomputes the same value on accept.
            txt_cantidadPlaneado.Attributes("onkeyup") = "document.getElementById('" + lbl_cantidadAjuste.ClientID + "').innerHTML = (" & lbl_cantidadPlaneada.Text & " - document.getElementById('" + txt_cantidadPlaneado.ClientID + "').value)  "
            lbl_mensaje = CType(fil.FindControl("lbl_mensaje"), Label)
            lbl_id = CType(fil.FindControl("lbl_id"), Label)
            ' The item record is loaded from the id held in the row's hidden label. Its catalog id
            ' is what links the row to a warehouse.
            Dim doc_itemDocumentoTemp As New doc_itemDocumento(lbl_id.Text, samm_web.web.f_str_empresaActual)
            ' The query takes warehouse rows of catalogs in this document whose subtype affects
            ' inventory. It does not depend on the row, yet it runs once per grid row.
            Dim dtv_cat_cat_bod As New DataView(samm_datos.cat_catalogo_bodega.f_dttcat_catalogo_bodegas("cat_catalogo_id_subtipocatalogo in (select id from view_cat_subtipoCatalogo where cat_tipocatalogo_afectaInventario=1) and id_catalogo in (select id_catalogo from view_doc_itemdocumento where id_documento=" & a_int_idDocumento & ")", "1", "id_catalogo,id_bodega,gen_bodega_bodega as bodega, existencia, disponible, reservado, enOrdenes", samm_web.web.f_str_empresaActual("cat_catalogo_bodega")))
            ' Only the first matching warehouse row is examined below, so a catalog held in
            ' several warehouses is judged by that one row.
            dtv_cat_cat_bod.RowFilter = "id_catalogo=" & doc_itemDocumentoTemp.a_int_id_catalogo
            If dtv_cat_cat_bod.Count > 0 Then
                ' An id_bodega of 0 is treated the same as having no warehouse row: entry is
                ' disabled and the message is shown.
                If dtv_cat_cat_bod(0)("id_bodega") = 0 Then
                    lbl_mensaje.Visible = True
                    lbl_mensaje.Text = "No tiene bodega el catalogo"
                    txt_cantidadPlaneado.Enabled = False
                Else
                    txt_cantidadPlaneado.Enabled = True
                    lbl_mensaje.Visible = False
                End If
            Else
                lbl_mensaje.Visible = True
                lbl_mensaje.Text = "No tiene bodega el catalogo"
                txt_cantidadPlaneado.Enabled = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Each row with a typed quantity is processed on its own, and each has its own transaction, so
    ''' one row can succeed while another fails.
    ''' </summary>
    Protected Sub bti_aceptar_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles bti_aceptar.Click
        Dim l_dbl_cantidadAjuste As Double
        Dim lbl_cantidadAjuste As Label
        Dim txt_cantidadPlaneado As TextBox
        Dim lbl_cantidadPlaneada As Label
        Dim l_str_resultado As String
        Dim lbl_id As Label
        Dim lbl_mensaje As Label
        For Each fil As GridViewRow In grv_programacion.Rows
            txt_cantidadPlaneado = CType(fil.FindControl("txt_cantidadPlaneado"), TextBox)
            lbl_cantidadAjuste = CType(fil.FindControl("lbl_cantidadAjuste"), Label)
            lbl_cantidadPlaneada = CType(fil.FindControl("lbl_cantidadPlaneada"), Label)
            lbl_id = CType(fil.FindControl("lbl_id"), Label)
            lbl_mensaje = CType(fil.FindControl("lbl_mensaje"), Label)
            ' The result is reset per row so a previous row's error is not carried over.
            l_str_resultado = ""
            ' Rows left blank are skipped entirely, and their message label keeps its previous
            ' state.
            If txt_cantidadPlaneado.Text <> "" Then
                Dim doc_itemdocumentoTemp As New doc_itemDocumento(lbl_id.Text, samm_web.web.f_str_empresaActual)
                Dim l_obj_catalogoBodega As samm_datos.cat_catalogo_bodega
                Dim dtt_cat_cat_bod As DataTable = samm_datos.cat_catalogo_bodega.f_dttcat_catalogo_bodegas(" id_catalogo =" & doc_itemdocumentoTemp.a_int_id_catalogo, "", "", samm_web.web.f_str_empresaActual)
                ' Unlike the grid load, this query also selects id, which is needed below to load
                ' the warehouse record.
                Dim dtv_cat_cat_bod As DataView = New DataView(samm_datos.cat_catalogo_bodega.f_dttcat_catalogo_bodegas("cat_catalogo_id_subtipocatalogo in (select id from view_cat_subtipoCatalogo where cat_tipocatalogo_afectaInventario=1) and id_catalogo in (select id_catalogo from view_doc_itemdocumento where id_documento=" & a_int_idDocumento & ")", "1", "id,id_catalogo,id_bodega,gen_bodega_bodega as bodega, existencia, disponible, reservado, enOrdenes", samm_web.web.f_str_empresaActual("cat_catalogo_bodega")))
                dtv_cat_cat_bod.RowFilter = "id_catalogo=" & doc_itemdocumentoTemp.a_int_id_catalogo
                ' If no inventory-affecting warehouse row matches the catalog, the row is skipped
                ' silently.
                If dtv_cat_cat_bod.Count > 0 Then
                    lbl_mensaje.Visible = False
                    If dtv_cat_cat_bod(0)("id_bodega") > 0 Then
                        l_dbl_cantidadAjuste = Convert.ToDouble(lbl_cantidadPlaneada.Text) - Convert.ToDouble(txt_cantidadPlaneado.Text)
                        lbl_cantidadAjuste.Text = l_dbl_cantidadAjuste
                        ' This check must come first: a negative entry makes the adjustment larger
                        ' than planned, so without it a negative entry would pass the >= 0 test.
                        If Convert.ToDouble(txt_cantidadPlaneado.Text) < 0 Then
                            lbl_mensaje.Visible = True
                            lbl_mensaje.Text = "La cantidad ejecutada no puede ser negativa"
                        ElseIf l_dbl_cantidadAjuste >= 0 Then
                            ' Only the first warehouse row of this item's catalog, the one whose
                            ' id_bodega was checked above, has its existencia reduced by the executed
                            ' quantity. The item is updated in the same transaction, so both are saved
                            ' or neither is.
                            Dim l_cnn As Common.DbConnection = ConexionBD.f_cnn_abrir()
                            Dim l_tra As Common.DbTransaction = l_cnn.BeginTransaction()
                            ' The warehouse record is loaded by the id of the first filtered row.
                            ' That id is only available because this query selects the id column.
                            l_obj_catalogoBodega = New samm_datos.cat_catalogo_bodega(dtv_cat_cat_bod(0)("id"), samm_web.web.f_str_empresaActual)
                            l_obj_catalogoBodega.a_dbl_existencia = l_obj_catalogoBodega.a_dbl_existencia - Convert.ToDouble(txt_cantidadPlaneado.Text)
                            l_str_resultado = l_obj_catalogoBodega.f_strActualizar(l_tra)
                            If l_str_resultado = "" Then
                                ' Executed grows and planned shrinks by the same amount. Example:
                                ' executed 3, planned 10, entry 4 gives executed 7 and planned 6.
                                doc_itemdocumentoTemp.a_dbl_cantidadEjecutado = doc_itemdocumentoTemp.a_dbl_cantidadEjecutado + Convert.ToDouble(txt_cantidadPlaneado.Text)
                                doc_itemdocumentoTemp.a_dbl_cantidadPlaneado = doc_itemdocumentoTemp.a_dbl_cantidadPlaneado - Convert.ToDouble(txt_cantidadPlaneado.Text)
                                l_str_resultado = doc_itemdocumentoTemp.f_strActualizar(l_tra)
                                If l_str_resultado = "" Then
                                    ' An empty result string from f_strActualizar means success,
                                    ' so the commit happens only when both updates return empty.
                                    l_tra.Commit()
                                    lbl_mensaje.Visible = True
                                    lbl_mensaje.Text = "se actualizo valores en bodega y items"
                                Else
                                    lbl_mensaje.Visible = True
                                    lbl_mensaje.Text = l_str_resultado
                                End If
                            Else
                                lbl_mensaje.Visible = True
                                lbl_mensaje.Text = l_str_resultado
                            End If
                            ' Closed without Commit, the connection rolls back what was written.
                            l_cnn.Dispose()
                        Else
                            lbl_mensaje.Visible = True
                            lbl_mensaje.Text = "La cantidad ejecutada es mayor a la cantidad planeada"
                        End If
                    Else
                        l_dbl_cantidadAjuste = Convert.ToDouble(lbl_cantidadPlaneada.Text) - Convert.ToDouble(txt_cantidadPlaneado.Text)
                        lbl_cantidadAjuste.Text = l_dbl_cantidadAjuste
                        lbl_mensaje.Visible = True
                        lbl_mensaje.Text = "No tiene bodega el catalogo"
                    End If
                End If
            End If
        Next
        ' Raised after all rows, whatever their outcome, with the command name s_cargarPagina and
        ' argument True for the host to handle.
        MyBase.OnAceptar(Me, New System.Web.UI.WebControls.CommandEventArgs("s_cargarPagina", True))
    End Sub

End Class
