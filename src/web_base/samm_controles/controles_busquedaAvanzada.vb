Namespace samm_controles

    ''' <summary>
    ''' Lista de búsqueda (controles/busquedaAvanzada.ascx) sobre los registros activos de la empresa
    ''' en la tabla a_str_tabla (su vista view_&lt;tabla&gt;), mostrando la columna a_str_campo; la
    ''' configura el marcado. ValorSeleccionado es el id elegido (0: ninguno).
    ''' </summary>
    Public Class controles_busquedaAvanzada
        Inherits UserControl

        ''' <summary>El usuario eligió un registro.</summary>
        Public Event seleccionar(ByVal sender As Object, ByVal e As EventArgs)

        Protected WithEvents drd_lista As DropDownList

        Public Property a_str_tabla As String
            Get
                Return CStr(ViewState("a_str_tabla"))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_tabla") = value
            End Set
        End Property

        Public Property a_str_campo As String
            Get
                Return CStr(ViewState("a_str_campo"))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_campo") = value
            End Set
        End Property

        ''' <summary>Filtro SQL que se aplica siempre a la lista.</summary>
        Public Property a_str_filtros As String
            Get
                Return CStr(If(ViewState("a_str_filtros"), ""))
            End Get
            Set(ByVal value As String)
                ViewState("a_str_filtros") = value
            End Set
        End Property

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

        Public ReadOnly Property ValorSeleccionado As Integer
            Get
                Return If(drd_lista.SelectedValue = "", 0, CInt(drd_lista.SelectedValue))
            End Get
        End Property

        Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            If Not IsPostBack AndAlso drd_lista.Items.Count = 0 Then s_enlazar()
        End Sub

        ''' <summary>Llena la lista con los registros que cumplen los filtros.</summary>
        Public Sub s_enlazar()
            Dim l_str_sql As String = "select id, [" & a_str_campo & "] as texto from [view_" & a_str_tabla & "] where active=1 and id_empresa=@p0"
            If a_str_filtros <> "" Then l_str_sql &= " and (" & a_str_filtros & ")"
            If a_str_filtroTemporal <> "" Then l_str_sql &= " and (" & a_str_filtroTemporal & ")"
            a_str_filtroTemporal = ""
            drd_lista.Items.Clear()
            drd_lista.Items.Add(New ListItem("", "0"))
            For Each l_dtr As DataRow In ConexionBD.f_dtt_consultar(l_str_sql & " order by texto", samm_web.web.f_str_empresaActual(a_str_tabla)).Rows
                drd_lista.Items.Add(New ListItem(Convert.ToString(l_dtr("texto")), Convert.ToString(l_dtr("id"))))
            Next
        End Sub

        ''' <summary>Quita la selección.</summary>
        Public Sub s_limpiar()
            drd_lista.ClearSelection()
        End Sub

        Protected Sub drd_lista_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drd_lista.SelectedIndexChanged
            RaiseEvent seleccionar(Me, e)
        End Sub

    End Class

End Namespace
