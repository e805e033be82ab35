' Redirects the browser to a site-relative path from the rdr query parameter, after recording it
' with the func and col values as the user's most recent menu entry. Page_Load runs the requested
' path through f_bln_rutaLocal first, and any empty or rejected value goes to the application root
' instead.
Partial Class servicios_img_rdrmnu
    Inherits FormularioASPX

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The check runs on the raw value before [USUARIOACTUAL] is replaced. For example, rdr
        ' "/a//b" becomes "../../a//b", which contains "//" and goes to the root.
        If Request.QueryString("rdr") <> "" AndAlso f_bln_rutaLocal("../.." & Request.QueryString("rdr")) Then
            Dim strRutaRedirect As String
            strRutaRedirect = Request.QueryString("rdr").Replace("[USUARIOACTUAL]", CStr(web.f_int_usuarioActual))
            's_guarda Preferecia
            FormularioASPX.s_guardaPreferencia("samm_menuReciente;::;" & Request.QueryString("func") & _
                                      ";::;#" & Request.QueryString("col") & _
                                       ";::;../.." & strRutaRedirect, web.f_int_usuarioActual.ToString)
            Response.Redirect("../.." & strRutaRedirect)
        Else
            Response.Redirect("~/")
        End If
    End Sub

    Private Shared Function f_bln_rutaLocal(ByVal p_strRuta As String) As Boolean
        Dim strCamino As String = p_strRuta
        ' Only the part before the first ? or # is examined, so "//" or a backslash inside the
        ' query or fragment does not reject the path.
        Dim intPos As Integer = strCamino.IndexOfAny(New Char() {"?"c, "#"c})
        If intPos >= 0 Then strCamino = strCamino.Substring(0, intPos)
        For Each chrCaracter As Char In strCamino
            If chrCaracter = "\"c OrElse Char.IsControl(chrCaracter) Then Return False
        Next
        Return strCamino.IndexOf("//", StringComparison.Ordinal) < 0
    End Function

End Class
