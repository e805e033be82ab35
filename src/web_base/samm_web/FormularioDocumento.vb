Namespace samm_web

    ''' <summary>
    ''' Base de las páginas de documentos (grilla, pestañas, barra de herramientas e información):
    ''' el tipo de documento de la página, el documento actual, el estado del documento en la
    ''' información y las reglas de la barra según ese estado.
    ''' </summary>
    Public MustInherit Class FormularioDocumento
        Inherits FormularioASPX

        ''' <summary>Tipo de los documentos de la página (lo fija s_estableceTipoDoc).</summary>
        Protected m_enu_tipoDocumento As samm_logica.enu_tipoDocumento
        ''' <summary>Documento seleccionado.</summary>
        Protected m_obj_documento As doc_documento

        ''' <summary>Tipo de los documentos de la página, para sus ventanas emergentes.</summary>
        Public ReadOnly Property a_enu_tipoDocumento As samm_logica.enu_tipoDocumento
            Get
                Return m_enu_tipoDocumento
            End Get
        End Property

        ''' <summary>Fija m_enu_tipoDocumento; se llama antes de iniciar la página.</summary>
        Public MustOverride Sub s_estableceTipoDoc()
        ''' <summary>Prepara la creación desde otro documento (parámetro src); se llama antes de cargar la página.</summary>
        Public MustOverride Sub s_estableceGenerarDeOtroDoc()

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            s_estableceTipoDoc()
            MyBase.OnInit(e)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            s_estableceGenerarDeOtroDoc()
            MyBase.OnLoad(e)
        End Sub

        Private Function f_str_codigoEstado(ByVal p_doc As doc_documento) As String
            If p_doc Is Nothing Then Return ""
            Return New doc_estadoTipoDocumento(p_doc.a_int_id_estadoTipoDocumento, -1).a_str_codigo
        End Function

        ''' <summary>Celda con el estado del documento.</summary>
        Public Function f_tr_estadoDocumentoMovil(ByVal p_doc As doc_documento) As TableCell
            Dim l_tbc As New TableCell
            Dim l_lbl As New Label
            l_lbl.CssClass = "lbl_docResaltado"
            l_lbl.Text = New doc_estadoTipoDocumento(p_doc.a_int_id_estadoTipoDocumento, -1).a_str_estadoTipoDocumento
            l_tbc.Controls.Add(l_lbl)
            Return l_tbc
        End Function

        ''' <summary>Fila de la información con el estado del documento.</summary>
        Public Function f_tr_estadoDocumento(ByVal p_doc As doc_documento) As TableRow
            Dim l_tbr As New TableRow
            l_tbr.Controls.Add(f_tr_estadoDocumentoMovil(p_doc))
            Return l_tbr
        End Function

        ''' <summary>Número del documento; con p_bln_link, como enlace a la página del documento.</summary>
        Public Function f_lbl_numeroDoc(ByVal p_int_id As Integer, ByVal p_bln_link As Boolean) As Control
            Dim l_lbl As New Label
            l_lbl.CssClass = "lbl_docResaltado"
            l_lbl.Text = "No. " & p_int_id
            If Not p_bln_link Then Return l_lbl
            Dim l_hyp As New HyperLink
            l_hyp.NavigateUrl = Request.Path & "?id=" & p_int_id
            l_hyp.Controls.Add(l_lbl)
            Return l_hyp
        End Function

        ''' <summary>Documentos relacionados: el documento del que salió y los que salieron de él (con el equipo, si lo tiene).</summary>
        Public Function f_tbl_linksDoc(ByVal p_int_id As Integer, Optional ByVal p_int_idEquipo As Integer = 0) As Table
            Dim l_tbl As New Table
            Dim l_dtt As DataTable = ConexionBD.f_dtt_consultar("select id from doc_documento where active=1 and (id=(select id_documentoFuente from doc_documento where id=@p0) or id_documentoFuente=@p0)", p_int_id)
            For Each l_dtr As DataRow In l_dtt.Rows
                Dim l_tbr As New TableRow
                Dim l_tbc As New TableCell
                l_tbc.Controls.Add(f_lbl_numeroDoc(CInt(l_dtr("id")), False))
                l_tbr.Controls.Add(l_tbc)
                l_tbl.Controls.Add(l_tbr)
            Next
            Return l_tbl
        End Function

        ''' <summary>Bloquea el formulario si el estado del documento ya no deja editarlo.</summary>
        Public Sub s_bloquearPorEstado(ByVal p_frm As formularioASCX, ByVal p_int_id As Integer)
            p_frm.s_establecerBloqueo(p_int_id > 0 AndAlso Not samm_logica.Documento.f_bln_puedeEditar(p_int_id))
        End Sub

        ''' <summary>El documento actual se aprueba cuando está nuevo.</summary>
        Public Function bln_sePuedeAprobar() As Boolean
            Return f_str_codigoEstado(m_obj_documento) = "NUE"
        End Function

        ''' <summary>El documento actual se cierra cuando está aprobado.</summary>
        Public Function bln_sePuedeCerrar() As Boolean
            Return f_str_codigoEstado(m_obj_documento) = "APR"
        End Function

        ''' <summary>Parámetros de los enlaces de la barra comunes a todo documento ("|comando,parámetros").</summary>
        Public Function f_str_parametrosBarra(ByVal p_doc As doc_documento, ByVal p_bln As Boolean) As String
            Return "|cambiarEstado,d=" & p_doc.a_int_id & "&t=" & p_doc.a_int_id_tipoDocumento
        End Function

        ''' <summary>Quita la selección de la grilla.</summary>
        Public Sub s_removerSeleccionGrilla(ByVal p_gri As samm_controles.controles_grilla)
            p_gri.a_int_indiceSeleccionado = -1
        End Sub

        ''' <summary>
        ''' True si el filtro que llega por la dirección (qry) son solo condiciones "columna operador valor"
        ''' unidas por "and", cada valor un número o un texto entre comillas sin comillas dentro: así el
        ''' filtro no puede cambiar la consulta a la que se añade.
        ''' </summary>
        Protected Shared Function f_bln_filtroURLValido(ByVal p_str_filtro As String) As Boolean
            Const c_str_condicion As String = "[a-z_][\w.]*\s*(=|<>|<=|>=|<|>|\slike\s)\s*('[^']*'|-?\d+(\.\d+)?)"
            Return Text.RegularExpressions.Regex.IsMatch(If(p_str_filtro, ""), "^\s*" & c_str_condicion & "(\s+and\s+" & c_str_condicion & ")*\s*$",
                                                         Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function

    End Class

End Namespace
