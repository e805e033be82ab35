// Help centre (ayuda/indice/ayuda.aspx): fits the element of the given id to the window height.
function redimensionarIframe(id) {
    var elemento = document.getElementById(id);
    if (!elemento) return;
    var ajustar = function () {
        elemento.style.height = Math.max(200, window.innerHeight - elemento.getBoundingClientRect().top - 20) + "px";
    };
    ajustar();
    window.addEventListener("resize", ajustar);
}
