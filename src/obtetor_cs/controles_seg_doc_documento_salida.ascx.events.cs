/*
 * Sets up the outgoing document form when it is first shown and handles its save button and its
 * field-help checkbox. Page_Load registers the client scripts, and on the first load only it calls
 * s_estrategiaDocumento and then s_inicializarControles. s_inicializarControles fills labels from
 * resources, limits the amount boxes to the culture's decimal separator, and narrows the lookups
 * to the type id 6 and to the current role's subtypes. The state in a_enu_estadoFormulario decides
 * both how that setup treats the subtype and priority lookups and what imbGuardar_Click does.
 */
#pragma warning disable 1591

namespace obtetor {
    
    
    /// <summary>
    /// controles_seg_doc_documento_salida class.
    /// </summary>
    public partial class controles_seg_doc_documento_salida {
        protected void Page_Load(object sender, System.EventArgs e) {
            // Registered on every request, postbacks included, with the save button's client id.
            // The key "JavaScript" under this control's type means the script is added once per
            // response.
            System.Web.UI.ScriptManager.RegisterStartupScript(this.Page, this.GetType(), "JavaScript", "javascript:restaurar_enter('" + this.imbGuardar.ClientID + "');", true);
            // Hides the copy date's box by giving its div the class fec_fecha_fhCopiaOcultar. This
            // relies on fec_fecha_fhCopia holding an HtmlGenericControl named dv_fecha; without it
            // the cast result is null and reading ClientID throws.
            System.Web.UI.ScriptManager.RegisterStartupScript(this.Page, this.Page.GetType(), "noVisibleFechaCopia", "document.getElementById('"
                            + ((System.Web.UI.HtmlControls.HtmlGenericControl)this.fec_fecha_fhCopia.FindControl("dv_fecha")).ClientID + "').setAttribute('class', 'fec_fecha_fhCopiaOcultar');", true);

            // The includes and both setup calls run only on the first load; on postbacks, filters,
            // labels and handlers come back from view state or from later calls.
            if (!this.IsPostBack) {
                // The version string goes into the query, so the URL changes whenever
                // f_str_version returns a new value and browsers fetch the file again. Registering
                // the same key under typeof(Page) a second time adds nothing.
                System.Web.UI.ScriptManager.RegisterClientScriptInclude(this.Page, typeof(System.Web.UI.Page), "Documentos", "../../js/Documento/Documentos.js?" + samm_logica.Aplicacion.f_str_version());
                System.Web.UI.ScriptManager.RegisterClientScriptInclude(this.Page, typeof(System.Web.UI.Page), "Envio", "../../js/Documento/EnvioCorreos.js?" + samm_logica.Aplicacion.f_str_version());
                
                // The host page forms_seg_documento calls s_estrategiaDocumento again in
                // OnLoadComplete and in griPrincipal_Seleccionar, after binding a record.
                this.s_estrategiaDocumento();
                
                // The host page's own Page_Load runs before this control's Load, so
                // a_enu_estadoFormulario already holds the URL's state here. That matters for the
                // search-mode branch inside this call.
                this.s_inicializarControles();
            }

        }

        protected void imbGuardar_Click(object sender, System.Web.UI.ImageClickEventArgs e) {
            // Creating and editing save the record, so they share the save path; searching only
            // refreshes the grid here and saves nothing in this handler.
            if (this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.creando
                        || this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.editar) {
                // Success is judged only by lbl_mensaje: any text left in it after the save skips
                // both the grid refresh and the panel update.
                this.s_guardarFormulario();
                // The master page must contain an UpdatePanel named upp_barra; otherwise the cast
                // gives null and Update throws.
                if (this.lbl_mensaje.Text == "") {
                    // se actualiza la grilla de la interfaz desde la cual se abrió el documento salida
                    this.OnActualizaGrilla(new System.Web.UI.WebControls.CommandEventArgs("guardarRegistro", this.a_str_argumento));
                    ((System.Web.UI.UpdatePanel)this.Page.Master.FindControl("upp_barra")).Update();
                }
            }
            else {
                // Any other state, such as seleccionado, makes the button do nothing.
                if (this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.buscar) {
                    // In search mode the grid is refreshed with the filter from f_str_obtenerFiltro
                    // (the search fields) rather than with a_str_argumento.
                    this.OnActualizaGrilla(new System.Web.UI.WebControls.CommandEventArgs("ActualizaGrilla", this.f_str_obtenerFiltro()));
                }
            }
        }
        
