// Client functions of the document forms (controles/seg/doc/documento_*.ascx) and of the pages that
// include ~/js/Documento/Documentos.js.

// Dates of the forms' date boxes: dd/mm/yyyy.
function f_dat_leerFecha(texto) {
    var p = (texto || '').split('/');
    if (p.length !== 3) return null;
    var d = new Date(parseInt(p[2], 10), parseInt(p[1], 10) - 1, parseInt(p[0], 10));
    return isNaN(d.getTime()) ? null : d;
}

function f_str_escribirFecha(fecha) {
    function dos(n) { return (n < 10 ? '0' : '') + n; }
    return dos(fecha.getDate()) + '/' + dos(fecha.getMonth() + 1) + '/' + fecha.getFullYear();
}

// The document date changed: the due date moves by as many days as the date moved from its copy
// (the date as the page was rendered); the copy then takes the new date.
function recalcularFechaLimite(idFecha, idFechaLimite, idFechaCopia) {
    var fecha = document.getElementById(idFecha), limite = document.getElementById(idFechaLimite), copia = document.getElementById(idFechaCopia);
    var nueva = f_dat_leerFecha(fecha.value), anterior = f_dat_leerFecha(copia.value), fin = f_dat_leerFecha(limite.value);
    if (nueva === null) return;
    if (anterior !== null && fin !== null) {
        fin.setDate(fin.getDate() + Math.round((nueva - anterior) / 86400000));
        limite.value = f_str_escribirFecha(fin);
    }
    copia.value = fecha.value;
}

// Key press in a number box of a culture whose decimal separator is ",": the "." key writes the
// separator (once).
function pulsaNumero(e, id) {
    e = e || window.event;
    var tecla = String.fromCharCode(e.which || e.keyCode);
    if (tecla !== '.') return true;
    var caja = document.getElementById(id);
    if (caja.value.indexOf(',') < 0) {
        var i = caja.selectionStart, f = caja.selectionEnd;
        caja.value = caja.value.substring(0, i) + ',' + caja.value.substring(f);
        caja.selectionStart = caja.selectionEnd = i + 1;
    }
    if (e.preventDefault) e.preventDefault();
    return false;
}
