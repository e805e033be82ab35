''' <summary>The masters' frame after sign-in: header, menu by role, the menu redirect and the recent entry.</summary>
<Collection("sitio")>
Public Class Menu

    Private ReadOnly m_sit As Sitio

    Public Sub New(ByVal p_sit As Sitio)
        m_sit = p_sit
    End Sub

    <Fact>
    Public Sub TrasIngresar_laCabeceraMuestraAlUsuarioYElMenuLasPaginasDeSuRol()
        Dim l_nav As New Navegador(m_sit)
        ' Before any sign-in the start page already carries the site title, with any whitespace
        ' around it inside the title tag.
        Assert.Matches("<title>\s*Mantenimiento, documentos y servicio\s*</title>", l_nav.Obtener("default.aspx").Texto)
        l_nav.Ingresar("admin", "admin")
        Dim l_str As String = l_nav.Obtener("default.aspx").Texto
        ' Once signed in, the header shows the display names of the user and the company, not the
        ' login names.
        Assert.Contains("cabeceraUsuario"">Administrador del sistema<", l_str)
        Assert.Contains("cabeceraEmpresa"">Empresa de mantenimiento<", l_str)
        ' Menu entries link through the redirect page with rdr and func URL-encoded (í becomes
        ' %c3%ad) and the colour without its #.
        Assert.Contains("rdr=%2fforms%2fgeneral%2fauditoria.aspx&func=Auditor%c3%ada&col=5c87b2"">Auditoría</a>", l_str)
        Assert.Contains(">Ayuda</a>", l_str)
        Assert.Matches("\], 110\)", l_str)
        'The document pages' vertical master: a click on the previous-menu image shows its bubble
        Assert.Matches("img_menuAnterior""[^>]*onclick=""javascript:s_mostrarBocadillo\(event,", l_nav.Obtener("forms/doc/doc_documento_gasto.aspx").Texto)
        ' A second navigator keeps its own sign-in, so the technician's menu is checked without
        ' the admin's session: it gets Ayuda but not Auditoría.
        Dim l_nav2 As New Navegador(m_sit)
        l_nav2.Ingresar("tecnico", "tecnico")
        l_str = l_nav2.Obtener("default.aspx").Texto
        Assert.Contains(">Ayuda</a>", l_str)
        Assert.DoesNotContain(">Auditoría</a>", l_str)
    End Sub

    <Fact>
    Public Sub EntradaDelMenu_pasaPorLaRedireccionAbreLaPaginaYQuedaComoReciente()
        Dim l_nav As New Navegador(m_sit)
        l_nav.Ingresar("admin", "admin")
        Dim l_str As String = l_nav.Obtener("default.aspx").Texto
        ' Takes the Inicio link's href without its leading slash and HTML-decodes it (&amp; to &),
        ' so it can be requested as a relative path.
        Dim l_str_enlace As String = Web.HttpUtility.HtmlDecode(Regex.Match(l_str, "href=""/([^""]+)"">Inicio</a>").Groups(1).Value)
        Dim l_res As Respuesta = l_nav.Obtener(l_str_enlace)
        Assert.Equal(302, l_res.Codigo)
        Assert.Equal("/default.aspx", l_res.RutaUbicacion)
        ' Following the entry stores it as user 1's recent item, and the next start page renders
        ' it in the Reciente block.
        Assert.Equal("Inicio;::;#5c87b2;::;../../default.aspx",
                     m_sit.Valor("select valor from seg_preferencia where id_usuario=1 and preferencia='samm_menuReciente'"))
        l_str = l_nav.Obtener("default.aspx").Texto
        Assert.Matches("menuReciente"">\s*Reciente:\s*<a [^>]*href=""default.aspx""[^>]*>Inicio</a>", l_str)
        Assert.Contains("cabeceraUsuario"">Administrador del sistema<", l_str)
    End Sub

End Class
