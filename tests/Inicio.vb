''' <summary>The start: sign-in, the login images and the menu redirect.</summary>
<Collection("sitio")>
Public Class Inicio

    ''' <summary>
    ''' The site fixture shared by every class in the "sitio" collection. xUnit injects it through
    ''' the constructor, so these tests share its database and do not run in parallel with the other
    ''' classes of that collection.
    ''' </summary>
    Private ReadOnly m_sit As Sitio

    Public Sub New(ByVal p_sit As Sitio)
        m_sit = p_sit
    End Sub

    <Fact>
    Public Sub Ingreso_conClaveCorrecta_registraLaSesionYDiceQuienEntro()
        Dim l_nav As New Navegador(m_sit)
        ' Counts user 1's active sessions before signing in. The assertion then checks for one
        ' more, not an absolute number that other tests on the shared database may have changed.
        Dim l_int_antes As Long = CLng(m_sit.Valor("select count(*) from seg_sesion where id_usuario=1 and active=1"))
        Dim l_res As Respuesta = l_nav.Ingresar("admin", "admin")
        ' A correct password answers with a redirect rather than a page. The welcome text is read
        ' from a separate request on the same navigator, which relies on it keeping the sign-in.
        Assert.Equal(302, l_res.Codigo)
        Dim l_res_inicio As Respuesta = l_nav.Obtener("default.aspx")
        Assert.Contains("Bienvenido Administrador del sistema", l_res_inicio.Texto)
        Assert.Equal("text/html; charset=utf-8", l_res_inicio.Tipo)
        Assert.Equal(l_int_antes + 1, CLng(m_sit.Valor("select count(*) from seg_sesion where id_usuario=1 and active=1")))
    End Sub

    <Fact>
    Public Sub Ingreso_conClaveIncorrecta_muestraMensajeYNoEntra()
        Dim l_nav As New Navegador(m_sit)
        Dim l_res As Respuesta = l_nav.Ingresar("admin", "otra")
        ' A wrong password re-renders the sign-in page (200) with its message instead of
        ' redirecting.
        Assert.Equal(200, l_res.Codigo)
        Assert.Contains("Usuario o clave incorrectos.", l_res.Texto)
        ' The menu redirect still sends this navigator to the start page, which shows that no
        ' session was opened.
        Assert.Equal("/default.aspx", l_nav.Obtener("servicios/img_rdrmnu.aspx?rdr=/default.aspx").RutaUbicacion)
    End Sub

    <Fact>
    Public Sub PaginaSinUsuario_vaAlInicio()
        Dim l_res As Respuesta = New Navegador(m_sit).Obtener("servicios/img_rdrmnu.aspx?rdr=/default.aspx")
        Assert.Equal(302, l_res.Codigo)
        Assert.Equal("/default.aspx", l_res.RutaUbicacion)
    End Sub

    <Theory>
    <InlineData(1, 2)>
    <InlineData(2, 3)>
    <InlineData(3, 4)>
    <InlineData(7, 1)>
    Public Sub ImagenDeIngreso_devuelveLaImagenDelRecurso(ByVal p_int_k As Integer, ByVal p_int_ancho As Integer)
        ' Each k names one login image. The test checks the image's leading byte, and compares the
        ' byte at offset 19 with the value given for that row.
        Dim l_res As Respuesta = New Navegador(m_sit).Obtener("images/login_samm.aspx?k=" & p_int_k)
        Assert.Equal(200, l_res.Codigo)
        Assert.Equal(&H89, CInt(l_res.Bytes(0)))
        Assert.Equal(p_int_ancho, CInt(l_res.Bytes(19)))
    End Sub

    <Fact>
    Public Sub RedireccionDelMenu_guardaLaPreferenciaYVaALaRuta()
        Dim l_nav As New Navegador(m_sit)
        l_nav.Ingresar("tecnico", "tecnico")
        ' [USUARIOACTUAL] arrives URL-encoded. The redirect replaces it with the signed-in user's
        ' id, which is 2 for tecnico, as the expected location u=2 shows.
        Dim l_res As Respuesta = l_nav.Obtener("servicios/img_rdrmnu.aspx?rdr=/forms/general/auditoria.aspx?u=%5BUSUARIOACTUAL%5D&func=Auditoria&col=ff0000")
        Assert.Equal(302, l_res.Codigo)
        Assert.EndsWith("/forms/general/auditoria.aspx?u=2", l_res.Ubicacion)
        ' The stored preference joins func, the colour with a leading #, and the path rewritten
        ' relative to ../../, using ;::; as the separator.
        Assert.Equal("Auditoria;::;#ff0000;::;../../forms/general/auditoria.aspx?u=2",
                     m_sit.Valor("select valor from seg_preferencia where id_usuario=2 and preferencia='samm_menuReciente'"))
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("//otro.sitio/x.aspx")>
    <InlineData("/a\b.aspx")>
    Public Sub RedireccionDelMenu_rutaVaciaOInsegura_vaALaRaiz(ByVal p_str_rdr As String)
        Dim l_nav As New Navegador(m_sit)
        l_nav.Ingresar("admin", "admin")
        ' The rdr value is escaped so that the empty, protocol-relative and backslash paths reach
        ' the server intact. All three fall back to the site root.
        Dim l_res As Respuesta = l_nav.Obtener("servicios/img_rdrmnu.aspx?func=x&rdr=" & Uri.EscapeDataString(p_str_rdr))
        Assert.Equal(302, l_res.Codigo)
        Assert.Equal("/", l_res.RutaUbicacion)
    End Sub

End Class
