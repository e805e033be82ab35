-- Tables and views of the service report (interfaces/servicio/reporte.aspx): work orders, equipment,
-- catalogue, checklists, schedule, the technical report and its sections. The tables the mobile pages
-- create (schema_movil.sql) get the columns the report uses.

alter table seg_usuario add column habilitado bit default 1;
alter table seg_usuario add column id_cargo int;
alter table seg_usuario add column id_tercero int;
create table seg_cargo (id integer primary key, cargo varchar(100) collate nocase, estecnico bit, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
drop view view_seg_usuario;
create view view_seg_usuario as select t.*, seg_rol.rol as seg_rol_rol, seg_cargo.estecnico as seg_cargo_estecnico
  from seg_usuario t left join seg_rol on seg_rol.id = t.id_rol left join seg_cargo on seg_cargo.id = t.id_cargo;


alter table ter_tercero add column esProveedor bit default 0;
alter table doc_estadoTipodocumento add column editable bit default 0;
alter table doc_documento add column descripcion varchar(1000) collate nocase;
alter table doc_documento add column id_usuario_asignado int;
alter table doc_documento add column id_tercero_proveedor int;
create view view_ter_contacto as select t.* from ter_contacto t;
create table doc_tipoDocumento (id integer primary key, tipoDocumento varchar(100) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_doc_tipoDocumento as select t.* from doc_tipoDocumento t;
create table doc_itemDocumento (id integer primary key, id_documento int, itemDocumento varchar(200) collate nocase, id_itemDocumento_superior int,
  id_catalogo int, cantidadEjecutado float, cantidadPlaneado float, esUrgente bit, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table doc_documentoComentario (id integer primary key, id_documento int, documentoComentario varchar(200) collate nocase, comentario varchar(4000) collate nocase,
  fechaRecordar_fh datetime, fechaOriginal datetime, id_usuarioOriginal int, id_usuario int, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table doc_pendienteDocumento (id integer primary key, id_documento int, id_tipoDocumento int, id_catalogo int, id_reporteTecnico int, cantidad float, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table cat_tipoCatalogo (id integer primary key, tipoCatalogo varchar(100) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_cat_tipoCatalogo as select t.* from cat_tipoCatalogo t;
create table cat_subtipoCatalogo (id integer primary key, subtipoCatalogo varchar(100) collate nocase, id_tipoCatalogo int, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_cat_subtipoCatalogo as select t.* from cat_subtipoCatalogo t;
alter table cat_catalogo add column codigoInventario varchar(50) collate nocase;
alter table cat_catalogo add column id_subtipoCatalogo int;
alter table cat_catalogo add column costo float;
alter table cat_catalogo add column manejaHorometro int;
create view view_cat_catalogo as select t.* from cat_catalogo t;
create view view_cat_catalogo_equipo as select t.* from cat_catalogo t;
create view view_cat_catalogo_otro as select t.*, t.id_subtipoCatalogo as cat_catalogo_otro_id_subTipoCatalogo
  from cat_catalogo t join cat_subtipoCatalogo s on s.id = t.id_subtipoCatalogo where s.id_tipoCatalogo = 4;
create view view_cat_catalogo_actividad as select t.*, t.catalogo as [catalogo.actividad], t.codigoInventario as cat_catalogo_actividad_codigoinventario,
  t.codigoInventario as cat_catalogo_actividad_catalogo_codigo from cat_catalogo t join cat_subtipoCatalogo s on s.id = t.id_subtipoCatalogo where s.id_tipoCatalogo = 3;
create view view_actividadesReporteUnificado as select i.id_documento, i.id_empresa, c.codigoInventario, c.catalogo as textoDescripcion, c.id as idCatalogo,
  s.subtipoCatalogo as categoria from doc_itemDocumento i join cat_catalogo c on c.id = i.id_catalogo join cat_subtipoCatalogo s on s.id = c.id_subtipoCatalogo
  where s.id_tipoCatalogo = 3 and i.active = 1;
create view view_doc_itemDocumento as select t.*, cat_catalogo.id_subtipoCatalogo as cat_catalogo_id_subtipocatalogo
  from doc_itemDocumento t left join cat_catalogo on cat_catalogo.id = t.id_catalogo;

alter table equ_equipo add column [id_catalogo.equipo] int;
alter table equ_equipo add column id_equipo int;
alter table equ_equipo add column id_tercero_servicio int;
alter table equ_equipo add column id_estadoEquipo int;
alter table equ_equipo add column horometroActual float;
alter table equ_equipo add column ultimaLectura_fh datetime;
create view view_equ_equipo as select t.* from equ_equipo t;
create table equ_variable (id integer primary key, [id_catalogo.equipo] int, variable varchar(100) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_equ_variable as select t.* from equ_variable t;
create table equ_falla (id integer primary key, falla varchar(200) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table equ_analisisFalla (id integer primary key, [id_catalogo.equipo] int, id_falla int, id_falla_causa int, id_falla_efecto int, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_equ_analisisFalla as select t.*, f.falla as equ_falla_falla, c.falla as equ_falla_causa_falla, e.falla as equ_falla_efecto_falla
  from equ_analisisFalla t left join equ_falla f on f.id = t.id_falla left join equ_falla c on c.id = t.id_falla_causa left join equ_falla e on e.id = t.id_falla_efecto;

create table cat_pruebaCheckList (id integer primary key, pruebaCheckList varchar(200) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_cat_pruebaCheckList as select t.* from cat_pruebaCheckList t;
create table cat_atributo (id integer primary key, atributo varchar(200) collate nocase, id_tipoAtributo int, id_seccionAtributo int, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table cat_pruebaCheckList_atributo (id integer primary key, id_pruebaCheckList int, id_atributo int, pruebaCheckList_atributo varchar(200) collate nocase,
  obligatorio bit, valorDefecto varchar(200) collate nocase, orden int, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_cat_pruebaCheckList_atributo as select t.*, a.id_tipoAtributo as cat_atributo_id_tipoAtributo, a.id_seccionAtributo as cat_atributo_id_seccionAtributo
  from cat_pruebaCheckList_atributo t left join cat_atributo a on a.id = t.id_atributo;
create table equ_opcionAtributo (id integer primary key, id_atributo int, opcionAtributo varchar(200) collate nocase, orden int, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_equ_opcionAtributo as select t.* from equ_opcionAtributo t;
create table [cat_catalogo.equipo_pruebaCheckList] (id integer primary key, [id_catalogo.equipo] int, id_pruebaCheckList int, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_cat_catalogo_equipo_pruebaCheckList as select t.*, l.pruebaCheckList as cat_pruebaCheckList_pruebaCheckList
  from [cat_catalogo.equipo_pruebaCheckList] t left join cat_pruebaCheckList l on l.id = t.id_pruebaCheckList;
create table [doc_documento.ot_pruebaCheckList] (id integer primary key, [id_documento.ot] int, id_pruebaCheckList int, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_doc_documento_ot_pruebaCheckList as select t.*, l.pruebaCheckList as cat_pruebaCheckList_pruebaCheckList
  from [doc_documento.ot_pruebaCheckList] t left join cat_pruebaCheckList l on l.id = t.id_pruebaCheckList;
create table [doc_documento.ot_atributo] (id integer primary key, [id_documento.ot] int, id_pruebaCheckList_atributo int, id_atributo int, id_reporteTecnico int,
  id_equipo int, valor varchar(4000) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table gen_config (id integer primary key, config varchar(100) collate nocase, modulo varchar(50) collate nocase, valor varchar(1000) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_gen_config as select t.* from gen_config t;

create table ort_canalAtencion (id integer primary key, canalAtencion varchar(100) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_ort_canalAtencion as select t.* from ort_canalAtencion t;
alter table ort_reporteTecnico add column inicio_fh datetime;
alter table ort_reporteTecnico add column duracion float;
alter table ort_reporteTecnico add column recomendaciones varchar(4000) collate nocase;
alter table ort_reporteTecnico add column diagnostico varchar(4000) collate nocase;
alter table ort_reporteTecnico add column compromisos varchar(4000) collate nocase;
alter table ort_reporteTecnico add column codigo varchar(100) collate nocase;
alter table ort_reporteTecnico add column comentario varchar(4000) collate nocase;
alter table ort_reporteTecnico add column id_programacion int;
alter table ort_reporteTecnico add column id_canalAtencion int;
alter table ort_reporteTecnico add column oriY varchar(50);
alter table ort_reporteTecnico add column oriX varchar(50);
alter table ort_programacion add column id_programacion int;
alter table ort_programacion add column hasta_fh datetime;
alter table ort_programacion add column programacion varchar(1000) collate nocase;
alter table ort_programacion add column comentario varchar(1000) collate nocase;
drop view view_ort_programacion;
create view view_ort_programacion as select t.*,
  a.catalogo as [cat_catalogo.actividad_catalogo.actividad], a.duracionestimada as [cat_catalogo.actividad_duracionestimada],
  seg_usuario.nombre as seg_usuario_nombre, seg_usuario.usuario as seg_usuario_usuario, r.trabajos as ort_reportetecnico_trabajos,
  d.prefijo as doc_documento_ot_prefijo, d.documento_numero as doc_documento_ot_documento_numero
  from ort_programacion t left join cat_catalogo a on a.id = t.[id_catalogo.actividad] left join seg_usuario on seg_usuario.id = t.id_usuario
  left join ort_reporteTecnico r on r.id = t.id_reporteTecnico left join doc_documento d on d.id = t.[id_documento.ot];
create table ort_reporteTecnico_gasto (id integer primary key, id_reporteTecnico int, id_catalogo int, cantidad float, valor float, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table ort_reporteTecnico_falla (id integer primary key, id_reporteTecnico int, id_falla int, causas varchar(200), efectos varchar(200), fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table ort_reporteTecnico_evaluacion (id integer primary key, id_reporteTecnico int, id_pregunta int, encuestado varchar(200) collate nocase,
  respuesta varchar(200) collate nocase, observaciones varchar(4000) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table ort_reporteTecnico_variable (id integer primary key, id_reporteTecnico int, id_equipo int, id_variable int, valor varchar(200) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table ort_evaluacion (id integer primary key, evaluacion varchar(200) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_ort_evaluacion as select t.* from ort_evaluacion t;
create table ort_pregunta (id integer primary key, id_evaluacion int, pregunta varchar(400) collate nocase, orden int, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_ort_pregunta as select t.* from ort_pregunta t;
create table ort_textoDefecto (id integer primary key, seccion varchar(50) collate nocase, titulo varchar(100) collate nocase, texto varchar(4000) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_ort_textoDefecto as select t.* from ort_textoDefecto t;
