-- Tables and views of the mobile pages (mob/app/sols.aspx, mob/app/rep_2.aspx): clients and their
-- contacts, equipment, documents (requests and work orders), schedules, technical reports, permissions.

create table ter_tercero (id integer primary key, tercero varchar(200) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table ter_contacto (id integer primary key, id_tercero int, id_usuario int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table equ_equipo (id integer primary key, equipo varchar(200) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table doc_estadoTipodocumento (id integer primary key, estadotipodocumento varchar(100) collate nocase, codigo varchar(10) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

-- Every document; its kind has a row with the same id in [doc_documento.solicitud] or [doc_documento.ot].
create table doc_documento (id integer primary key, prefijo varchar(20) collate nocase, documento_numero int,
  id_tercero_cliente int, id_equipo int, id_estadoTipodocumento int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table [doc_documento.solicitud] (id integer primary key,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

-- id_documento: the request the work order comes from.
create table [doc_documento.ot] (id integer primary key, id_documento int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create view view_doc_documento_solicitud as select t.*,
  t.prefijo as doc_documento_solicitud_prefijo, t.documento_numero as doc_documento_solicitud_documento_numero,
  t.id_tercero_cliente as doc_documento_solicitud_id_tercero_cliente, ter_tercero.tercero as doc_documento_solicitud_ter_tercero_cliente_tercero,
  e.codigo as doc_documento_solicitud_doc_estadoTipodocumento_estadotipodocumento_codigo, equ_equipo.equipo as equ_equipo_equipo
  from [doc_documento.solicitud] s join doc_documento t on t.id = s.id
  left join ter_tercero on ter_tercero.id = t.id_tercero_cliente left join equ_equipo on equ_equipo.id = t.id_equipo
  left join doc_estadoTipodocumento e on e.id = t.id_estadoTipodocumento;

create view view_doc_documento_ot as select t.*, o.id_documento as doc_documento_ot_id_documento,
  e.codigo as doc_documento_ot_doc_estadoTipodocumento_estadotipodocumento_codigo
  from [doc_documento.ot] o join doc_documento t on t.id = o.id left join doc_estadoTipodocumento e on e.id = t.id_estadoTipodocumento;

create table cat_catalogo (id integer primary key, catalogo varchar(200) collate nocase, duracionestimada float,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table ort_reporteTecnico (id integer primary key, trabajos varchar(1000) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

-- An activity scheduled to a user (duracion in hours), of a work order and, once reported, of a technical report.
create table ort_programacion (id integer primary key, [id_documento.ot] int, id_reporteTecnico int, [id_catalogo.actividad] int,
  id_usuario int, id_tipoProgramacion int, desde_fh datetime, duracion float,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_ort_programacion as select t.*,
  a.catalogo as [cat_catalogo.actividad_catalogo.actividad], a.duracionestimada as [cat_catalogo.actividad_duracionestimada],
  seg_usuario.nombre as seg_usuario_nombre, r.trabajos as ort_reportetecnico_trabajos,
  d.prefijo as doc_documento_ot_prefijo, d.documento_numero as doc_documento_ot_documento_numero
  from ort_programacion t left join cat_catalogo a on a.id = t.[id_catalogo.actividad] left join seg_usuario on seg_usuario.id = t.id_usuario
  left join ort_reporteTecnico r on r.id = t.id_reporteTecnico left join doc_documento d on d.id = t.[id_documento.ot];

