/*
 * Configures the outgoing-document form for its current state: view (seleccionado), search
 * (buscar), and create or edit. Each state gives every field a CSS class variant: blocked
 * ("_blo"), search ("_bus") or plain. It also sets whether the subtype and priority selectors post
 * back, and whether the state selector is disabled. Search mode clears all values through
 * s_limpiarControles and limits the subtypes to those tied to the current role. Create and edit
 * modes limit the priorities to those tied to the chosen subtype, and edit mode can recalculate
 * the due date. The closing-date field is hidden last, whatever the state.
 */
#region Usings

using System;
using System.Linq;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using AjaxControlToolkit;
using capadatos;
using controles;
using samm_controles;
using samm_logica;
using QueryString = samm_web.QueryString;
using samm_web;
using DataBinder = System.Web.UI.DataBinder;

#endregion

namespace obtetor
{
	public partial class controles_seg_doc_documento_salida : formularioASCX
	{
		/// <summary>
		/// Second date picker that receives a copy of fec_fecha_fh's date in edit mode. The client
		/// ID of its inner txt_fecha textbox is passed to the recalcularFechaLimite script along
		/// with those of the main date and due date.
		/// </summary>
		protected virtual samm_controles.controles_general_fechaAvanzada fec_fecha_fhCopia { get; set; }

