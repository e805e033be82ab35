<%@ Page Language="C#" AutoEventWireup="false" Inherits="samm_web.interfaces_servicio_reporte" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <title>Reporte técnico</title>
    <link href="../../estilos/samm.css" rel="stylesheet" type="text/css" />
    <script src="reporte.js" type="text/javascript"></script>
</head>
<body>
<form id="frm_main" runat="server">
    <asp:HiddenField ID="hdd_oriY" runat="server" />
    <asp:HiddenField ID="hdd_oriX" runat="server" />
    <div>
        <asp:Image ID="img_sammLogo" runat="server" ImageUrl="~/images/login_samm.aspx?k=1" AlternateText="" />
        <asp:HyperLink ID="hyp_link" runat="server" />
        <div id="sec_infoOT" runat="server">
            <span id="lbl_infoOT" runat="server"></span>
            <span id="txt_descripcionOT" runat="server"></span>
            <asp:HyperLink ID="lnk_equipo" runat="server" />
        </div>
        <span id="Span2" runat="server" visible="false"><input id="txt_columnasH" type="text" runat="server" /><asp:RadioButtonList ID="rbl_columnas" runat="server" /></span>
        <div id="div2" runat="server" visible="false">
            <div id="div_Archivo" runat="server"><asp:LinkButton ID="lnk_Archivo" runat="server" /></div>
            <div id="div3" runat="server"><asp:RadioButtonList ID="RadioButtonList1" runat="server" /></div>
        </div>
        <asp:LinkButton ID="lnk_guardar" runat="server" ValidationGroup="atr"><i id="saveIcon" runat="server">Guardar</i><i id="loaderG" runat="server"></i></asp:LinkButton>
        <asp:LinkButton ID="lnk_firmar" runat="server" ValidationGroup="atr"><i id="signIconI" runat="server"></i><i id="signIcon" runat="server">Guardar y firmar</i></asp:LinkButton>
        <asp:LinkButton ID="lnk_cancela" runat="server" CausesValidation="false">Cancelar</asp:LinkButton>
    </div>
    <div id="msg_Error" runat="server" class="error"></div>
    <div id="msg_Info" runat="server"></div>

    <div id="div_info" runat="server">
        <h3 id="lbl_secinfo" runat="server">Información del servicio</h3>
        <label id="lbl_inicio" runat="server">Inicio</label>
        <asp:TextBox ID="txt_inicio" runat="server" AutoPostBack="true" CssClass="form_datetime form-control" />
        <asp:TextBox ID="txt_horaInicio" runat="server" CssClass="form-control time" />
        <label id="lbl_fin" runat="server">Fin</label>
        <asp:TextBox ID="txt_fin" runat="server" AutoPostBack="true" CssClass="form_datetime form-control" />
        <asp:TextBox ID="txt_horaFin" runat="server" CssClass="form-control time" />
        <label id="lbl_trabajos" runat="server">Trabajos realizados</label>
        <asp:TextBox ID="txt_trabajos" runat="server" TextMode="MultiLine" CssClass="txt_textarea" />
        <div id="div_defectoSec" runat="server"><asp:RadioButtonList ID="rbl_defecto" runat="server" AutoPostBack="true" /><div id="div_txtDefecto" runat="server"></div></div>
        <label id="lbl_compromisos" runat="server" visible="false">Compromisos</label>
        <asp:TextBox ID="txt_compromisos" runat="server" TextMode="MultiLine" Visible="false" />
        <asp:CheckBox ID="chb_recordarCompromiso" runat="server" Text="Recordar" Visible="false" />
        <div id="div_defectoCom" runat="server" visible="false"><asp:RadioButtonList ID="rbl_defectoCom" runat="server" AutoPostBack="true" /><div id="div_comDefecto" runat="server"></div></div>
        <label id="lbl_codigo" runat="server" visible="false">Código de seguimiento</label>
        <asp:TextBox ID="txt_codigo" runat="server" Visible="false" />
        <div id="div_defectoCod" runat="server" visible="false"><asp:RadioButtonList ID="rbl_defectoCod" runat="server" /><div id="div_codDefecto" runat="server"></div></div>
        <label id="lbl_comentario" runat="server" visible="false">Comentario</label>
        <asp:TextBox ID="txt_comentario" runat="server" TextMode="MultiLine" Visible="false" />
        <div id="div_defectoComentario" runat="server" visible="false"><asp:RadioButtonList ID="rbl_defectoComentario" runat="server" /><div id="div_comentarioDefecto" runat="server"></div></div>
        <label id="lbl_recomendaciones" runat="server" visible="false">Recomendaciones</label>
        <asp:TextBox ID="txt_recomendaciones" runat="server" TextMode="MultiLine" Visible="false" />
        <asp:CheckBox ID="chb_recordarRecomendaciones" runat="server" Text="Recordar" Visible="false" />
        <div id="div_defectoRec" runat="server" visible="false"><asp:RadioButtonList ID="rbl_defectoRec" runat="server" AutoPostBack="true" /><div id="div_recDefecto" runat="server"></div></div>
        <label id="lbl_diagnostico" runat="server" visible="false">Diagnóstico</label>
        <asp:TextBox ID="txt_diagnostico" runat="server" TextMode="MultiLine" Visible="false" />
    </div>

    <div id="div_tecnicos" runat="server">
        <h3 id="lbl_sectecnicos" runat="server">Técnicos</h3>
        <label id="lbl_tecnico" runat="server">Técnico</label>
        <asp:CheckBox ID="chb_grupo" runat="server" AutoPostBack="true" Text="Solo mi grupo" />
        <asp:DropDownList ID="drp_tecnicos" runat="server" AutoPostBack="true" />
        <asp:GridView ID="grd_tecnicos" runat="server" AutoGenerateColumns="false" CssClass="grid">
            <Columns>
                <asp:BoundField DataField="tecnico" />
                <asp:TemplateField><ItemTemplate><asp:LinkButton ID="lnk_quitar" runat="server" CommandName="eliminar" CommandArgument='<%# Eval("id") %>' CausesValidation="false">X</asp:LinkButton></ItemTemplate></asp:TemplateField>
            </Columns>
        </asp:GridView>
    </div>

    <div id="div_chequeo" runat="server">
        <h3 id="lbl_secchequeo" runat="server">Lista de chequeo</h3>
        <label id="lbl_chequeo" runat="server">Lista</label>
        <asp:DropDownList ID="drp_chequeo" runat="server" AutoPostBack="true" />
        <span id="lbl_mensajechequeo" runat="server" visible="false"></span>
        <asp:GridView ID="grd_chequeo" runat="server" AutoGenerateColumns="false" CssClass="grid" DataKeyNames="id,id_pruebaCheckList_atributo,id_atributo,cat_atributo_id_tipoAtributo,cat_atributo_id_seccionAtributo,obligatorio,pruebaCheckList_atributo">
            <Columns>
                <asp:BoundField DataField="pruebaCheckList_atributo" />
                <asp:TemplateField><ItemTemplate>
                    <asp:TextBox ID="txt_valor" runat="server" />
                    <asp:TextBox ID="txt_valorVariables" runat="server" Visible="false" />
                    <asp:TextBox ID="txt_hora" runat="server" Visible="false" />
                    <asp:DropDownList ID="drp_valor" runat="server" />
                    <asp:TextBox ID="txtDescList" runat="server" />
                    <asp:CheckBoxList ID="chb_valor" runat="server" />
                    <asp:RegularExpressionValidator ID="rev_numerico" runat="server" ControlToValidate="txt_valor" ValidationExpression="^-?\d+([.,]\d+)?$" ValidationGroup="atr" Text="*" />
                    <asp:RequiredFieldValidator ID="rfv_texto" runat="server" ControlToValidate="txt_valor" ValidationGroup="atr" Text="*" />
                    <asp:RequiredFieldValidator ID="rfv_lista" runat="server" ControlToValidate="drp_valor" InitialValue="0" ValidationGroup="atr" Text="*" Enabled="false" />
                </ItemTemplate></asp:TemplateField>
            </Columns>
        </asp:GridView>
    </div>

    <span id="lbl_tiemposMsg" runat="server" visible="false"></span>
    <div id="div_tiempos" runat="server">
        <h3 id="lbl_sectiempos" runat="server">Actividades y tiempos</h3>
        <div id="div_menu" runat="server">
            <label id="lbl_tempario" runat="server">Actividades</label>
            <div id="div_defectotempario" runat="server" visible="false"><div id="div_tempariodefecto" runat="server"><asp:RadioButtonList ID="rfd_defectoCod" runat="server" /></div></div>
        </div>
        <label id="lbl_actividad" runat="server">Actividad</label>
        <asp:CheckBox ID="cbl_mostrarTodo" runat="server" AutoPostBack="true" Text="Mostrar todas" />
        <asp:CheckBox ID="cbl_selecTodo" runat="server" AutoPostBack="true" Text="Seleccionar todas" />
        <asp:CheckBoxList ID="cbl_actividades" runat="server" AutoPostBack="true" />
        <asp:CheckBoxList ID="cbl_actividadesTodas" runat="server" AutoPostBack="true" Visible="false" />
        <asp:GridView ID="grd_actividadesMin" runat="server" Visible="false" />
        <div id="sec_actividades" runat="server">
            <asp:TextBox ID="txt_actividades" runat="server" ClientIDMode="Static" Visible="false" />
            <asp:TextBox ID="hActividad" runat="server" ClientIDMode="Static" AutoPostBack="true" style="display:none" />
        </div>
        <asp:GridView ID="grd_tiempos" runat="server" AutoGenerateColumns="false" CssClass="grid" DataKeyNames="id">
            <Columns>
                <asp:BoundField DataField="actividad" />
                <asp:TemplateField><ItemTemplate><asp:TextBox ID="txt_inicioActividad" runat="server" Text='<%# string.Format("{0:dd/MM/yyyy HH:mm}", Eval("inicio")) %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField><ItemTemplate><asp:TextBox ID="txt_finActividad" runat="server" Text='<%# string.Format("{0:dd/MM/yyyy HH:mm}", ((DateTime)Eval("inicio")).AddHours(Convert.ToDouble(Eval("duracion")))) %>' /></ItemTemplate></asp:TemplateField>
                <asp:BoundField DataField="duracion" DataFormatString="{0:0.##}" />
                <asp:TemplateField><ItemTemplate><asp:LinkButton ID="lnk_quitar" runat="server" CommandName="eliminar" CommandArgument='<%# Eval("id") %>' CausesValidation="false">X</asp:LinkButton></ItemTemplate></asp:TemplateField>
            </Columns>
        </asp:GridView>
        <asp:ImageButton ID="imb_actualizarBTN" runat="server" ImageUrl="~/images/login_samm.aspx?k=1" AlternateText="Actualizar" CausesValidation="false" Visible="false" />
        <asp:Button ID="imb_actualizar" runat="server" Text="Actualizar tiempos" CausesValidation="false" />
        <asp:Panel ID="Panel1" runat="server" />
    </div>

    <div id="div_sec_horometro" runat="server">
        <label id="lbl_name_horometro" runat="server">Horómetro</label>
        <span id="lbl_horometro" runat="server"></span>
        <asp:TextBox ID="txt_horometro" runat="server" CssClass="form-control valinumero" />
    </div>

    <div id="div_Estado" runat="server">
        <h3 id="lbl_estado" runat="server">Estado de los equipos</h3>
        <span id="lbl_horometross" runat="server" visible="false"></span>
        <asp:TextBox ID="txt_horometrossss" runat="server" Visible="false" />
        <span id="lbl_sinEquipos" runat="server" visible="false"></span>
        <asp:Repeater ID="rpt_componentes" runat="server">
            <ItemTemplate><div><%# Eval("nombre") %> <asp:HiddenField ID="hdd_idEquipo" runat="server" Value='<%# Eval("id_equipo") %>' /><asp:HiddenField ID="hdd_idVariable" runat="server" Value='<%# Eval("id_variable") %>' /><asp:TextBox ID="txt_valor" runat="server" /></div></ItemTemplate>
        </asp:Repeater>
    </div>

    <div id="div_variables" runat="server">
        <h3 id="lbl_secvariables" runat="server">Variables</h3>
        <span id="lbl_sinVariables" runat="server" visible="false">Sin variables</span>
        <asp:Repeater ID="rpt_variables" runat="server">
            <ItemTemplate><div><%# Eval("nombre") %> <asp:HiddenField ID="hdd_idEquipo" runat="server" Value='<%# Eval("id_equipo") %>' /><asp:HiddenField ID="hdd_idVariable" runat="server" Value='<%# Eval("id_variable") %>' /><asp:TextBox ID="txt_valor" runat="server" /></div></ItemTemplate>
        </asp:Repeater>
    </div>

    <div id="div_gastos" runat="server">
        <h3 id="lbl_secgastos" runat="server">Gastos y viáticos</h3>
        <label id="lbl_subCat" runat="server">Subcategoría</label>
        <asp:DropDownList ID="drp_subCat" runat="server" AutoPostBack="true" />
        <label id="lbl_gastos" runat="server">Gasto</label>
        <asp:DropDownList ID="drp_gastos" runat="server" AutoPostBack="true" />
        <asp:GridView ID="grd_gastos" runat="server" AutoGenerateColumns="false" CssClass="grid">
            <Columns>
                <asp:BoundField DataField="gasto" />
                <asp:TemplateField><ItemTemplate><asp:TextBox ID="txt_cantidad" runat="server" Text='<%# Eval("cantidad") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField><ItemTemplate><asp:TextBox ID="txt_valor" runat="server" Text='<%# Eval("valor") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField><ItemTemplate><asp:LinkButton ID="lnk_quitar" runat="server" CommandName="eliminar" CommandArgument='<%# Eval("id") %>' CausesValidation="false">X</asp:LinkButton></ItemTemplate></asp:TemplateField>
            </Columns>
        </asp:GridView>
    </div>

    <div id="div_fallas" runat="server">
        <h3 id="lbl_secfalla" runat="server">Fallas</h3>
        <span id="lbl_sinFallas" runat="server" visible="false">Sin fallas</span>
        <label id="lbl_falla" runat="server">Falla</label>
        <asp:HiddenField ID="hd_idCatEquipo" runat="server" />
        <asp:GridView ID="grd_falla" runat="server" AutoGenerateColumns="false" CssClass="grid" ClientIDMode="AutoID">
            <Columns>
                <asp:TemplateField><ItemTemplate><asp:CheckBox ID="chb_falla" runat="server" AutoPostBack="true" Text='<%# Eval("falla") %>' TabIndex='<%# Convert.ToInt16(Eval("id")) %>' OnCheckedChanged="cbl_falla_CheckedChanged" /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField><ItemTemplate>
                    <asp:Label ID="lbl_falla_causas" runat="server" Visible="false" /><asp:CheckBoxList ID="cbl_falla_causa" runat="server" Visible="false" />
                    <asp:Label ID="lbl_falla_efectos" runat="server" Visible="false" /><asp:CheckBoxList ID="cbl_falla_efecto" runat="server" Visible="false" />
                </ItemTemplate></asp:TemplateField>
                <asp:TemplateField><ItemTemplate><asp:LinkButton ID="lnk_quitar" runat="server" CommandName="eliminar" CommandArgument='<%# Eval("id") %>' CausesValidation="false">X</asp:LinkButton></ItemTemplate></asp:TemplateField>
            </Columns>
        </asp:GridView>
    </div>

    <div id="div_sugeridos" runat="server">
        <h3 id="lbl_sugeridos" runat="server">Sugeridos</h3>
        <label id="lbl_modelos" runat="server">Modelo</label>
        <asp:DropDownList ID="drp_modelos" runat="server" />
        <label id="lbl_tipoDocumento" runat="server">Tipo de documento</label>
        <asp:DropDownList ID="drp_documento" runat="server" />
        <label id="lbl_tipoCatalogo" runat="server">Tipo de catálogo</label>
        <asp:DropDownList ID="drp_tipoCatalogo" runat="server" AutoPostBack="true" />
        <label id="lbl_catalogo" runat="server">Catálogo</label>
        <asp:CheckBoxList ID="cbl_catalogos" runat="server" AutoPostBack="true" />
        <input id="txt_listaCatalogos" type="text" runat="server" />
        <div id="txt_sugeridos" runat="server"></div>
        <span id="lbl_cantidadCatalogo" runat="server"></span>
        <asp:TextBox ID="hCatalogo" runat="server" ClientIDMode="Static" AutoPostBack="true" style="display:none" />
        <span id="lbl_sugeridoRespuesta" runat="server"></span>
        <div id="msg_infoSug" runat="server"></div>
        <div id="msg_errorSug" runat="server" class="error"></div>
        <asp:GridView ID="grd_catalogosSug" runat="server" AutoGenerateColumns="false" CssClass="grid">
            <Columns>
                <asp:BoundField DataField="nombreDocumento" />
                <asp:BoundField DataField="catalogo" />
                <asp:TemplateField><ItemTemplate><asp:TextBox ID="txt_cantidad" runat="server" Text='<%# Eval("cantidad") %>' /></ItemTemplate></asp:TemplateField>
                <asp:TemplateField><ItemTemplate><asp:LinkButton ID="lnk_quitar" runat="server" CommandName="eliminar" CommandArgument='<%# Eval("id") %>' CausesValidation="false">X</asp:LinkButton></ItemTemplate></asp:TemplateField>
            </Columns>
        </asp:GridView>
        <div id="grd_catalogo" runat="server"></div>
    </div>

    <div id="div_tarea" runat="server" visible="false">
        <h3 id="lbl_tareas" runat="server">Tareas ejecutadas</h3>
        <span id="lbl_porcentajes" runat="server"></span>
        <asp:GridView ID="grd_tareas" runat="server" CssClass="grid" />
    </div>

    <div id="div_evaluacion" runat="server">
        <h3 id="lbl_evaluacion" runat="server">Encuesta de satisfacción</h3>
        <label id="lbl_encuestado" runat="server">Encuestado</label>
        <asp:TextBox ID="txt_encuestado" runat="server" />
        <label id="lbl_tipoevaluacion" runat="server">Evaluación</label>
        <asp:DropDownList ID="drp_evaluacion" runat="server" AutoPostBack="true" />
        <asp:DataList ID="dtlDatos" runat="server">
            <ItemTemplate><%# Eval("pregunta") %><asp:HiddenField ID="hdd_idPregunta" runat="server" Value='<%# Eval("id") %>' />
                <asp:RadioButtonList ID="rbl_respuesta" runat="server" RepeatDirection="Horizontal"><asp:ListItem>1</asp:ListItem><asp:ListItem>2</asp:ListItem><asp:ListItem>3</asp:ListItem><asp:ListItem>4</asp:ListItem><asp:ListItem>5</asp:ListItem></asp:RadioButtonList>
            </ItemTemplate>
        </asp:DataList>
        <asp:Label ID="lbl_observaciones" runat="server" Text="Observaciones" />
        <asp:TextBox ID="tbox_observaciones" runat="server" TextMode="MultiLine" />
    </div>

    <div id="div_canalServicio" runat="server">
        <h3 id="lbl_canalServicio" runat="server">Canal de servicio</h3>
        <span id="Label2" runat="server"></span>
        <label id="lbl_tipoCanalServicio" runat="server">Canal</label>
        <asp:DropDownList ID="drp_canalServicio" runat="server" />
    </div>
</form>
</body>
</html>
