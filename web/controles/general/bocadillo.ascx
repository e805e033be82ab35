<%@ Control Language="C#" AutoEventWireup="false" Inherits="controles_general_bocadillo" %>
<div id="div_bocadillo" class="bocadillo" style="display:none;position:absolute;"></div>
<script type="text/javascript">
    function s_mostrarBocadillo(e, texto) {
        var d = document.getElementById('div_bocadillo');
        e = e || window.event;
        d.innerHTML = texto;
        d.style.left = (e.pageX + 10) + 'px';
        d.style.top = (e.pageY + 10) + 'px';
        d.style.display = 'block';
    }
    function ocultar_bocadillo() { document.getElementById('div_bocadillo').style.display = 'none'; }
    document.onmousedown = ocultar_bocadillo;
</script>
