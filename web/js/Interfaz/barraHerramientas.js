// Ventanas que abren los botones de las páginas de grilla y formulario.
// popup_ventanaNuevo(tabla, tipo[, ancho, alto, extra]): tipo imp (imprimir), com (compartir),
// col (columnas de la grilla) o firma; extra se añade a la dirección ("&id=5", "&qry=...").
var m_obj_paginasVentana = { imp: 'forms/general/imprimir.aspx', com: 'forms/general/compartir.aspx',
    col: 'forms/general/columnas.aspx', firma: 'forms/general/firma.aspx' };

function popup_ventanaNuevo(p_str_tabla, p_str_tipo, p_int_ancho, p_int_alto, p_str_extra) {
    var l_str_url = '../../' + m_obj_paginasVentana[p_str_tipo] + '?tbl=' + encodeURIComponent(p_str_tabla) + (p_str_extra || '');
    return window.open(l_str_url, '_blank', 'width=' + (p_int_ancho || 800) + ',height=' + (p_int_alto || 600) + ',resizable=yes,scrollbars=yes');
}
