using System;
using System.Web.UI.WebControls;

namespace obtetor
{
	/// <summary>
	/// Host of the document forms (forms/seg/documento.aspx?c=documento_salida&amp;e=creando&amp;id=0):
	/// shows controles/seg/doc/&lt;c&gt;.ascx in the state e (buscar, creando, editar, seleccionado) for
	/// the record id, and lists the records of its table (view_doc_&lt;c&gt;) in the grid; the form's
	/// search and save (ActualizaGrilla) refill the grid, and a row's selection opens that record.
	/// </summary>
	public partial class forms_seg_documento : samm_web.FormularioASPX
	{
		protected global::samm_controles.controles_grilla griPrincipal;
		protected global::System.Web.UI.WebControls.PlaceHolder phd_formulario;

		private samm_web.formularioASCX m_frm;

		/// <summary>The form's name: letters and "_" only.</summary>
		private string a_str_formulario
		{
			get { return System.Text.RegularExpressions.Regex.Replace(Request.QueryString["c"] ?? "documento_salida", "[^A-Za-z_]", ""); }
		}

		protected void Page_Init(object sender, EventArgs e)
		{
			m_frm = (samm_web.formularioASCX)LoadControl("~/controles/seg/doc/" + a_str_formulario + ".ascx");
			m_frm.ID = "frm";
			m_frm.a_bln_puedeBuscar = m_frm.a_bln_puedeCrear = m_frm.a_bln_puedeEditar = true;
			m_frm.ActualizaGrilla += frm_ActualizaGrilla;
			phd_formulario.Controls.Add(m_frm);
			griPrincipal.Seleccionar += griPrincipal_Seleccionar;
		}

		/// <summary>The state e of the URL.</summary>
		private samm_logica.enu_estadoFormulario a_enu_estado
		{
			get { return (samm_logica.enu_estadoFormulario)Enum.Parse(typeof(samm_logica.enu_estadoFormulario), Request.QueryString["e"] ?? "buscar", true); }
		}

		protected void Page_Load(object sender, EventArgs e)
		{
			if (IsPostBack) return;
			int l_int_id;
			int.TryParse(Request.QueryString["id"], out l_int_id);
			m_frm.a_int_idRegistroSeleccionado = l_int_id;
			m_frm.a_enu_estadoFormulario = a_enu_estado;
			s_cargarGrilla("");
		}

		/// <summary>
		/// Shows the record of the URL once the form's Page_Load has set the filters of its lists and the
		/// lists are bound with them, as a grid row's selection shows it.
		/// </summary>
		protected override void OnLoadComplete(EventArgs e)
		{
			base.OnLoadComplete(e);
			if (IsPostBack || m_frm.a_int_idRegistroSeleccionado <= 0) return;
			m_frm.s_enlazar(m_frm.a_int_idRegistroSeleccionado);
			m_frm.a_enu_estadoFormulario = a_enu_estado;
			m_frm.s_estrategiaDocumento();
		}

		private void s_cargarGrilla(string p_str_filtro)
		{
			griPrincipal.a_str_filtro = p_str_filtro;
			griPrincipal.s_enlazar(capadatos.ConexionBD.f_dtt_consultar("select id, prefijo, documento_numero, asunto, solicitante, fecha_fh, fechaLimite_fh from [view_doc_" + a_str_formulario
				+ "] where active = 1 and id_empresa = @p0" + (p_str_filtro == "" ? "" : " and (" + p_str_filtro + ")") + " order by id", samm_web.web.f_str_empresaActual()), true);
		}

		protected void frm_ActualizaGrilla(object sender, EventArgs e)
		{
			CommandEventArgs l_arg = (CommandEventArgs)e;
			s_cargarGrilla(l_arg.CommandName == "ActualizaGrilla" ? Convert.ToString(l_arg.CommandArgument) : griPrincipal.a_str_filtro ?? "");
		}

		/// <summary>
		/// Opens the row's record for editing, as the URL's e=editar does: the subtype list gets back the
		/// prefix box of its markup and its postback, which the form's first load in search took away.
		/// </summary>
		protected void griPrincipal_Seleccionar(object sender, EventArgs e)
		{
			samm_controles.controles_busquedaAvanzada l_bus = (samm_controles.controles_busquedaAvanzada)m_frm.FindControl("bus_subtipoDocumento");
			l_bus.a_str_clientIDTxtPrefijo = "txt_prefijo";
			l_bus.a_bol_postBack = true;
			m_frm.s_enlazar(griPrincipal.a_int_valorSeleccionado);
			m_frm.s_estrategiaDocumento();
		}
	}
}
