// Sending the document forms with the Enter key (controles/seg/doc/documento_*.ascx).

// Enter in a field of the form presses the form's save button instead of the page's first button;
// registered again after every partial postback.
function restaurar_enter(idBoton) {
    document.onkeypress = function (e) {
        e = e || window.event;
        var origen = e.target || e.srcElement;
        if ((e.which || e.keyCode) !== 13 || !origen || origen.tagName !== 'INPUT' || origen.type === 'image' || origen.type === 'submit') return true;
        var boton = document.getElementById(idBoton);
        if (!boton) return true;
        boton.click();
        return false;
    };
}

// Key press on the save button: Enter clears the last message and presses it once.
function eval_enter(e, idBoton, idMensaje) {
    e = e || window.event;
    if ((e.which || e.keyCode) !== 13) return true;
    var mensaje = document.getElementById(idMensaje);
    if (mensaje) mensaje.innerHTML = '';
    document.getElementById(idBoton).click();
    return false;
}
