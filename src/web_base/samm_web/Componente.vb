Namespace samm_web

    ''' <summary>
    ''' Base de los controles que se muestran en la ventana emergente (controles_general_popup) o como
    ''' pestaña de un formulario: reciben su parámetro o el registro a mostrar, y avisan al anfitrión.
    ''' </summary>
    Public Class Componente
        Inherits UserControl

        ''' <summary>El control aceptó: el anfitrión lo procesa (y la ventana emergente se cierra).</summary>
        Public Event Aceptar(ByVal sender As Object, ByVal e As EventArgs)
        ''' <summary>El control cambió datos que el anfitrión muestra en su grilla.</summary>
        Public Event ActualizaGrilla(ByVal sender As Object, ByVal e As EventArgs)

        ''' <summary>La ventana emergente que muestra el control, si la hay.</summary>
        Public Property a_obj_pop As samm_controles.controles_general_popup

        ''' <summary>Id del registro que muestra el control.</summary>
        Public Property a_int_idRegistro As Integer
            Get
                Return CInt(If(ViewState("a_int_idRegistro"), 0))
            End Get
            Set(ByVal value As Integer)
                ViewState("a_int_idRegistro") = value
            End Set
        End Property

        ''' <summary>Recibe el parámetro de la ventana emergente.</summary>
        Public Overridable Sub s_establecerParametro(ByVal p_str As String)
            If a_obj_pop IsNot Nothing Then a_obj_pop.a_str_parametro = p_str
        End Sub

        ''' <summary>Muestra el registro de id dado.</summary>
        Public Overridable Sub s_enlazar(ByVal p_id As Integer)
            a_int_idRegistro = p_id
        End Sub

        Protected Sub OnAceptar(ByVal e As EventArgs)
            RaiseEvent Aceptar(Me, e)
        End Sub

        Protected Sub OnAceptar(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Aceptar(sender, e)
        End Sub

        Protected Sub OnActualizaGrilla(ByVal e As EventArgs)
            RaiseEvent ActualizaGrilla(Me, e)
        End Sub

    End Class

End Namespace
