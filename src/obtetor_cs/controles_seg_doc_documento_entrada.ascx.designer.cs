namespace obtetor
{
	/// <summary>
	/// The pieces of the incoming document form (controles/seg/doc/documento_entrada.ascx) beside its
	/// code-behind, after the outgoing form's: its controls, first load, save and field-help handlers.
	/// </summary>
	public partial class controles_seg_doc_documento_entrada
	{
		protected virtual global::System.Web.UI.WebControls.TextBox txt_documento_entrada { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_telefonoEntrega { get; set; }
		protected virtual global::controles.TextoMultilinea txt_direccionEntrega { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_asunto { get; set; }
		protected virtual global::controles.TextoMultilinea txt_observaciones { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_solicitante { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_documento_codigo { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_documento_numero { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_prefijo { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_subtotal { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_descuento { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_iva { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_total { get; set; }
		protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_subtotal { get; set; }
		protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_descuento { get; set; }
		protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_iva { get; set; }
		protected virtual global::samm_controles.controles_busquedaAvanzada bus_usuario_recibe { get; set; }
		protected virtual global::samm_controles.controles_busquedaAvanzada bus_tercero_transportador { get; set; }
		protected virtual global::samm_controles.controles_busquedaAvanzada bus_sucursal { get; set; }
		protected virtual global::samm_controles.controles_busquedaAvanzada bus_subtipoDocumento { get; set; }
		protected virtual global::samm_controles.controles_busquedaAvanzada bus_tercero_cliente { get; set; }
		protected virtual global::samm_controles.controles_busquedaAvanzada bus_documento { get; set; }
		protected virtual global::samm_controles.controles_busquedaAvanzada bus_tercero_proveedor { get; set; }
		protected virtual global::samm_controles.controles_busquedaAvanzada bus_prioridadDocumento { get; set; }
		protected virtual global::samm_controles.controles_busquedaContactos busContactos { get; set; }
		protected virtual global::samm_controles.controles_general_fechaAvanzada fec_fecha_fh { get; set; }
		protected virtual global::samm_controles.controles_general_fechaAvanzada fec_fechaSugerida_fh { get; set; }
		protected virtual global::samm_controles.controles_general_fechaAvanzada fec_fechaCierre_ff { get; set; }
		protected virtual global::samm_controles.controles_general_fechaAvanzada fec_fechaLimite_fh { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_separador { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_documento_entrada { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_telefonoEntrega { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_direccionEntrega { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_asunto { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_observaciones { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_solicitante { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_id_usuario_recibe { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_id_tercero_transportador { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_id_sucursal { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_documento_codigo { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_subtotal { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_descuento { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_iva { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_total { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_fecha_fh { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_fechaSugerida_fh { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_fechaCierre_ff { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_fechaLimite_fh { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_id_subtipoDocumento { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_id_tercero_cliente { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_id_documento { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_id_tercero_proveedor { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_id_prioridadDocumento { get; set; }
		protected virtual global::System.Web.UI.WebControls.CheckBox chb_ayudaCampo { get; set; }
		protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_total { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_costo { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_costo { get; set; }
		protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_costo { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_rentabilidad { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_rentabilidad { get; set; }
		protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_rentabilidad { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_trm { get; set; }
		protected virtual global::System.Web.UI.WebControls.TextBox txt_trm { get; set; }
		protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_trm { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_id_moneda { get; set; }
		protected virtual global::samm_controles.controles_busquedaAvanzada bus_moneda { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_id_estadoTipoDocumento { get; set; }
		protected virtual global::samm_controles.controles_busquedaAvanzada bus_estadoTipoDocumento { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_id_motivoestado { get; set; }
		protected virtual global::samm_controles.controles_busquedaAvanzada bus_motivoestado { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_esPorAjuste { get; set; }
		protected virtual global::System.Web.UI.WebControls.RadioButtonList rbl_esPorAjuste { get; set; }
		protected virtual global::samm_controles.controles_general_fechaAvanzada fec_fecha_fhCopia { get; set; }
		protected virtual global::System.Web.UI.WebControls.ValidationSummary vlsFormulario { get; set; }
		protected virtual global::System.Web.UI.WebControls.Label lbl_mensaje { get; set; }
		protected virtual global::controles.BotonImagen imbGuardar { get; set; }

		protected override string a_str_tabla { get { return "doc_documento_entrada"; } }

		protected override global::System.Web.UI.WebControls.Label a_lbl_mensaje { get { return lbl_mensaje; } }

		protected void Page_Load(object sender, System.EventArgs e)
		{
			System.Web.UI.ScriptManager.RegisterStartupScript(this.Page, this.GetType(), "JavaScript", "restaurar_enter('" + this.imbGuardar.ClientID + "');", true);
			System.Web.UI.ScriptManager.RegisterStartupScript(this.Page, this.Page.GetType(), "noVisibleFechaCopia", "document.getElementById('"
				+ ((System.Web.UI.HtmlControls.HtmlGenericControl)this.fec_fecha_fhCopia.FindControl("dv_fecha")).ClientID + "').setAttribute('class', 'fec_fecha_fhCopiaOcultar');", true);
			if (!this.IsPostBack)
			{
				System.Web.UI.ScriptManager.RegisterClientScriptInclude(this.Page, typeof(System.Web.UI.Page), "Documentos", "../../js/Documento/Documentos.js?" + samm_logica.Aplicacion.f_str_version());
				System.Web.UI.ScriptManager.RegisterClientScriptInclude(this.Page, typeof(System.Web.UI.Page), "Envio", "../../js/Documento/EnvioCorreos.js?" + samm_logica.Aplicacion.f_str_version());
				this.s_estrategiaDocumento();
				this.s_inicializarControles();
			}
		}

		protected void imbGuardar_Click(object sender, System.Web.UI.ImageClickEventArgs e)
		{
			if (this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.creando || this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.editar)
			{
				this.s_guardarFormulario();
				if (this.lbl_mensaje.Text == "")
				{
					this.OnActualizaGrilla(new System.Web.UI.WebControls.CommandEventArgs("guardarRegistro", this.a_str_argumento));
					((System.Web.UI.UpdatePanel)this.Page.Master.FindControl("upp_barra")).Update();
				}
			}
			else if (this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.buscar)
			{
				this.OnActualizaGrilla(new System.Web.UI.WebControls.CommandEventArgs("ActualizaGrilla", this.f_str_obtenerFiltro()));
			}
		}

		protected void chb_ayudaCampo_CheckedChanged(object sender, System.EventArgs e)
		{
			if (this.chb_ayudaCampo.Checked) this.establecerToolTipAyuda(); else this.quitarToolTipAyuda();
		}
	}
}