        protected void chb_ayudaCampo_CheckedChanged(object sender, System.EventArgs e) {
            // Turning help on or off happens on the server, once per change of the box.
            if (this.chb_ayudaCampo.Checked) {
                this.establecerToolTipAyuda();
            }
            else {
                this.quitarToolTipAyuda();
            }
        }
        
        /// <summary>
        /// Sets labels, decimal-key filters, lookup filters and control states on the first load.
        /// camposRequeridosObligatorios runs first and s_cambiarEstadoControles near the end, after
        /// filters and the search-mode overrides are set.
        /// </summary>
        public void s_inicializarControles() {
            
            // Runs before any label or filter is set.
            this.camposRequeridosObligatorios();
            
            // The fields of the salida table take keys named after it; from lbl_documento_codigo
            // on, the shared doc_documento_ keys are used.
            this.lbl_documento_salida.Text = Resources.res_metadata.doc_documento_salida_documento_salida;
            this.lbl_telefonoEntrega.Text = Resources.res_metadata.doc_documento_salida_telefonoentrega;
            this.lbl_direccionEntrega.Text = Resources.res_metadata.doc_documento_salida_direccionentrega;
            this.lbl_asunto.Text = Resources.res_metadata.doc_documento_salida_asunto;
            this.lbl_observaciones.Text = Resources.res_metadata.doc_documento_salida_observaciones;
            this.lbl_solicitante.Text = Resources.res_metadata.doc_documento_salida_solicitante;
            this.lbl_id_usuario_recibe.Text = Resources.res_metadata.doc_documento_salida_id_usuario_recibe;
            this.lbl_id_tercero_transportador.Text = Resources.res_metadata.doc_documento_salida_id_tercero_transportador;
            this.lbl_id_sucursal.Text = Resources.res_metadata.doc_documento_salida_id_sucursal;
            this.lbl_documento_codigo.Text = Resources.res_metadata.doc_documento_documento_codigo;

            this.lbl_subtotal.Text = Resources.res_metadata.doc_documento_subtotal;
            // ValidChars becomes only the culture's currency decimal separator, for example ","
            // under es-CO or "." under en-US. When it is ",", the box also calls pulsaNumero on
            // each key press. The same pair of steps repeats for descuento, iva, total, costo,
            // rentabilidad and trm.
            this.ftb_subtotal.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_subtotal.ValidChars == ",") {
                this.txt_subtotal.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);";
            }

