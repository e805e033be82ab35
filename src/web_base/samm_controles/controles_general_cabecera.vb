Namespace samm_controles

    ''' <summary>
    ''' Cabecera de las páginas maestras (controles/general/cabecera.ascx): quién inició la sesión y
    ''' su empresa.
    ''' </summary>
    Public Class controles_general_cabecera
        Inherits UserControl

        Protected WithEvents lbl_usuario As Label
        Protected WithEvents lbl_empresa As Label

        Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            lbl_usuario.Text = New seg_usuario(samm_web.web.f_int_usuarioActual(), -1).a_str_nombre
            lbl_empresa.Text = CStr(If(ConexionBD.f_obj_ejecutar(Nothing, "select empresa from gen_empresa where id=@p0", CInt(samm_web.web.f_str_empresaActual("gen_empresa"))), ""))
        End Sub

    End Class

End Namespace
