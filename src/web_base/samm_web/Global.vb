Namespace samm_web

    ''' <summary>
    ''' La aplicación (Global.asax): toda página, salvo el inicio de sesión y la imagen de ingreso, pide
    ''' un usuario con una sesión abierta en seg_sesion; sin ella va a ~/default.aspx.
    ''' </summary>
    Public Class [Global]
        Inherits HttpApplication

        Private Shared ReadOnly m_arr_publicas As String() = {"~/default.aspx", "~/images/login_samm.aspx"}

        Protected Sub Application_AcquireRequestState(ByVal sender As Object, ByVal e As EventArgs)
            If Not TypeOf Context.Handler Is Page OrElse m_arr_publicas.Contains(Request.AppRelativeCurrentExecutionFilePath, StringComparer.OrdinalIgnoreCase) Then Return
            If web.f_int_usuarioActual() = 0 OrElse Not samcore.FabricaSesionUsuario.obtenerSesion("").f_bln_sesionActiva(Session.SessionID) Then
                Session.Clear()
                Response.Redirect("~/default.aspx")
            End If
        End Sub

    End Class

End Namespace