		/// <summary>
		/// Runs the base behavior first and then three independent checks on
		/// a_enu_estadoFormulario. A state that matches none of them gets only the base behavior
		/// and s_esconderCampoFechaCierre.
		/// </summary>
		protected override void s_cambiarEstadoControles()
		{
			base.s_cambiarEstadoControles();

			if (this.a_enu_estadoFormulario == enu_estadoFormulario.seleccionado)
			{

				s_ocultarControlesBusqueda();
				s_quitarPropiedadesEdicion();

				txt_documento_salida.CssClass = "txt_formulario_blo";
				txt_telefonoEntrega.CssClass = "txt_formulario_blo";
				txt_direccionEntrega.CssClass = "txt_formulario_blo";
				txt_asunto.CssClass = "txt_formulario_blo";
				txt_observaciones.CssClass = "txt_formulario_blo";
				txt_solicitante.CssClass = "txt_formulario_blo";
				bus_usuario_recibe.CssClass = "_blo";
				bus_tercero_transportador.CssClass = "_blo";
				bus_sucursal.CssClass = "_blo";
				var documento = new samm_datos.doc_documento(this.a_int_idRegistroSeleccionado, web.f_int_usuarioActual());
				txt_documento_codigo.CssClass = "txt_formulario_blo";
				txt_documento_numero.CssClass = "txt_entero_blo";
				txt_prefijo.CssClass = "txt_formulario_blo";
				txt_subtotal.CssClass = "txt_numero_blo";
				txt_descuento.CssClass = "txt_numero_blo";
				txt_iva.CssClass = "txt_numero_blo";
				txt_total.CssClass = "txt_numero_blo";
				txt_costo.CssClass = "txt_numero_blo";
				txt_rentabilidad.CssClass = "txt_numero_blo";
				txt_trm.CssClass = "txt_numero_blo";
				fec_fecha_fh.CssClass = "txt_fecha_blo";
				fec_fecha_fh.CssClassHora = "txt_hora_blo";
				fec_fechaSugerida_fh.CssClass = "txt_fecha_blo";
				fec_fechaSugerida_fh.CssClassHora = "txt_hora_blo";
				fec_fechaCierre_ff.CssClass = "txt_fecha_blo";
				fec_fechaCierre_ff.CssClassHora = "txt_hora_blo";
				fec_fechaLimite_fh.CssClass = "txt_fecha_blo";
				fec_fechaLimite_fh.CssClassHora = "txt_hora_blo";
				bus_subtipoDocumento.CssClass = "_blo";
				bus_tercero_cliente.CssClass = "_blo";
				bus_documento.CssClass = "_blo";
				bus_tercero_proveedor.CssClass = "_blo";
				bus_prioridadDocumento.CssClass = "_blo";
				bus_moneda.CssClass = "_blo";
				busContactos.CssClass = "_blo";
				bus_estadoTipoDocumento.CssClass = "_blo";
				// In view mode the state selector is disabled along with the blocked styling.
				// Search mode sets it back to enabled.
				bus_estadoTipoDocumento.a_bol_deshabilitar = true;
				bus_motivoestado.CssClass = "_blo";

				// etiquetas
				txt_documento_numero.CssClass = "lbl_docResaltado";
				txt_prefijo.CssClass = "lbl_docResaltado";
				lbl_separador.CssClass = "lbl_docResaltado";

				// With postback off in view mode, changing the priority or subtype does not reach
				// the server, so the priority list and due date are not reloaded there.
				bus_prioridadDocumento.a_bol_postBack = false;
				bus_subtipoDocumento.a_bol_postBack = false;
			}

			if (this.a_enu_estadoFormulario == enu_estadoFormulario.buscar)
			{

				imbGuardar.Attributes["onkeypress"] = ""; // para que no se ejecuta el evento submitclick en webtemplates

				// Clearing comes before the search controls are shown, so a search starts with
				// empty criteria and every date at DateTime.MinValue.
				s_limpiarControles();
				s_mostrarControlesBusqueda();
				s_quitarPropiedadesEdicion();

				txt_documento_salida.CssClass = "txt_formulario_bus";
				txt_telefonoEntrega.CssClass = "txt_formulario_bus";
				txt_direccionEntrega.CssClass = "txt_formulario_bus";
				txt_asunto.CssClass = "txt_formulario_bus";
				txt_observaciones.CssClass = "txt_formulario_bus";
				txt_solicitante.CssClass = "txt_formulario_bus";
				bus_usuario_recibe.CssClass = "_bus";
				bus_tercero_transportador.CssClass = "_bus";
				bus_sucursal.CssClass = "_bus";
				var documento = new samm_datos.doc_documento(this.a_int_idRegistroSeleccionado, web.f_int_usuarioActual());
				txt_documento_codigo.CssClass = "txt_formulario_bus";
				txt_documento_numero.CssClass = "txt_entero_bus";
				txt_prefijo.CssClass = "txt_formulario_bus";
				txt_subtotal.CssClass = "txt_numero_bus";
				txt_descuento.CssClass = "txt_numero_bus";
				txt_iva.CssClass = "txt_numero_bus";
				txt_total.CssClass = "txt_numero_bus";
				txt_costo.CssClass = "txt_numero_bus";
				txt_rentabilidad.CssClass = "txt_numero_bus";
				txt_trm.CssClass = "txt_numero_bus";
				fec_fecha_fh.CssClass = "txt_fecha_bus";
				fec_fecha_fh.CssClassHora = "txt_hora_bus";
				fec_fechaSugerida_fh.CssClass = "txt_fecha_bus";
				fec_fechaSugerida_fh.CssClassHora = "txt_hora_bus";
				fec_fechaCierre_ff.CssClass = "txt_fecha_bus";
				fec_fechaCierre_ff.CssClassHora = "txt_hora_bus";
				fec_fechaLimite_fh.CssClass = "txt_fecha_bus";
				fec_fechaLimite_fh.CssClassHora = "txt_hora_bus";
				bus_subtipoDocumento.CssClass = "_bus";
				bus_tercero_cliente.CssClass = "_bus";
				bus_documento.CssClass = "_bus";
				bus_tercero_proveedor.CssClass = "_bus";
				bus_prioridadDocumento.CssClass = "_bus";
				bus_moneda.CssClass = "_bus";
				busContactos.CssClass = "_bus";
				bus_estadoTipoDocumento.CssClass = "_bus";
				bus_estadoTipoDocumento.a_bol_deshabilitar = false;
				bus_motivoestado.CssClass = "_bus";

				// etiquetas
				txt_documento_numero.CssClass = "txt_entero_bus";
				txt_prefijo.CssClass = "txt_formulario_bus";
				lbl_separador.CssClass = "lbl";

				bus_prioridadDocumento.a_bol_postBack = false; // Para que no aplique el ajax y cargue las prioridades de acuerdo al subtipo
				bus_subtipoDocumento.a_bol_postBack = false;   // Para que no aplique el ajax y busque los perfiles (en eso se basa este filtro)

				// Aplicar filtro: Toma la configuración de acceso de los perfiles y filtra por esa condición.
				// En este caso le dice que si tiene registros el rol para este tipo de documento
				// filtre por los subtipos que tiene asociados. Sino, hace lo normal, mostrar todos.

				var dttSubtipos = samm_datos.seg_perfil_subtipoDocumento.f_dttseg_perfil_subtipoDocumentos(
				"active = 1 and id_perfil = " + web.f_str_rolActual() +
				" and  id_subtipoDocumento in (select id from doc_subtipoDocumento where id_tipoDocumento = " + Convert.ToString(6) + ")"
				, "", "", web.f_str_empresaActual());
				
				// If the role has at least one active row for a subtype of tipoDocumento 6, the
				// selector offers only the subtypes linked to that role. With no rows, it offers
				// every subtype of tipoDocumento 6. For example, a role linked to two subtypes
				// sees just those two, and a role with none sees them all.
				if (dttSubtipos.Rows.Count > 0)
				{ bus_subtipoDocumento.a_str_filtros = "id_tipoDocumento=" + Convert.ToString(6) + " and id in (select id_subtipoDocumento from seg_perfil_subtipodocumento where id_perfil = " + web.f_str_rolActual() + " and active = 1) "; }
				else
				{ bus_subtipoDocumento.a_str_filtros = "id_tipoDocumento=" + Convert.ToString(6); }
				
				// Rebinds the subtype list so it reflects the filter just assigned.
				bus_subtipoDocumento.s_enlazar();
			}

			// Create and edit share all styling below. The edit-only block runs first, so it reads
			// the date and priority values before anything else in this branch changes them.
			if (this.a_enu_estadoFormulario == enu_estadoFormulario.creando ||
					 this.a_enu_estadoFormulario == enu_estadoFormulario.editar)
			{

				if (this.a_enu_estadoFormulario == enu_estadoFormulario.editar)
				{
					// In edit mode the due date is recalculated from the selected priority when a
					// priority was just chosen (a_bln_prioridadElegida); otherwise it keeps the stored
					// one. The base date is the document's own date unless it holds
					// 1900-01-01 or DateTime.MinValue, which s_limpiarControles
					// sets; in those cases the configured date from web.f_dta_fechaConfigurada is
					// used instead.
					if (a_bln_prioridadElegida) fec_fechaLimite_fh.FechaSeleccionada = Documento.f_dat_fechaLimite(
							 bus_prioridadDocumento.ValorSeleccionado
							 , (fec_fecha_fh.FechaSeleccionada != new DateTime(1900, 1, 1)
								&& fec_fecha_fh.FechaSeleccionada != DateTime.MinValue) ? fec_fecha_fh.FechaSeleccionada : web.f_dta_fechaConfigurada()
							 , new samm_datos.equ_equipo(-1));
					// Copies the current date into the copy picker. A change to the main date
					// textbox then calls recalcularFechaLimite with the client IDs of the date,
					// due date and copy textboxes.
					fec_fecha_fhCopia.FechaSeleccionada = fec_fecha_fh.FechaSeleccionada;
					((TextBox)fec_fecha_fh.FindControl("txt_fecha")).Attributes["onchange"] = "javascript:recalcularFechaLimite('" + ((TextBox)fec_fecha_fh.FindControl("txt_fecha")).ClientID + "','" + ((TextBox)fec_fechaLimite_fh.FindControl("txt_fecha")).ClientID + "','" + ((TextBox)fec_fecha_fhCopia.FindControl("txt_fecha")).ClientID + "')";
				}

				// Wires the save button's keypress to eval_enter, passing the button and message
				// label IDs. Search mode blanks this attribute.
				imbGuardar.Attributes["onkeypress"] = "javascript:return eval_enter(event,'" + imbGuardar.ClientID + "','" + lbl_mensaje.ClientID + "');";

				s_ocultarControlesBusqueda();

				// In create and edit modes the prefix can be displayed but not typed.
				txt_prefijo.ReadOnly = true;
				txt_documento_salida.CssClass = "txt_formulario";
				txt_telefonoEntrega.CssClass = "txt_formulario";
				txt_direccionEntrega.CssClass = "txt_formulario";
				txt_asunto.CssClass = "txt_formulario";
				txt_observaciones.CssClass = "txt_formulario";
				txt_solicitante.CssClass = "txt_formulario";
				bus_usuario_recibe.CssClass = "";
				bus_tercero_transportador.CssClass = "";
				bus_sucursal.CssClass = "";
				var documento = new samm_datos.doc_documento(this.a_int_idRegistroSeleccionado, web.f_int_usuarioActual());
				txt_documento_codigo.CssClass = "txt_formulario";
				txt_documento_numero.CssClass = "txt_entero";
				txt_prefijo.CssClass = "txt_formulario";
				txt_subtotal.CssClass = "txt_numero";
				txt_descuento.CssClass = "txt_numero";
				txt_iva.CssClass = "txt_numero";
				txt_total.CssClass = "txt_numero";
				txt_costo.CssClass = "txt_numero";
				txt_rentabilidad.CssClass = "txt_numero";
				txt_trm.CssClass = "txt_numero";
				fec_fecha_fh.CssClass = "txt_fecha";
				fec_fecha_fh.CssClassHora = "txt_hora";
				fec_fechaSugerida_fh.CssClass = "txt_fecha";
				fec_fechaSugerida_fh.CssClassHora = "txt_hora";
				fec_fechaCierre_ff.CssClass = "txt_fecha";
				fec_fechaCierre_ff.CssClassHora = "txt_hora";
				fec_fechaLimite_fh.CssClass = "txt_fecha";
				fec_fechaLimite_fh.CssClassHora = "txt_hora";
				bus_subtipoDocumento.CssClass = "";
				bus_tercero_cliente.CssClass = "";
				bus_documento.CssClass = "";
				bus_tercero_proveedor.CssClass = "";
				bus_prioridadDocumento.CssClass = "";
				bus_moneda.CssClass = "";
				busContactos.CssClass = "";
				bus_estadoTipoDocumento.CssClass = "";
				// The state selector stays disabled in create and edit as well. Only search mode
				// enables it.
				bus_estadoTipoDocumento.a_bol_deshabilitar = true;
				bus_motivoestado.CssClass = "";

				// etiquetas
				txt_documento_numero.CssClass = "lbl_docResaltado";
				txt_prefijo.CssClass = "lbl_docResaltado";
				lbl_separador.CssClass = "lbl_docResaltado";

				// A priority change posts back, so the edit branch above recalculates the due date
				// on the server.
				bus_prioridadDocumento.a_bol_postBack = true;//Para que Agregue la fecha limite
				// Runs after all classes and postback flags are set, so it works on the final
				// create/edit configuration.
				s_controlesEdicion();

				// cargar subtipos específicos
				bus_subtipoDocumento.a_str_onClientDropChange = bus_subtipoDocumento.a_str_onClientDropChange.Replace("return", "").Replace("false;", "");
				bus_subtipoDocumento.a_bol_postBack = true;

				// Only a selected subtype (a value greater than 0) limits the priorities. If the
				// subtype has rows in doc_prioridadSubtipoDocumento, the temporary filter keeps
				// only the ids in their id_prioridadDocumento column. With no rows, no filter is
				// set here, but the list is still rebound.
				if (bus_subtipoDocumento.ValorSeleccionado > 0)
				{
					var dttPrioridadSubtipo = samm_datos.doc_prioridadSubtipoDocumento.f_dttdoc_prioridadSubtipoDocumentos("id_subtipoDocumento = " + Convert.ToString(bus_subtipoDocumento.ValorSeleccionado), "", "", web.f_str_empresaActual());
					if (dttPrioridadSubtipo.Rows.Count > 0)
					{ bus_prioridadDocumento.a_str_filtroTemporal = " id in (" + Miscelanea.f_str_campoToComas(dttPrioridadSubtipo, "id_prioridadDocumento", ",") + " )"; }

					bus_prioridadDocumento.s_enlazar();
				}
			}
			// Runs for every state, after whichever branches applied.
			s_esconderCampoFechaCierre();
		}

