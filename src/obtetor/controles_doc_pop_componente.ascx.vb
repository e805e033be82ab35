' Mounts or dismounts a piece of equipment for a document and records a new hour-meter reading.
' s_establecerParametro loads the document and keeps its equipment id in ViewState. It shows the
' hour-meter field only when the equipment's catalog entry uses one, and binds the equipment
' search with that equipment excluded. The two buttons call s_actualizarEquipo with the chosen id
' or 0. That method checks the reading, updates the equipment and inserts a traceability record.
Option Strict On

Imports System
Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.WebControls
Imports capadatos
Imports capadatos.samm_datos
Imports samm_web

Partial Class controles_doc_pop_componente
    Inherits Componente


#Region "variables"
    ''' <summary>
    ''' Kept in ViewState so the equipment id loaded with the parameter survives postbacks. Before
    ''' it is set, the getter returns 0.
    ''' </summary>
    Public Property a_int_idEquipo() As Integer
        Get
            Return CType(Me.ViewState("a_int_idEquipo"), Integer)
        End Get
        Set(ByVal p_int_valor As Integer)
            Me.ViewState("a_int_idEquipo") = p_int_valor
        End Set
    End Property
#End Region


#Region "métodos del formulario"

    ''' <summary>
    ''' Passes the equipment picked in bus_equipo as the new value, while bti_desmontar passes 0
    ''' instead.
    ''' </summary>
    Protected Sub bti_montar_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles bti_montar.Click
        If Page.IsValid Then s_actualizarEquipo(bus_equipo.ValorSeleccionado)
    End Sub

    Protected Sub bti_desmontar_Click(sender As Object, e As System.Web.UI.ImageClickEventArgs) Handles bti_desmontar.Click
        If Page.IsValid Then s_actualizarEquipo(0)
    End Sub

#End Region


#Region "métodos sobrecargados"

    Public Overrides Sub s_establecerParametro(p_str As String)
        Dim loc_equipo As equ_equipo
        Dim loc_documento As doc_documento_ot
        Dim loc_catalogoEquipo As cat_catalogo_equipo

        MyBase.s_establecerParametro(p_str)
        ' CType throws on a non-numeric parameter, and an id of 0 or less skips all loading.
        Me.a_int_idRegistro = CType(p_str, Integer)

        If Me.a_int_idRegistro > 0 Then

            loc_documento = New doc_documento_ot(Me.a_int_idRegistro, web.f_int_usuarioActual())
            Me.a_int_idEquipo = loc_documento.a_int_id_equipo

            'se carga el objeto equipo para actualizar los datos de horómetro

            loc_equipo = New equ_equipo(loc_documento.a_int_id_equipo, web.f_int_usuarioActual())
            loc_catalogoEquipo = New cat_catalogo_equipo(loc_equipo.a_int_id_catalogo_equipo, web.f_int_usuarioActual())

            If loc_catalogoEquipo.a_bol_manejaHorometro Then
                Me.Label4.Visible = True
                Me.txt_horometro.Visible = True
                ' The required validator follows the field's visibility, so Page.IsValid does not
                ' demand a reading for equipment without an hour meter.
                Me.rfv.Enabled = True
            Else
                Me.Label4.Visible = False
                Me.txt_horometro.Visible = False
                Me.rfv.Enabled = False
            End If

            Me.fec_fecha.FechaSeleccionada = loc_documento.a_dat_fecha_fh

            ' Excludes the current equipment from the search; for example, id 15 gives the filter
            ' id<>15.
            Me.bus_equipo.a_str_filtroTemporal = "id<>" & Me.a_int_idEquipo
            Me.bus_equipo.s_enlazar()

            'se establece el caracter de decimales
            Me.ftb_horometro.ValidChars = Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
            ' ValidChars holds only the culture's currency decimal separator. When that separator
            ' is a comma, a client keypress handler is attached to the text box.
            If Me.ftb_horometro.ValidChars = "," Then
                txt_horometro.Attributes("onkeypress") = "javascript:pulsaNumero(event,this.id);"
            End If

            Me.lbl_equipo.Text = loc_equipo.a_str_equipo_serial
        End If

    End Sub

#End Region

    Private Sub s_actualizarEquipo(ByVal p_int_idEquipo As Integer)
        Dim loc_mensaje As String
        Dim loc_equipo As equ_equipo
        Dim loc_trazabilidad As equ_trazabilidad

        loc_mensaje = ""

        'se carga el objeto equipo para validar su horómetro

        loc_equipo = New equ_equipo(Me.a_int_idEquipo, web.f_int_usuarioActual())
        ' Sin horómetro (caja oculta) se conserva la lectura actual.
        Dim l_dbl_horometro As Double = If(Me.txt_horometro.Visible, CType(Me.txt_horometro.Text, Double), loc_equipo.a_dbl_horometroActual)

        ' A visible reading must be strictly greater than the stored one. With 1200 stored, 1250
        ' passes, while 1200 shows horometroInvalido and nothing is saved.
        If Not Me.txt_horometro.Visible OrElse l_dbl_horometro > loc_equipo.a_dbl_horometroActual Then

            loc_equipo.a_int_id_equipo = p_int_idEquipo
            loc_equipo.a_dbl_horometroActual = l_dbl_horometro
            loc_equipo.a_dat_ultimaLectura_fh = Me.fec_fecha.FechaSeleccionada
            loc_mensaje = loc_equipo.f_strActualizar(Nothing)

            loc_trazabilidad = New equ_trazabilidad(web.f_int_usuarioActual())
            loc_trazabilidad.a_bol_esSoporte = False
            loc_trazabilidad.a_dbl_horometro = loc_equipo.a_dbl_horometroActual
            loc_trazabilidad.a_int_id_equipo = loc_equipo.a_int_id
            loc_trazabilidad.a_int_id_sucursal = loc_equipo.a_int_id_sucursal
            loc_trazabilidad.a_int_id_tercero = loc_equipo.a_int_id_tercero
            loc_trazabilidad.a_dat_fecha_ff = Me.fec_fecha.FechaSeleccionada

            ' Both calls return error text or an empty string, so the joined message is empty only
            ' when both succeed.
            loc_mensaje = loc_mensaje & loc_trazabilidad.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual("equ_trazabilidad"), Nothing)

            If loc_mensaje = "" Then
                Me.lbl_mensaje.Text = Resources.res_mensajes.actualizacionSatisfactoria
            Else
                Me.lbl_mensaje.Text = loc_mensaje
            End If

        Else
            Me.lbl_mensaje.Text = Resources.res_mensajes.horometroInvalido
        End If


    End Sub

End Class
