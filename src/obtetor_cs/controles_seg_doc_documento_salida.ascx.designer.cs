namespace obtetor
{
	/// <summary>
	/// The first designer piece of the outgoing document form (controles/seg/doc/documento_salida.ascx):
	/// the controls its code uses before txt_total_bus (controles_seg_doc_documento_salida.ascx.controls.cs declares the rest), the
	/// form's table and its message label for the save of formularioASCX.
	/// </summary>
	public partial class controles_seg_doc_documento_salida
	{
		protected virtual global::System.Web.UI.WebControls.TextBox txt_documento_salida { get; set; }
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
		protected virtual global::System.Web.UI.WebControls.Label lbl_documento_salida { get; set; }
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

		protected override string a_str_tabla { get { return "doc_documento_salida"; } }

		protected override global::System.Web.UI.WebControls.Label a_lbl_mensaje { get { return lbl_mensaje; } }
	}
}
