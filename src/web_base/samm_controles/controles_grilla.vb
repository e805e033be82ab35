Namespace samm_controles

    ''' <summary>
    ''' Grilla de las páginas (controles/general/grilla.ascx): muestra las filas que la página le
    ''' da (con su columna id), pagina y ordena sobre ellas, y avisa la fila elegida (Seleccionar, con
    ''' el id como CommandArgument), el orden (Ordenar) y la página (Paginar).
    ''' </summary>
    Public Class controles_grilla
        Inherits UserControl

        Public Event Seleccionar(ByVal sender As Object, ByVal e As EventArgs)
        Public Event Ordenar(ByVal sender As Object, ByVal e As EventArgs)
        Public Event Paginar(ByVal sender As Object, ByVal e As EventArgs)

        Protected WithEvents gdv_grilla As GridView
        Protected WithEvents lbl_mensajeFiltro As Label
        Protected WithEvents lbl_cantidad As Label

        ''' <summary>Filtro con el que la página consultó las filas.</summary>
        Public Property a_str_filtro As String
            Get
                Return CStr(ViewState("a_str_filtro"))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_filtro") = value
            End Set
        End Property

        ''' <summary>Texto que explica el filtro aplicado.</summary>
        Public Property a_str_mensajeFiltro As String
            Get
                Return lbl_mensajeFiltro.Text
            End Get
            Set(ByVal value As String)
                lbl_mensajeFiltro.Text = value
            End Set
        End Property

        ''' <summary>Fila seleccionada en la página actual de la grilla (-1: ninguna).</summary>
        Public Property a_int_indiceSeleccionado As Integer
            Get
                Return gdv_grilla.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                gdv_grilla.SelectedIndex = value
            End Set
        End Property

        ''' <summary>Id del registro seleccionado.</summary>
        Public Property a_int_valorSeleccionado As Integer
            Get
                Return CInt(If(ViewState("a_int_valorSeleccionado"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("a_int_valorSeleccionado") = value
            End Set
        End Property

        Private Property a_dtt_datos As DataTable
            Get
                Return CType(ViewState("a_dtt_datos"), DataTable)
            End Get
            Set(ByVal value As DataTable)
                ViewState("a_dtt_datos") = value
            End Set
        End Property

        Public Sub s_establecerCantidadTotalRegistros(ByVal p_int_cantidad As Integer)
            lbl_cantidad.Text = String.Format(samm_web.web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "cantidadRegistros"), p_int_cantidad)
        End Sub

        ''' <summary>Registros que la grilla muestra hasta su página actual.</summary>
        Public Function s_obtenerNumeroRegistros() As Integer
            Return (gdv_grilla.PageIndex + 1) * gdv_grilla.PageSize
        End Function

        ''' <summary>Muestra las filas dadas.</summary>
        Public Sub s_enlazar(ByVal p_dtt As DataTable, ByVal p_bln As Boolean)
            a_dtt_datos = p_dtt
            If gdv_grilla.PageIndex * gdv_grilla.PageSize >= p_dtt.Rows.Count Then gdv_grilla.PageIndex = 0
            s_mostrar()
        End Sub

        Private Sub s_mostrar()
            Dim l_dvw As New DataView(a_dtt_datos)
            If CStr(ViewState("orden")) <> "" Then l_dvw.Sort = CStr(ViewState("orden"))
            gdv_grilla.DataSource = l_dvw
            gdv_grilla.DataBind()
        End Sub

        Protected Sub gdv_grilla_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles gdv_grilla.SelectedIndexChanged
            a_int_valorSeleccionado = CInt(gdv_grilla.SelectedDataKey.Value)
            RaiseEvent Seleccionar(Me, New CommandEventArgs("seleccion", a_int_valorSeleccionado))
        End Sub

        Protected Sub gdv_grilla_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles gdv_grilla.PageIndexChanging
            gdv_grilla.PageIndex = e.NewPageIndex
            s_mostrar()
            RaiseEvent Paginar(Me, e)
        End Sub

        Protected Sub gdv_grilla_Sorting(ByVal sender As Object, ByVal e As GridViewSortEventArgs) Handles gdv_grilla.Sorting
            ViewState("orden") = e.SortExpression & If(CStr(ViewState("orden")) = e.SortExpression, " DESC", "")
            Session("columna_Ordenar") = e.SortExpression
            s_mostrar()
            RaiseEvent Ordenar(Me, e)
        End Sub

    End Class

End Namespace