		/// <summary>
		/// Resets every field to empty. Text inputs are cleared through Text or Texto depending on
		/// the control type, selectors through s_limpiar, and busContactos by setting an empty
		/// ValorSeleccionado. Dates are set to DateTime.MinValue. The search branch calls this
		/// before showing its criteria.
		/// </summary>
		public override void s_limpiarControles()
		{
			txt_documento_salida.Text = "";
			txt_telefonoEntrega.Text = "";
			txt_direccionEntrega.Texto = "";
			txt_asunto.Text = "";
			txt_observaciones.Texto = "";
			txt_solicitante.Text = "";
			bus_usuario_recibe.s_limpiar();
			bus_tercero_transportador.s_limpiar();
			bus_sucursal.s_limpiar();
			txt_documento_codigo.Text = "";
			txt_documento_numero.Text = "";
			txt_prefijo.Text = "";
			txt_subtotal.Text = "";
			txt_descuento.Text = "";
			txt_iva.Text = "";
			txt_total.Text = "";
			txt_costo.Text = "";
			txt_rentabilidad.Text = "";
			txt_trm.Text = "";
			// DateTime.MinValue is the empty value for date pickers. The edit branch treats it
			// as having no date and falls back to the configured date.
			fec_fecha_fh.FechaSeleccionada = DateTime.MinValue;
			fec_fechaSugerida_fh.FechaSeleccionada = DateTime.MinValue;
			fec_fechaCierre_ff.FechaSeleccionada = DateTime.MinValue;
			fec_fechaLimite_fh.FechaSeleccionada = DateTime.MinValue;
			bus_subtipoDocumento.s_limpiar();
			bus_tercero_cliente.s_limpiar();
			bus_documento.s_limpiar();
			bus_tercero_proveedor.s_limpiar();
			bus_prioridadDocumento.s_limpiar();
			bus_moneda.s_limpiar();
			bus_estadoTipoDocumento.s_limpiar();
			bus_motivoestado.s_limpiar();
			busContactos.ValorSeleccionado = "";
		}

		/// <summary>
		/// Runs the base focus and then asks the page to focus the subtype selector by its client
		/// ID, so the cursor starts on the subtype.
		/// </summary>
		public override void Focus()
		{
			base.Focus();
			SetFocus(bus_subtipoDocumento.a_str_clientID);
		}
	}

}