            this.lbl_descuento.Text = Resources.res_metadata.doc_documento_descuento;
            this.ftb_descuento.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_descuento.ValidChars == ",") {
                this.txt_descuento.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);";
            }

            this.lbl_iva.Text = Resources.res_metadata.doc_documento_iva;
            this.ftb_iva.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_iva.ValidChars == ",") {
                this.txt_iva.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);";
            }

            this.lbl_total.Text = Resources.res_metadata.doc_documento_total;
            this.ftb_total.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_total.ValidChars == ",") {
                this.txt_total.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);";
            }

            this.lbl_costo.Text = Resources.res_metadata.doc_documento_costo;
            this.ftb_costo.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_costo.ValidChars == ",") {
                this.txt_costo.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);";
            }

            this.lbl_rentabilidad.Text = Resources.res_metadata.doc_documento_rentabilidad;
            this.ftb_rentabilidad.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_rentabilidad.ValidChars == ",") {
                this.txt_rentabilidad.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);";
            }

            // trm follows the same rule as the other six amounts, though it is an exchange rate
            // and not a money total.
            this.lbl_trm.Text = Resources.res_metadata.doc_documento_trm;
            this.ftb_trm.ValidChars = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator;
            if (this.ftb_trm.ValidChars == ",") {
                this.txt_trm.Attributes["onkeypress"] = "javascript:pulsaNumero(event,this.id);";
            }
            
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

            
            // The summary shows this header above the messages of the validators that fail.
            this.vlsFormulario.HeaderText = Resources.res_mensajes.camposObligatorios;
            
            // The states lookup lists only the rows of the type id 6.
            this.bus_estadoTipoDocumento.a_str_filtros = "id_tipoDocumento=" + 6;
            //@*Filtro por subtipo de documento salida para usuario logueado
            bool bol_usuarioHijo;
            
            System.Data.DataTable dtt_subtiposPerfil;
            // Reads the active subtype assignments of the current role for the subtypes of type 6
            // in the current company.
            dtt_subtiposPerfil = capadatos.samm_datos.seg_perfil_subtipoDocumento.f_dttseg_perfil_subtipoDocumentos(
                "active = 1 and id_perfil = " + samm_web.web.f_str_rolActual() 
                + " and  id_subtipoDocumento in "
                + "(select id from doc_subtipoDocumento where id_tipoDocumento = " + 6 + ")"
                , "", "", samm_web.web.f_str_empresaActual());
            
            // If the role has at least one assignment, for example two subtypes, the lookup offers
            // only those two. With none, it offers every subtype of type 6.
            if (dtt_subtiposPerfil.Rows.Count > 0)
            {
                this.bus_subtipoDocumento.a_str_filtros = "id_tipoDocumento=" + 6 + " and id in (select id_subtipoDocumento from seg_perfil_subtipodocumento where id_perfil = " + samm_web.web.f_str_rolActual() + " and active = 1) ";
            }
            else
            {
                this.bus_subtipoDocumento.a_str_filtros = "id_tipoDocumento=" + 6;
            }
            this.bus_prioridadDocumento.a_str_filtros = "id_tipoDocumento=" + 6;
            // Transporters and providers are filtered by their flags on the tercero rows.
            this.bus_tercero_proveedor.a_str_filtros = " esProveedor=1 ";
            this.bus_tercero_transportador.a_str_filtros = " esTransportador=1 ";
            
            // Only the alignment changes; the prefix box keeps its other styles.
            this.txt_prefijo.Style["text-align"] = "right";

            //@*Se define el textbox fecha limite que tiene asociado el control de prioridad documento*@
            this.bus_prioridadDocumento.a_str_clientIDTxtFechaLimite = this.fec_fechaLimite_fh.ClientIDFecha;
            // In search mode the subtype no longer writes into the prefix box and the priority
            // neither fills the limit hour nor posts back, so choosing a search criterion does not
            // write into those boxes.
            if (this.a_enu_estadoFormulario == samm_logica.enu_estadoFormulario.buscar) {
                // When a grid row is opened, griPrincipal_Seleccionar on the host page sets the
                // prefix box back to txt_prefijo and turns postback on again.
                this.bus_subtipoDocumento.a_str_clientIDTxtPrefijo = "";
                this.bus_prioridadDocumento.a_str_clientIDTxtHoraLimite = "";
                this.bus_prioridadDocumento.a_bol_postBack = false;
            }
            
            //@*Se filtran los terceros que sean proveedores*@
            this.bus_tercero_proveedor.a_str_filtros = "esProveedor=1";
            
            this.bus_sucursal.a_bol_recursivoTodoelArbol = false;
            
            // Runs after all filters and the search-mode overrides so that enabling or disabling
            // controls sees their final setup.
            this.s_cambiarEstadoControles();
            
            // Runs after s_cambiarEstadoControles. Only users for whom f_bol_usuarioHijo is true
            // have their contacts filtered through s_filtroContacto; for every other user the
            // contact lookup's temporary filter is set to an empty string.
            bol_usuarioHijo = samm_logica.Aplicacion.f_bol_usuarioHijo(samm_web.web.f_int_usuarioActual());
            if (bol_usuarioHijo)
            {
                this.s_filtroContacto("");
            }
            else
            {
                this.busContactos.a_str_filtroTemporal = "";
            }
        }
    }
}
#pragma warning restore 1591
