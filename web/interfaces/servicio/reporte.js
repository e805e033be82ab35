// Client pieces of the service report: the activity/catalogue search box and the check of required checkbox lists.
function autocompletarControl(controlId, jsonTabla, nombreTabla, hiddenControlId, campoValor, campoDescripcion) {
    var caja = document.getElementById(controlId), oculto = document.getElementById(hiddenControlId);
    if (!caja || !oculto) return;
    var filas = JSON.parse(jsonTabla), lista = document.createElement('datalist');
    lista.id = controlId + '_' + nombreTabla;
    for (var i = 0; i < filas.length; i++) {
        var opcion = document.createElement('option');
        opcion.value = filas[i][campoDescripcion];
        lista.appendChild(opcion);
    }
    caja.parentNode.appendChild(lista);
    caja.setAttribute('list', lista.id);
    caja.onchange = function () {
        for (var j = 0; j < filas.length; j++) {
            if (filas[j][campoDescripcion] == caja.value) {
                oculto.value = filas[j][campoValor] + '||' + filas[j][campoDescripcion];
                __doPostBack(oculto.name, '');
                return;
            }
        }
    };
}
function ValidateModuleList(listaId, validador) {
    var marcadas = document.getElementById(listaId).getElementsByTagName('input'), alguna = false;
    for (var i = 0; i < marcadas.length; i++) { if (marcadas[i].checked) alguna = true; }
    validador.isvalid = alguna;
    validador.style.visibility = alguna ? 'hidden' : 'visible';
}
