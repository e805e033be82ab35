Namespace samm_controles

    ''' <summary>
    ''' Lista de contactos de terceros (controles/busquedaContactos.ascx, vista view_ter_contacto):
    ''' ValorSeleccionado es el id elegido como texto ("" ninguno).
    ''' </summary>
    Public Class controles_busquedaContactos
        Inherits UserControl

        Protected WithEvents drd_lista As DropDownList

        ''' <summary>Filtro SQL que se aplica solo en el próximo s_enlazar.</summary>
        Public Property a_str_filtroTemporal As String = ""

        Public Property CssClass As String
            Get
                Return drd_lista.CssClass
            End Get
            Set(ByVal value As String)
                drd_lista.CssClass = value
            End Set
        End Property

        Public Property ValorSeleccionado As String
            Get
                Return drd_lista.SelectedValue
            End Get
            Set(ByVal value As String)
                drd_lista.ClearSelection()
                Dim l_itm As ListItem = drd_lista.Items.FindByValue(value)
                If l_itm IsNot Nothing Then l_itm.Selected = True
            End Set
        End Property

        Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            If Not IsPostBack AndAlso drd_lista.Items.Count = 0 Then s_enlazar()
        End Sub

        ''' <summary>Llena la lista con los contactos activos de la empresa (nombre del usuario y del tercero).</summary>
        Public Sub s_enlazar()
            Dim l_str_sql As String = "select c.id, coalesce(u.nombre, '') + ' - ' + coalesce(t.tercero, '') as texto from view_ter_contacto c left join seg_usuario u on u.id = c.id_usuario " &
                                      "left join ter_tercero t on t.id = c.id_tercero where c.active=1 and c.id_empresa=@p0"
            If a_str_filtroTemporal <> "" Then l_str_sql &= " and (" & a_str_filtroTemporal & ")"
            a_str_filtroTemporal = ""
            drd_lista.Items.Clear()
            drd_lista.Items.Add(New ListItem("", ""))
            For Each l_dtr As DataRow In ConexionBD.f_dtt_consultar(l_str_sql, samm_web.web.f_str_empresaActual("ter_contacto")).Rows
                drd_lista.Items.Add(New ListItem(Convert.ToString(l_dtr("texto")), Convert.ToString(l_dtr("id"))))
            Next
        End Sub

    End Class

End Namespace
