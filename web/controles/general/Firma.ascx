<%@ Control Language="C#" AutoEventWireup="false" Inherits="obtetor.controles_general_Firma" %>
<canvas id="cnv_firma" width="400" height="150" style="border:1px solid #888;touch-action:none;"></canvas>
<asp:HiddenField ID="hdd_firma" runat="server" ClientIDMode="Static" />
<br />
<asp:Image ID="img_firma" runat="server" Visible="false" />
<asp:Button ID="btn_aceptar" runat="server" Text="<%$ Resources:res_etiquetas, aceptar %>" OnClientClick="s_guardarFirma();" />
<asp:Label ID="lbl_mensaje" runat="server" />
<script type="text/javascript">
    (function () {
        var c = document.getElementById('cnv_firma'), x = c.getContext('2d'), dibujando = false;
        function punto(e) { var r = c.getBoundingClientRect(); return { x: e.clientX - r.left, y: e.clientY - r.top }; }
        c.addEventListener('pointerdown', function (e) { var p = punto(e); dibujando = true; x.beginPath(); x.moveTo(p.x, p.y); c.dataset.firmado = '1'; });
        c.addEventListener('pointermove', function (e) { if (dibujando) { var p = punto(e); x.lineTo(p.x, p.y); x.stroke(); } });
        window.addEventListener('pointerup', function () { dibujando = false; });
        window.s_guardarFirma = function () {
            document.getElementById('hdd_firma').value = c.dataset.firmado ? c.toDataURL('image/png') : '';
        };
    })();
</script>
