/*
 * Drives an incoming-document entry form whose fields change with the form's state.
 * s_inicializarControles fills the labels from resource files and sets up the numeric boxes for
 * the current culture's decimal separator. It also builds the filters that limit the pickers to
 * document type 5, the current role and the current company, then calls s_cambiarEstadoControles.
 * That method restyles every field for the seleccionado, buscar, creando or editar state,
 * recalculating the deadline or rebinding pickers where needed. s_limpiarControles resets all
 * fields and is called from the buscar branch, so search criteria start empty.
 */
using System;
using System.Data;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using capadatos;
using capadatos.samm_datos;
using samm_web;
using System.Security.Cryptography;

namespace obtetor
{
    public partial class controles_seg_doc_documento_entrada : samm_web.formularioASCX
    {
        #region METODOS

        /// <summary>
        /// Runs the setup in a fixed order: required-field marks, then labels and numeric input
        /// rules, then picker filters, then the state-specific styling, and last the contact
        /// filter. The filters come before s_cambiarEstadoControles because its editing branch
        /// rebinds the priority picker with them.
        /// </summary>
        public void s_inicializarControles()
        {
            this.camposRequeridosObligatorios();
            this.lbl_documento_entrada.Text = Resources.res_metadata.doc_documento_entrada_documento_entrada;
            this.lbl_telefonoEntrega.Text = Resources.res_metadata.doc_documento_entrada_telefonoentrega;
            this.lbl_direccionEntrega.Text = Resources.res_metadata.doc_documento_entrada_direccionentrega;
            this.lbl_asunto.Text = Resources.res_metadata.doc_documento_entrada_asunto;
            this.lbl_observaciones.Text = Resources.res_metadata.doc_documento_entrada_observaciones;
            this.lbl_solicitante.Text = Resources.res_metadata.doc_documento_entrada_solicitante;
            this.lbl_id_usuario_recibe.Text = Resources.res_metadata.doc_documento_entrada_id_usuario_recibe;
            this.lbl_id_tercero_transportador.Text = Resources.res_metadata.doc_documento_entrada_id_tercero_transportador;
            this.lbl_id_sucursal.Text = Resources.res_metadata.doc_documento_entrada_id_sucursal;
            this.lbl_documento_codigo.Text = Resources.res_metadata.doc_documento_documento_codigo;
            this.lbl_subtotal.Text = Resources.res_metadata.doc_documento_subtotal;
            // Only the culture's currency decimal separator is accepted as an extra character in
            // the amount boxes. Under a culture that uses ',' as that separator, the amount box
            // also gets the pulsaNumero keypress handler. The same pair of lines repeats for
            // discount, VAT, total, cost, profitability and exchange rate below.
            this.ftb_subtotal.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_subtotal.ValidChars == ",") { this.txt_subtotal.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);"; }
            this.lbl_descuento.Text = Resources.res_metadata.doc_documento_descuento;
            this.ftb_descuento.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_descuento.ValidChars == ",") { this.txt_descuento.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);"; }
            this.lbl_iva.Text = Resources.res_metadata.doc_documento_iva;
            this.ftb_iva.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_iva.ValidChars == ",") { this.txt_iva.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);"; }
            this.lbl_total.Text = Resources.res_metadata.doc_documento_total;
            this.ftb_total.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_total.ValidChars == ",") { this.txt_total.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);"; }
            this.lbl_costo.Text = Resources.res_metadata.doc_documento_costo;
            this.ftb_costo.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_costo.ValidChars == ",") { this.txt_costo.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);"; }
            this.lbl_rentabilidad.Text = Resources.res_metadata.doc_documento_rentabilidad;
            this.ftb_rentabilidad.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_rentabilidad.ValidChars == ",") { this.txt_rentabilidad.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);"; }
            this.lbl_trm.Text = Resources.res_metadata.doc_documento_trm;
            this.ftb_trm.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_trm.ValidChars == ",") { this.txt_trm.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);"; }
            this.lbl_fecha_fh.Text = Resources.res_metadata.doc_documento_fecha_fh;
            this.lbl_fechaSugerida_fh.Text = Resources.res_metadata.doc_documento_fechasugerida_fh;
            this.lbl_fechaCierre_ff.Text = Resources.res_metadata.doc_documento_fechacierre_ff;
            this.lbl_fechaLimite_fh.Text = Resources.res_metadata.doc_documento_fechalimite_fh;
            this.lbl_id_subtipoDocumento.Text = Resources.res_metadata.doc_documento_id_subtipodocumento;
            this.lbl_id_tercero_cliente.Text = Resources.res_metadata.doc_documento_id_tercero_cliente;
            this.lbl_id_documento.Text = Resources.res_metadata.doc_documento_id_documento;
            this.lbl_id_tercero_proveedor.Text = Resources.res_metadata.doc_documento_id_tercero_proveedor;
            this.lbl_id_prioridadDocumento.Text = Resources.res_metadata.doc_documento_id_prioridaddocumento;
            this.lbl_id_moneda.Text = Resources.res_metadata.doc_documento_id_moneda;
            this.lbl_id_estadoTipoDocumento.Text = Resources.res_metadata.doc_documento_id_estadotipodocumento;
            this.lbl_id_motivoestado.Text = Resources.res_metadata.doc_documento_id_motivoestado;
            this.vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios;
            // The status picker is limited to statuses of document type 5, the same literal used
            // by every type filter in this file.
            this.bus_estadoTipoDocumento.a_str_filtros = "id_tipoDocumento=" + Convert.ToString(5);
            // Reads the current role's active subtype assignments in the current company, limited
            // to subtypes of type 5. The row count only decides which filter the subtype picker
            // gets below.
            DataTable activos = seg_perfil_subtipoDocumento.f_dttseg_perfil_subtipoDocumentos("active = 1 and id_perfil = " + samm_web.web.f_str_rolActual() + " and " +
                " id_subtipoDocumento in (select id from doc_subtipoDocumento where id_tipoDocumento = " + Convert.ToString(5) + ")", "", "", samm_web.web.f_str_empresaActual());
            // A role with at least one active assignment sees only its assigned subtypes. A role
            // with no assignment is not left with an empty list: the else branch shows every
            // subtype of type 5.
            if (activos.Rows.Count > 0)
            {
                this.bus_subtipoDocumento.a_str_filtros = "id_tipoDocumento=" + Convert.ToString(5) + " and id in (select id_subtipoDocumento from seg_perfil_subtipodocumento where id_perfil = " + samm_web.web.f_str_rolActual() + " and active = 1) ";
            }
            else { this.bus_subtipoDocumento.a_str_filtros = "id_tipoDocumento=" + Convert.ToString(5); }
            this.bus_prioridadDocumento.a_str_filtros = "id_tipoDocumento=" + Convert.ToString(5);
            this.bus_tercero_proveedor.a_str_filtros = " esProveedor=1 ";
            this.bus_tercero_transportador.a_str_filtros = " esTransportador=1 ";
            this.txt_prefijo.Style["text-align"] = "right";
            // Hands the priority picker the client id of the deadline date box.
            bus_prioridadDocumento.a_str_clientIDTxtFechaLimite = this.fec_fechaLimite_fh.ClientIDFecha;
            // In search mode the priority picker posts back, and its prefix and hour-limit client
            // ids are blanked.
            if (this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.buscar)
            {
                this.bus_subtipoDocumento.a_str_clientIDTxtPrefijo = "";
                this.bus_prioridadDocumento.a_str_clientIDTxtHoraLimite = "";
                this.bus_prioridadDocumento.a_bol_postBack = true;
            }
            // This assignment replaces the supplier filter set a few lines above. Both forms keep
            // only suppliers.
            this.bus_tercero_proveedor.a_str_filtros = "esProveedor=1";
            this.bus_sucursal.a_bol_recursivoTodoelArbol = false;
            // This label is read by resource name through the web helper, not through the typed
            // Resources class used for the other labels.
            this.lbl_esPorAjuste.Text = samm_web.web.f_str_textoDesdeArchivoRecurso("res_metadata", "doc_documento_entrada_esporajuste");
            // Applies the styles and editability for the current state after all filters are in
            // place.
            s_cambiarEstadoControles();
            Boolean usuarioHijo = samm_logica.Aplicacion.f_bol_usuarioHijo(web.f_int_usuarioActual());
            // When f_bol_usuarioHijo is true for the current user, s_filtroContacto is applied
            // with an empty argument. Otherwise the contact picker's temporary filter is cleared,
            // so no earlier restriction carries over.
            if (usuarioHijo)
            {
                s_filtroContacto("");
            }
            else
            {
                this.busContactos.a_str_filtroTemporal = "";
            }


        }
        /// <summary>
        /// Switches every field's style and editability by form state: seleccionado shows a read-only
        /// record, buscar clears and opens the fields as search criteria, and creando or editar
        /// enables editing. The closing-date field is then hidden or shown in every state.
        /// </summary>
        protected override void s_cambiarEstadoControles()
        {
            // The base state handling runs first, and the branches below then override field
            // styles.
            base.s_cambiarEstadoControles();
            if (this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.seleccionado)
            {
                // Read-only view: search controls are hidden, editing properties are removed, and
                // every field gets its "_blo" class.
                this.s_ocultarControlesBusqueda();
                s_quitarPropiedadesEdicion();
                this.txt_documento_entrada.CssClass = "txt_formulario_blo";
                this.txt_telefonoEntrega.CssClass = "txt_formulario_blo";
                this.txt_direccionEntrega.CssClass = "txt_formulario_blo";
                this.txt_asunto.CssClass = "txt_formulario_blo";
                this.txt_observaciones.CssClass = "txt_formulario_blo";
                this.txt_solicitante.CssClass = "txt_formulario_blo";
                this.bus_usuario_recibe.CssClass = "_blo";
                this.bus_tercero_transportador.CssClass = "_blo";
                this.bus_sucursal.CssClass = "_blo";
                doc_documento documento = new doc_documento(this.a_int_idRegistroSeleccionado, web.f_int_usuarioActual());
                this.txt_documento_codigo.CssClass = "txt_formulario_blo";
                this.txt_documento_numero.CssClass = "txt_entero_blo";
                this.txt_prefijo.CssClass = "txt_formulario_blo";
                this.txt_subtotal.CssClass = "txt_numero_blo";
                this.txt_descuento.CssClass = "txt_numero_blo";
                this.txt_iva.CssClass = "txt_numero_blo";
                this.txt_total.CssClass = "txt_numero_blo";
                this.txt_costo.CssClass = "txt_numero_blo";
                this.txt_rentabilidad.CssClass = "txt_numero_blo";
                this.txt_trm.CssClass = "txt_numero_blo";
                this.fec_fecha_fh.CssClass = "txt_fecha_blo";
                this.fec_fecha_fh.CssClassHora = "txt_hora_blo";
                this.fec_fechaSugerida_fh.CssClass = "txt_fecha_blo";
                this.fec_fechaSugerida_fh.CssClassHora = "txt_hora_blo";
                this.fec_fechaCierre_ff.CssClass = "txt_fecha_blo";
                this.fec_fechaCierre_ff.CssClassHora = "txt_hora_blo";
                this.fec_fechaLimite_fh.CssClass = "txt_fecha_blo";
                this.fec_fechaLimite_fh.CssClassHora = "txt_hora_blo";
                this.bus_subtipoDocumento.CssClass = "_blo";
                this.bus_tercero_cliente.CssClass = "_blo";
                this.bus_documento.CssClass = "_blo";
                this.bus_tercero_proveedor.CssClass = "_blo";
                this.bus_prioridadDocumento.CssClass = "_blo";
                this.bus_moneda.CssClass = "_blo";
                this.busContactos.CssClass = "_blo";
                this.bus_estadoTipoDocumento.CssClass = "_blo";
                // The status picker is disabled here and in the editing states, and enabled only
                // in search mode.
                this.bus_estadoTipoDocumento.a_bol_deshabilitar = true;
                this.bus_motivoestado.CssClass = "_blo";
                // These overwrite the classes given to number and prefix a few lines above. The
                // last assignment wins, so both render highlighted together with the separator.
                this.txt_documento_numero.CssClass = "lbl_docResaltado";
                this.txt_prefijo.CssClass = "lbl_docResaltado";
                this.lbl_separador.CssClass = "lbl_docResaltado";
                // The subtype picker does not post back in the read-only or search states. Only
                // the editing branch can turn it on.
                this.bus_subtipoDocumento.a_bol_postBack = false;
                this.rbl_esPorAjuste.CssClass = "rbl_blo";
            }
            if (this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.buscar)
            {
                // Removes the Enter-to-save handler, because search mode does not save.
                this.imbGuardar.Attributes["onkeypress"] = "";
                // Clears every field before showing the search controls, so no value from a viewed
                // record remains as a criterion.
                this.s_limpiarControles();
                this.s_mostrarControlesBusqueda();
                s_quitarPropiedadesEdicion();
                this.txt_documento_entrada.CssClass = "txt_formulario_bus";
                this.txt_telefonoEntrega.CssClass = "txt_formulario_bus";
                this.txt_direccionEntrega.CssClass = "txt_formulario_bus";
                this.txt_asunto.CssClass = "txt_formulario_bus";
                this.txt_observaciones.CssClass = "txt_formulario_bus";
                this.txt_solicitante.CssClass = "txt_formulario_bus";
                this.bus_usuario_recibe.CssClass = "_bus";
                this.bus_tercero_transportador.CssClass = "_bus";
                this.bus_sucursal.CssClass = "_bus";
                doc_documento documento = new doc_documento(this.a_int_idRegistroSeleccionado, web.f_int_usuarioActual());
                this.txt_documento_codigo.CssClass = "txt_formulario_bus";
                this.txt_documento_numero.CssClass = "txt_entero_bus";
                this.txt_prefijo.CssClass = "txt_formulario_bus";
                this.txt_subtotal.CssClass = "txt_numero_bus";
                this.txt_descuento.CssClass = "txt_numero_bus";
                this.txt_iva.CssClass = "txt_numero_bus";
                this.txt_total.CssClass = "txt_numero_bus";
                this.txt_costo.CssClass = "txt_numero_bus";
                this.txt_rentabilidad.CssClass = "txt_numero_bus";
                this.txt_trm.CssClass = "txt_numero_bus";
                this.fec_fecha_fh.CssClass = "txt_fecha_bus";
                this.fec_fecha_fh.CssClassHora = "txt_hora_bus";
                this.fec_fechaSugerida_fh.CssClass = "txt_fecha_bus";
                this.fec_fechaSugerida_fh.CssClassHora = "txt_hora_bus";
                this.fec_fechaCierre_ff.CssClass = "txt_fecha_bus";
                this.fec_fechaCierre_ff.CssClassHora = "txt_hora_bus";
                this.fec_fechaLimite_fh.CssClass = "txt_fecha_bus";
                this.fec_fechaLimite_fh.CssClassHora = "txt_hora_bus";
                this.bus_subtipoDocumento.CssClass = "_bus";
                this.bus_tercero_cliente.CssClass = "_bus";
                this.bus_documento.CssClass = "_bus";
                this.bus_tercero_proveedor.CssClass = "_bus";
                this.bus_prioridadDocumento.CssClass = "_bus";
                this.bus_moneda.CssClass = "_bus";
                this.busContactos.CssClass = "_bus";
                this.bus_estadoTipoDocumento.CssClass = "_bus";
                this.bus_estadoTipoDocumento.a_bol_deshabilitar = false;
                this.bus_motivoestado.CssClass = "_bus";
                this.txt_documento_numero.CssClass = "txt_entero_bus";
                this.txt_prefijo.CssClass = "txt_formulario_bus";
                this.lbl_separador.CssClass = "lbl";
                this.bus_subtipoDocumento.a_bol_postBack = false;
                this.rbl_esPorAjuste.CssClass = "rbl_bus";
                // The type and role filters are rebuilt here with the same rules as in
                // s_inicializarControles. The subtype picker is then rebound, so its list matches
                // the current role when a search starts.
                this.bus_estadoTipoDocumento.a_str_filtros = "id_tipoDocumento=" + Convert.ToString(5);
                DataTable activos = seg_perfil_subtipoDocumento.f_dttseg_perfil_subtipoDocumentos("active = 1 and id_perfil = " + samm_web.web.f_str_rolActual() + " and " +
                    " id_subtipoDocumento in (select id from doc_subtipoDocumento where id_tipoDocumento = " + Convert.ToString(5) + ")", "", "", samm_web.web.f_str_empresaActual());
                if (activos.Rows.Count > 0)
                {
                    this.bus_subtipoDocumento.a_str_filtros = "id_tipoDocumento=" + Convert.ToString(5) + " and id in (select id_subtipoDocumento from seg_perfil_subtipodocumento where id_perfil = " + samm_web.web.f_str_rolActual() + " and active = 1) ";
                }
                else { this.bus_subtipoDocumento.a_str_filtros = "id_tipoDocumento=" + Convert.ToString(5); }
                // Rebinds the subtype picker so the filter just set takes effect for this search.
                this.bus_subtipoDocumento.s_enlazar();
            }
            // Creating and editing share this styling. Only editing recalculates the deadline.
            if (this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.creando |
                this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.editar)
            {
                if (this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.editar)
                {
                    // When a priority was just chosen, the deadline is derived from it and the document date. A
                    // document date equal to 1900-01-01 or DateTime.MinValue counts as unset, and
                    // then the configured current date is used as the base instead.
                    if (a_bln_prioridadElegida) this.fec_fechaLimite_fh.FechaSeleccionada = samm_logica.Documento.f_dat_fechaLimite(bus_prioridadDocumento.ValorSeleccionado, ((this.fec_fecha_fh.FechaSeleccionada != new DateTime(1900, 1, 1) &
                                                                 this.fec_fecha_fh.FechaSeleccionada != DateTime.MinValue) ? this.fec_fecha_fh.FechaSeleccionada : web.f_dta_fechaConfigurada()), new equ_equipo(-1));
                    // Keeps a copy of the document date in a separate date control. The date box's
                    // onchange handler passes recalcularFechaLimite the client ids of the date
                    // box, the deadline box and that copy.
                    this.fec_fecha_fhCopia.FechaSeleccionada = this.fec_fecha_fh.FechaSeleccionada; 

                    ((TextBox)this.fec_fecha_fh.FindControl("txt_fecha")).Attributes["onchange"] = "javascript:recalcularFechaLimite('" + ((TextBox)this.fec_fecha_fh.FindControl("txt_fecha")).ClientID + "','" + ((TextBox)this.fec_fechaLimite_fh.FindControl("txt_fecha")).ClientID + "','" + ((TextBox)this.fec_fecha_fhCopia.FindControl("txt_fecha")).ClientID + "')";
                }
                // Pressing Enter on the save button runs eval_enter with the button and message
                // label ids.
                this.imbGuardar.Attributes["onkeypress"] = "javascript:return eval_enter(event,'" + this.imbGuardar.ClientID + "','" + lbl_mensaje.ClientID + "');";
                this.s_ocultarControlesBusqueda();
                this.s_controlesEdicion();
                // The prefix is kept read-only even while the other fields are editable.
                this.txt_prefijo.ReadOnly = true;
                this.txt_documento_entrada.CssClass = "txt_formulario";
                this.txt_telefonoEntrega.CssClass = "txt_formulario";
                this.txt_direccionEntrega.CssClass = "txt_formulario";
                this.txt_asunto.CssClass = "txt_formulario";
                this.txt_observaciones.CssClass = "txt_formulario";
                this.txt_solicitante.CssClass = "txt_formulario";
                this.bus_usuario_recibe.CssClass = "";
                this.bus_tercero_transportador.CssClass = "";
                this.bus_sucursal.CssClass = "";
                doc_documento documento = new doc_documento(this.a_int_idRegistroSeleccionado, web.f_int_usuarioActual());
                this.txt_documento_codigo.CssClass = "txt_formulario";
                this.txt_documento_numero.CssClass = "txt_entero";
                this.txt_prefijo.CssClass = "txt_formulario";
                this.txt_subtotal.CssClass = "txt_numero";
                this.txt_descuento.CssClass = "txt_numero";
                this.txt_iva.CssClass = "txt_numero";
                this.txt_total.CssClass = "txt_numero";
                this.txt_costo.CssClass = "txt_numero";
                this.txt_rentabilidad.CssClass = "txt_numero";
                this.txt_trm.CssClass = "txt_numero";
                this.fec_fecha_fh.CssClass = "txt_fecha";
                this.fec_fecha_fh.CssClassHora = "txt_hora";
                this.fec_fechaSugerida_fh.CssClass = "txt_fecha";
                this.fec_fechaSugerida_fh.CssClassHora = "txt_hora";
                this.fec_fechaCierre_ff.CssClass = "txt_fecha";
                this.fec_fechaCierre_ff.CssClassHora = "txt_hora";
                this.fec_fechaLimite_fh.CssClass = "txt_fecha";
                this.fec_fechaLimite_fh.CssClassHora = "txt_hora";
                this.bus_subtipoDocumento.CssClass = "";
                this.bus_tercero_cliente.CssClass = "";
                this.bus_documento.CssClass = "";
                this.bus_tercero_proveedor.CssClass = "";
                this.bus_prioridadDocumento.CssClass = "";
                this.bus_moneda.CssClass = "";
                this.busContactos.CssClass = "";
                this.bus_estadoTipoDocumento.CssClass = "";
                this.bus_estadoTipoDocumento.a_bol_deshabilitar = true;
                this.bus_motivoestado.CssClass = "";
                this.txt_documento_numero.CssClass = "lbl_docResaltado";
                this.txt_prefijo.CssClass = "lbl_docResaltado";
                this.lbl_separador.CssClass = "lbl_docResaltado";
                // The priority picker posts back while editing.
                this.bus_prioridadDocumento.a_bol_postBack = true;

                this.rbl_esPorAjuste.CssClass = "rbl";
                // Strips "return" and "false;" from the subtype picker's client change script so
                // the script no longer cancels the change, then enables postback. For example
                // "return cambiar();false;" becomes " cambiar();". An empty script is left alone
                // and postback is not changed.
                if (bus_subtipoDocumento.a_str_onClientDropChange != "")
                {
                    bus_subtipoDocumento.a_str_onClientDropChange = bus_subtipoDocumento.a_str_onClientDropChange.Replace("return", "");
                    bus_subtipoDocumento.a_str_onClientDropChange = bus_subtipoDocumento.a_str_onClientDropChange.Replace("false;", "");
                    bus_subtipoDocumento.a_bol_postBack = true;
                }


                // With a subtype chosen, the priority list is limited to the priorities linked to
                // it. For example, linked rows with ids 3 and 7 give the filter " id in (3,7 )".
                // With no linked rows the temporary filter is left as it was, and the picker is
                // rebound either way.
                if (this.bus_subtipoDocumento.ValorSeleccionado > 0)
                {
                    DataTable dttPrioridadSubtipo = doc_prioridadSubtipoDocumento.f_dttdoc_prioridadSubtipoDocumentos(
                        "id_subtipoDocumento = " + Convert.ToString(this.bus_subtipoDocumento.ValorSeleccionado), "", "", samm_web.web.f_str_empresaActual());
                    if (dttPrioridadSubtipo.Rows.Count > 0)
                    {
                        this.bus_prioridadDocumento.a_str_filtroTemporal = " id in (" + samm_logica.Miscelanea.f_str_campoToComas(dttPrioridadSubtipo, "id_prioridadDocumento", ",") + " )";
                    }
                    this.bus_prioridadDocumento.s_enlazar();
                }
            }

            // Runs after the state branches for every state, so the closing-date field is hidden
            // or shown last.
            s_esconderCampoFechaCierre();
        }

        /// <summary>
        /// Returns every field to empty. Dates become DateTime.MinValue, which the deadline
        /// calculation in editing treats as an unset document date.
        /// </summary>
        public override void s_limpiarControles()
        {
            this.txt_documento_entrada.Text = "";
            this.txt_telefonoEntrega.Text = "";
            // The delivery address and the notes are set through Texto, not Text, because they are
            // a different control type.
            this.txt_direccionEntrega.Texto = "";
            this.txt_asunto.Text = "";
            this.txt_observaciones.Texto = "";
            this.txt_solicitante.Text = "";
            this.bus_usuario_recibe.s_limpiar();
            this.bus_tercero_transportador.s_limpiar();
            this.bus_sucursal.s_limpiar();
            this.txt_documento_codigo.Text = "";
            this.txt_documento_numero.Text = "";
            this.txt_prefijo.Text = "";
            this.txt_subtotal.Text = "";
            this.txt_descuento.Text = "";
            this.txt_iva.Text = "";
            this.txt_total.Text = "";
            this.txt_costo.Text = "";
            this.txt_rentabilidad.Text = "";
            this.txt_trm.Text = "";
            // MinValue marks these dates as empty. The deadline logic then uses the configured
            // current date.
            this.fec_fecha_fh.FechaSeleccionada = DateTime.MinValue;
            this.fec_fechaSugerida_fh.FechaSeleccionada = DateTime.MinValue;
            this.fec_fechaCierre_ff.FechaSeleccionada = DateTime.MinValue;
            this.fec_fechaLimite_fh.FechaSeleccionada = DateTime.MinValue;
            this.bus_subtipoDocumento.s_limpiar();
            this.bus_tercero_cliente.s_limpiar();
            this.bus_documento.s_limpiar();
            this.bus_tercero_proveedor.s_limpiar();
            this.bus_prioridadDocumento.s_limpiar();
            this.bus_moneda.s_limpiar();
            this.bus_estadoTipoDocumento.s_limpiar();
            this.bus_motivoestado.s_limpiar();
            // The contact picker is cleared by assigning an empty selected value, not by s_limpiar
            // as the other pickers are.
            this.busContactos.ValorSeleccionado = "";
            // Clearing the radio list selection leaves neither adjustment option preselected.
            this.rbl_esPorAjuste.ClearSelection();
        }

        /// <summary>
        /// Focus goes to the subtype picker through its client id, after the base behavior has run.
        /// </summary>
        public override void Focus()
        {
            base.Focus();
            SetFocus(bus_subtipoDocumento.a_str_clientID);
        }
        #endregion

    }
}
