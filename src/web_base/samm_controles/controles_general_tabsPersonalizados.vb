Namespace samm_controles

    ''' <summary>
    ''' Pestañas (controles/general/tabsPersonalizados.ascx): enlaces que la página crea en cada
    ''' petición con s_crearControlTab; al pulsar uno queda activo y llega a la página el evento Tab
    ''' con su CommandEventArgs.
    ''' </summary>
    Public Class controles_general_tabsPersonalizados
        Inherits UserControl

        Public Event Tab(ByVal sender As Object, ByVal e As EventArgs)

        Protected WithEvents plh_tabs As PlaceHolder

        ''' <summary>CommandArgument de la pestaña activa.</summary>
        Public Property a_str_tabActivo As String
            Get
                Return CStr(If(ViewState("a_str_tabActivo"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_tabActivo") = value
            End Set
        End Property

        ''' <summary>Agrega la pestaña del enlace dado.</summary>
        Public Sub s_crearControlTab(ByVal p_lnk As LinkButton)
            AddHandler p_lnk.Command, AddressOf s_pulsarTab
            plh_tabs.Controls.Add(p_lnk)
        End Sub

        ''' <summary>Marca la pestaña activa (clase "activo").</summary>
        Public Sub s_enlazar()
            For Each l_lnk As LinkButton In plh_tabs.Controls.OfType(Of LinkButton)()
                l_lnk.CssClass = l_lnk.CssClass.Replace(" activo", "") & If(l_lnk.CommandArgument = a_str_tabActivo, " activo", "")
            Next
        End Sub

        Private Sub s_pulsarTab(ByVal sender As Object, ByVal e As CommandEventArgs)
            a_str_tabActivo = CStr(e.CommandArgument)
            s_enlazar()
            RaiseEvent Tab(Me, e)
        End Sub

    End Class

End Namespace
