Namespace samm_web

    ''' <summary>
    ''' Inicio de sesión (~/default.aspx): el usuario y la clave se comparan con seg_usuario; la sesión
    ''' queda registrada en seg_sesion y el usuario, el rol y la empresa en la sesión, donde los lee web.
    ''' </summary>
    Public Class _default
        Inherits Page

        Protected WithEvents pan_ingreso As Panel
        Protected WithEvents txt_usuario As TextBox
        Protected WithEvents txt_clave As TextBox
        Protected WithEvents btn_ingresar As Button
        Protected WithEvents lbl_mensaje As Label

        ''' <summary>Con la sesión iniciada, el inicio lleva la cabecera y el menú de las maestras.</summary>
        Protected Sub Page_PreInit(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreInit
            If web.f_int_usuarioActual() > 0 Then MasterPageFile = "~/master/master/master_mas_FormularioSinGrilla.master"
        End Sub

        Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            If web.f_int_usuarioActual() > 0 Then
                pan_ingreso.Visible = False
                lbl_mensaje.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas", "bienvenido") & " " & New seg_usuario(web.f_int_usuarioActual(), -1).a_str_nombre
            End If
        End Sub

        Protected Sub btn_ingresar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ingresar.Click
            Dim l_dtt As DataTable = ConexionBD.f_dtt_consultar("select id, id_rol, id_empresa, clave from seg_usuario where usuario=@p0 and active=1", txt_usuario.Text)
            If l_dtt.Rows.Count = 0 OrElse CStr(l_dtt.Rows(0)("clave")) <> f_str_resumen(txt_clave.Text) Then
                lbl_mensaje.Text = web.f_str_textoDesdeArchivoRecurso("res_mensajes", "ingresoInvalido")
                Return
            End If
            Session("id_usuario") = CInt(l_dtt.Rows(0)("id"))
            Session("id_rol") = CInt(l_dtt.Rows(0)("id_rol"))
            Session("id_empresa") = CInt(l_dtt.Rows(0)("id_empresa"))
            samcore.FabricaSesionUsuario.obtenerSesion("").s_registrarSesion(web.f_int_usuarioActual(), Session.SessionID, web.f_str_empresaActual("seg_sesion"))
            Response.Redirect("~/default.aspx")
        End Sub

        ''' <summary>SHA-256 de la clave, en hexadecimal: así la guarda seg_usuario.</summary>
        Private Shared Function f_str_resumen(ByVal p_str_clave As String) As String
            Using l_sha As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
                Return String.Concat(l_sha.ComputeHash(Text.Encoding.UTF8.GetBytes(p_str_clave)).Select(Function(b) b.ToString("x2")))
            End Using
        End Function

    End Class

End Namespace
