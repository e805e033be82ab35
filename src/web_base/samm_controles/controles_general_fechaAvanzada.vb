Namespace samm_controles

    ''' <summary>
    ''' Fecha con hora (controles/general/fechaAvanzada.ascx): la fecha en txt_fecha (formato de la
    ''' cultura) y la hora en txt_hora; sin fecha válida, FechaSeleccionada es Date.MinValue.
    ''' </summary>
    Public Class controles_general_fechaAvanzada
        Inherits UserControl

        Protected WithEvents dv_fecha As HtmlGenericControl
        Protected WithEvents txt_fecha As TextBox
        Protected WithEvents txt_hora As TextBox
        Protected WithEvents rfv_fecha As RequiredFieldValidator

        ''' <summary>La fecha y hora escritas; Date.MinValue deja el control vacío.</summary>
        Public Property FechaSeleccionada As Date
            Get
                Dim l_dat As Date
                If Not Date.TryParse(txt_fecha.Text.Trim() & " " & txt_hora.Text.Trim(), l_dat) Then Return Date.MinValue
                Return l_dat
            End Get
            Set(ByVal value As Date)
                txt_fecha.Text = If(value = Date.MinValue, "", value.ToString("dd/MM/yyyy"))
                txt_hora.Text = If(value = Date.MinValue, "", value.ToString("HH:mm"))
            End Set
        End Property

        ''' <summary>La fecha es obligatoria (la valida rfv_fecha).</summary>
        Public Property a_bln_obligatorio As Boolean
            Get
                Return CBool(If(ViewState("a_bln_obligatorio"), False))
            End Get
            Set(ByVal value As Boolean)
                ViewState("a_bln_obligatorio") = value
                If rfv_fecha IsNot Nothing Then rfv_fecha.Enabled = value
            End Set
        End Property

        Public Property CssClass As String
            Get
                Return txt_fecha.CssClass
            End Get
            Set(ByVal value As String)
                txt_fecha.CssClass = value
            End Set
        End Property

        Public Property CssClassHora As String
            Get
                Return txt_hora.CssClass
            End Get
            Set(ByVal value As String)
                txt_hora.CssClass = value
            End Set
        End Property

        ''' <summary>ClientID de la caja de la fecha, para los scripts.</summary>
        Public ReadOnly Property ClientIDFecha As String
            Get
                Return txt_fecha.ClientID
            End Get
        End Property

        Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            rfv_fecha.Enabled = a_bln_obligatorio
        End Sub

    End Class

End Namespace
