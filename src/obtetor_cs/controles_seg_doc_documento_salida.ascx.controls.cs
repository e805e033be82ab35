/*
 * Holds the references to the outgoing document form's server controls that the code-behind
 * partial of controles_seg_doc_documento_salida styles, clears and reads, each exposed as a
 * protected virtual property over a private backing field. Most setters only store the value. The
 * imbGuardar setter also moves the Click subscription to imbGuardar_Click from the old button to
 * the new one, so the save handler follows whichever button is assigned. Costo, rentabilidad and
 * trm each come as a group of three labels, an input box, a _bus box, a RequiredFieldValidator and
 * two FilteredTextBoxExtenders; total has only its _bus box, validator and extenders here. Profile
 * and ApplicationInstance are read-only views onto the current HttpContext, read again on every
 * access.
 */
namespace obtetor {
    public partial class controles_seg_doc_documento_salida : samm_web.formularioASCX {
        
        /// <summary>
        /// txt_total_bus control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.TextBox txt_total_bus {
            // The getter returns the backing field as it is, with no FindControl lookup, so the
            // property reads null until a value has been assigned through the setter.
            get {
                return this._txt_total_bus;
            }
            set {
                // Unlike imbGuardar, this setter only stores the reference; no event handler is
                // attached or removed, so replacing the text box moves no wiring with it.
                this._txt_total_bus = value;
            }
        }
        
        /// <summary>
        /// rfv_total control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.RequiredFieldValidator rfv_total {
            // A RequiredFieldValidator reports failure when the trimmed value of the control it
            // validates equals its InitialValue, which is an empty string by default.
            get {
                return this._rfv_total;
            }
            set {
                this._rfv_total = value;
            }
        }
        
        /// <summary>
        /// ftb_total control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_total {
            // A FilteredTextBoxExtender only filters characters typed in the browser; the server
            // receives whatever text is posted, so server code that parses the value cannot rely
            // on this filter.
            get {
                return this._ftb_total;
            }
            set {
                this._ftb_total = value;
            }
        }
        
        /// <summary>
        /// ftb_total_bus control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_total_bus {
            // The _bus box has its own extender, separate from ftb_total, so the allowed
            // characters for the search box and the edit box are configured independently.
            get {
                return this._ftb_total_bus;
            }
            set {
                this._ftb_total_bus = value;
            }
        }

        /// <summary>
        /// lbl_costo control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_costo {
            get {
                return this._lbl_costo;
            }
            set {
                this._lbl_costo = value;
            }
        }
        
        /// <summary>
        /// lbl_costo_busDesde control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_costo_busDesde {
            get {
                return this._lbl_costo_busDesde;
            }
            set {
                this._lbl_costo_busDesde = value;
            }
        }
        
        /// <summary>
        /// lbl_costo_busA control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_costo_busA {
            get {
                return this._lbl_costo_busA;
            }
            set {
                this._lbl_costo_busA = value;
            }
        }
        
        /// <summary>
        /// txt_costo control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.TextBox txt_costo {
            // s_cambiarEstadoControles switches this box among txt_numero_blo, txt_numero_bus and
            // txt_numero for view, search and create/edit, and s_limpiarControles sets its Text to
            // an empty string.
            get {
                return this._txt_costo;
            }
            set {
                this._txt_costo = value;
            }
        }
        
        /// <summary>
        /// txt_costo_bus control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.TextBox txt_costo_bus {
            // This is a separate control from txt_costo; s_cambiarEstadoControles does not set its
            // CssClass, so changing the numeric styling per mode there leaves this box as it was.
            get {
                return this._txt_costo_bus;
            }
            set {
                this._txt_costo_bus = value;
            }
        }
        
        /// <summary>
        /// rfv_costo control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.RequiredFieldValidator rfv_costo {
            get {
                return this._rfv_costo;
            }
            set {
                this._rfv_costo = value;
            }
        }
        
        /// <summary>
        /// ftb_costo control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_costo {
            get {
                return this._ftb_costo;
            }
            set {
                this._ftb_costo = value;
            }
        }
        
        /// <summary>
        /// ftb_costo_bus control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_costo_bus {
            get {
                return this._ftb_costo_bus;
            }
            set {
                this._ftb_costo_bus = value;
            }
        }
        
        /// <summary>
        /// lbl_rentabilidad control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_rentabilidad {
            get {
                return this._lbl_rentabilidad;
            }
            set {
                this._lbl_rentabilidad = value;
            }
        }
        
        /// <summary>
        /// lbl_rentabilidad_busDesde control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_rentabilidad_busDesde {
            get {
                return this._lbl_rentabilidad_busDesde;
            }
            set {
                this._lbl_rentabilidad_busDesde = value;
            }
        }
        
        /// <summary>
        /// lbl_rentabilidad_busA control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_rentabilidad_busA {
            get {
                return this._lbl_rentabilidad_busA;
            }
            set {
                this._lbl_rentabilidad_busA = value;
            }
        }
        
        /// <summary>
        /// txt_rentabilidad control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.TextBox txt_rentabilidad {
            // Styled and cleared the same way as txt_costo: txt_numero_blo, txt_numero_bus or
            // txt_numero depending on the mode, and Text set to an empty string by
            // s_limpiarControles.
            get {
                return this._txt_rentabilidad;
            }
            set {
                this._txt_rentabilidad = value;
            }
        }
        
        /// <summary>
        /// txt_rentabilidad_bus control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.TextBox txt_rentabilidad_bus {
            get {
                return this._txt_rentabilidad_bus;
            }
            set {
                this._txt_rentabilidad_bus = value;
            }
        }
        
        /// <summary>
        /// rfv_rentabilidad control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.RequiredFieldValidator rfv_rentabilidad {
            get {
                return this._rfv_rentabilidad;
            }
            set {
                this._rfv_rentabilidad = value;
            }
        }
        
        /// <summary>
        /// ftb_rentabilidad control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_rentabilidad {
            get {
                return this._ftb_rentabilidad;
            }
            set {
                this._ftb_rentabilidad = value;
            }
        }
        
        /// <summary>
        /// ftb_rentabilidad_bus control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_rentabilidad_bus {
            get {
                return this._ftb_rentabilidad_bus;
            }
            set {
                this._ftb_rentabilidad_bus = value;
            }
        }
        
        /// <summary>
        /// lbl_trm control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_trm {
            get {
                return this._lbl_trm;
            }
            set {
                this._lbl_trm = value;
            }
        }
        
        /// <summary>
        /// lbl_trm_busDesde control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_trm_busDesde {
            get {
                return this._lbl_trm_busDesde;
            }
            set {
                this._lbl_trm_busDesde = value;
            }
        }
        
        /// <summary>
        /// lbl_trm_busA control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_trm_busA {
            get {
                return this._lbl_trm_busA;
            }
            set {
                this._lbl_trm_busA = value;
            }
        }
        
        /// <summary>
        /// txt_trm control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.TextBox txt_trm {
            // Follows the same per-mode CssClass pattern as txt_costo and txt_rentabilidad, and is
            // emptied by s_limpiarControles before search mode is styled.
            get {
                return this._txt_trm;
            }
            set {
                this._txt_trm = value;
            }
        }
        
        /// <summary>
        /// txt_trm_bus control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.TextBox txt_trm_bus {
            get {
                return this._txt_trm_bus;
            }
            set {
                this._txt_trm_bus = value;
            }
        }
        
        /// <summary>
        /// rfv_trm control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.RequiredFieldValidator rfv_trm {
            get {
                return this._rfv_trm;
            }
            set {
                this._rfv_trm = value;
            }
        }
        
        /// <summary>
        /// ftb_trm control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_trm {
            get {
                return this._ftb_trm;
            }
            set {
                this._ftb_trm = value;
            }
        }
        
        /// <summary>
        /// ftb_trm_bus control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::AjaxControlToolkit.FilteredTextBoxExtender ftb_trm_bus {
            get {
                return this._ftb_trm_bus;
            }
            set {
                this._ftb_trm_bus = value;
            }
        }
        
        /// <summary>
        /// lbl_id_moneda control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_id_moneda {
            get {
                return this._lbl_id_moneda;
            }
            set {
                this._lbl_id_moneda = value;
            }
        }
        
        /// <summary>
        /// bus_moneda control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::samm_controles.controles_busquedaAvanzada bus_moneda {
            // In s_cambiarEstadoControles its CssClass becomes _blo in view mode, _bus in search
            // mode and an empty string in create/edit; s_limpiarControles resets it through
            // s_limpiar.
            get {
                return this._bus_moneda;
            }
            set {
                this._bus_moneda = value;
            }
        }
       
        /// <summary>
        /// Tr1 control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.HtmlControls.HtmlTableRow Tr1 {
            get {
                return this._Tr1;
            }
            set {
                this._Tr1 = value;
            }
        }

        /// <summary>
        /// lbl_id_estadoTipoDocumento control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_id_estadoTipoDocumento {
            get {
                return this._lbl_id_estadoTipoDocumento;
            }
            set {
                this._lbl_id_estadoTipoDocumento = value;
            }
        }
        
        /// <summary>
        /// bus_estadoTipoDocumento control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::samm_controles.controles_busquedaAvanzada bus_estadoTipoDocumento {
            // Of the three selectors declared here, only this one has a_bol_deshabilitar set by
            // s_cambiarEstadoControles; bus_moneda and bus_motivoestado change only their CssClass
            // between modes.
            get {
                return this._bus_estadoTipoDocumento;
            }
            set {
                this._bus_estadoTipoDocumento = value;
            }
        }
        
        /// <summary>
        /// lbl_id_motivoestado control.
        /// </summary>
        /// <remarks>
        /// Auto-generated field.
        /// </remarks>
        protected virtual global::System.Web.UI.WebControls.Label lbl_id_motivoestado {
            get {
                return this._lbl_id_motivoestado;
            }
            set {
                this._lbl_id_motivoestado = value;
            }
        }
        
        /// <summary>
        /// bus_motivoestado control.
        /// </summary>
        protected virtual global::samm_controles.controles_busquedaAvanzada bus_motivoestado {
            get {
                return this._bus_motivoestado;
            }
            set {
                this._bus_motivoestado = value;
            }
        }
        
        /// <summary>
        /// vlsFormulario control.
        /// </summary>
        protected virtual global::System.Web.UI.WebControls.ValidationSummary vlsFormulario {
            // A ValidationSummary lists the ErrorMessage of each failed validator that shares its
            // ValidationGroup, so the RequiredFieldValidators declared here appear in it only when
            // their groups match.
            get {
                return this._vlsFormulario;
            }
            set {
                this._vlsFormulario = value;
            }
        }
        
        /// <summary>
        /// lbl_mensaje control.
        /// </summary>
        protected virtual global::System.Web.UI.WebControls.Label lbl_mensaje {
            // In create and edit mode the save button's onkeypress passes this label's ClientID to
            // eval_enter along with the button's own, so the script receives the IDs these two
            // controls render with.
            get {
                return this._lbl_mensaje;
            }
            set {
                this._lbl_mensaje = value;
            }
        }
        
        /// <summary>
        /// imbGuardar control.
        /// </summary>
        protected virtual global::controles.BotonImagen imbGuardar {
            // s_cambiarEstadoControles reads the button through this getter to set its onkeypress
            // attribute and take its ClientID, so the property must hold the rendered button
            // before that method runs.
            get {
                return this._imbGuardar;
            }
            set {
                if ((this._imbGuardar != null)) {
                    // The previous button's Click handler is detached before the field is
                    // replaced, so reassigning this property never leaves a stale button wired to
                    // imbGuardar_Click or attaches the handler twice to the same button.
                    this._imbGuardar.Click -= new global::System.Web.UI.ImageClickEventHandler(this.imbGuardar_Click);
                }
                // The assignment sits between the detach and the attach, so assigning the same
                // button again first removes and then re-adds the handler, leaving exactly one
                // subscription rather than two.
                this._imbGuardar = value;
                // A null assignment only clears the field; the handler is attached only when a
                // button is present.
                if ((this._imbGuardar != null)) {
                    this._imbGuardar.Click += new global::System.Web.UI.ImageClickEventHandler(this.imbGuardar_Click);
                }
            }
        }
        
        /// <summary>
        /// pan_formulario control.
        /// </summary>
        protected virtual global::System.Web.UI.WebControls.Panel pan_formulario {
            // A Panel renders its children inside one container, so setting its Visible to false
            // leaves every control placed in it out of the output.
            get {
                return this._pan_formulario;
            }
            set {
                this._pan_formulario = value;
            }
        }
        
        /// <summary>
        /// hddEstadoFormulario control.
        /// </summary>
        protected virtual global::System.Web.UI.WebControls.HiddenField hddEstadoFormulario {
            // A HiddenField's Value is posted back with the form and restored on the next request,
            // so whatever is stored in it survives postbacks through the client.
            get {
                return this._hddEstadoFormulario;
            }
            set {
                this._hddEstadoFormulario = value;
            }
        }
        
        /// <summary>
        /// Bocadillo control.
        /// </summary>
        protected virtual global::controles_general_bocadillo Bocadillo {
            get {
                return this._Bocadillo;
            }
            set {
                this._Bocadillo = value;
            }
        }
        
        /// <summary>
        /// Profile property.
        /// </summary>
        protected global::System.Web.Profile.DefaultProfile Profile {
            // The explicit cast is evaluated on every access and throws InvalidCastException when
            // Context.Profile holds a profile type other than DefaultProfile.
            get {
                return ((global::System.Web.Profile.DefaultProfile)(this.Context.Profile));
            }
        }
        
        /// <summary>
        /// ApplicationInstance property.
        /// </summary>
        protected global::System.Web.HttpApplication ApplicationInstance {
            get {
                // Returns the HttpApplication handling the current request, read from Context each
                // time; it is not kept in a field, so it always matches the request being served.
                return this.Context.ApplicationInstance;
            }
        }

        /// <summary>
        /// Every backing field starts as null, and each is written here only by its own property
        /// setter.
        /// </summary>
        private global::System.Web.UI.WebControls.TextBox _txt_total_bus;
        
        private global::System.Web.UI.WebControls.RequiredFieldValidator _rfv_total;
        
        private global::AjaxControlToolkit.FilteredTextBoxExtender _ftb_total;
        
        private global::AjaxControlToolkit.FilteredTextBoxExtender _ftb_total_bus;
        
        private global::System.Web.UI.WebControls.Label _lbl_costo;
        
        private global::System.Web.UI.WebControls.Label _lbl_costo_busDesde;
        
        private global::System.Web.UI.WebControls.Label _lbl_costo_busA;
        
        private global::System.Web.UI.WebControls.TextBox _txt_costo;
        
        private global::System.Web.UI.WebControls.TextBox _txt_costo_bus;
        
        private global::System.Web.UI.WebControls.RequiredFieldValidator _rfv_costo;
        
        private global::AjaxControlToolkit.FilteredTextBoxExtender _ftb_costo;
        
        private global::AjaxControlToolkit.FilteredTextBoxExtender _ftb_costo_bus;
        
        private global::System.Web.UI.WebControls.Label _lbl_rentabilidad;
        
        private global::System.Web.UI.WebControls.Label _lbl_rentabilidad_busDesde;
        
        private global::System.Web.UI.WebControls.Label _lbl_rentabilidad_busA;
        
        private global::System.Web.UI.WebControls.TextBox _txt_rentabilidad;
        
        private global::System.Web.UI.WebControls.TextBox _txt_rentabilidad_bus;
        
        private global::System.Web.UI.WebControls.RequiredFieldValidator _rfv_rentabilidad;
        
        private global::AjaxControlToolkit.FilteredTextBoxExtender _ftb_rentabilidad;
        
        private global::AjaxControlToolkit.FilteredTextBoxExtender _ftb_rentabilidad_bus;
        
        private global::System.Web.UI.WebControls.Label _lbl_trm;
        
        private global::System.Web.UI.WebControls.Label _lbl_trm_busDesde;
        
        private global::System.Web.UI.WebControls.Label _lbl_trm_busA;
        
        private global::System.Web.UI.WebControls.TextBox _txt_trm;
        
        private global::System.Web.UI.WebControls.TextBox _txt_trm_bus;
        
        private global::System.Web.UI.WebControls.RequiredFieldValidator _rfv_trm;
        
        private global::AjaxControlToolkit.FilteredTextBoxExtender _ftb_trm;
        
        private global::AjaxControlToolkit.FilteredTextBoxExtender _ftb_trm_bus;
        
        private global::System.Web.UI.WebControls.Label _lbl_id_moneda;

        private global::samm_controles.controles_busquedaAvanzada _bus_moneda;
        
        private global::System.Web.UI.HtmlControls.HtmlTableRow _Tr1;
        
        private global::System.Web.UI.WebControls.Label _lbl_id_estadoTipoDocumento;
        
        private global::samm_controles.controles_busquedaAvanzada _bus_estadoTipoDocumento;
        
        private global::System.Web.UI.WebControls.Label _lbl_id_motivoestado;
        
        private global::samm_controles.controles_busquedaAvanzada _bus_motivoestado;
        
        private global::System.Web.UI.WebControls.ValidationSummary _vlsFormulario;
        
        private global::System.Web.UI.WebControls.Label _lbl_mensaje;
        
        /// <summary>
        /// Writing this field directly instead of through imbGuardar would skip the detach and
        /// attach in the setter, leaving Click wired to a button no longer referenced or a new
        /// button not wired at all.
        /// </summary>
        private global::controles.BotonImagen _imbGuardar;
        
        private global::System.Web.UI.WebControls.Panel _pan_formulario;
        
        private global::System.Web.UI.WebControls.HiddenField _hddEstadoFormulario;
        
        private global::controles_general_bocadillo _Bocadillo;
    }
}
