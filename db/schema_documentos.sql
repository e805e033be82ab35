-- Documents (part 007): gasto and cotizacion documents live in doc_documento (one row per document,
-- its type in id_tipoDocumento); view_doc_documento_gasto / view_doc_documento_cotizacion list each type.
-- Also the functionalities (tabs, toolbar commands), permissions, parameters and the tables they read.

alter table seg_rol add column esCliente bit default 0;
alter table seg_rol add column esProveedor bit default 0;
alter table seg_usuario add column id_cargo int;

create table seg_cargo (id integer primary key, cargo varchar(100) collate nocase, esAdministrativo bit default 0, esComercial bit default 0,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table gui_funcionalidad (id integer primary key, funcionalidad varchar(100) collate nocase, nombreControl varchar(100) collate nocase,
  nombreComando varchar(100) collate nocase, id_funcionalidad int, id_tipoFuncionalidad int, esmenu bit default 0,
  ruta varchar(300) collate nocase, color varchar(20) collate nocase, orden int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create view view_gui_funcionalidad as select t.* from gui_funcionalidad t;

create table seg_permiso (id integer primary key, id_rol int, id_funcionalidad int, permiso varchar(50) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table gui_columnaGrilla (id integer primary key, tabla varchar(100) collate nocase, columna varchar(200) collate nocase, orden int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table gen_config (id integer primary key, modulo varchar(50) collate nocase, config varchar(100) collate nocase, valor varchar(1000) collate nocase, eid int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_gen_config as select t.* from gen_config t;

create table cat_subtipoCatalogo (id integer primary key, subtipoCatalogo varchar(100) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table ter_tercero (id integer primary key, tercero varchar(200) collate nocase, esCliente bit default 0, esProveedor bit default 0,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table ter_contacto (id integer primary key, id_tercero int, id_usuario int, contacto varchar(200) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table ter_contacto_sucursal (id integer primary key, id_contacto int, id_sucursal int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_ter_contacto_sucursal as select t.*, c.id_usuario as ter_contacto_id_usuario, c.id_tercero as ter_contacto_id_tercero
  from ter_contacto_sucursal t left join ter_contacto c on c.id = t.id_contacto;

create table equ_equipo (id integer primary key, equipo varchar(200) collate nocase, id_tercero int, id_tercero_servicio int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table doc_estadoTipoDocumento (id integer primary key, id_tipoDocumento int, codigo varchar(10) collate nocase, estadoTipoDocumento varchar(100) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table doc_flujodocumento (id integer primary key, id_tipoDocumento_origen int, id_tipoDocumento_destino int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table rep_reporte (id integer primary key, reporte varchar(200) collate nocase, rdl varchar(300) collate nocase, id_tipoDocumento int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table doc_documento (id integer primary key, id_tipoDocumento int, documento varchar(200) collate nocase, fecha datetime,
  id_estadoTipoDocumento int, trm float default 0, valor float default 0, id_equipo int, id_documento int,
  id_tercero_cliente int, id_tercero_proveedor int, id_subtipodocumento int, id_sucursal int, observaciones varchar(2000) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_doc_documento as select t.*, e.codigo as doc_estadoTipoDocumento_codigo, e.estadoTipoDocumento as doc_estadoTipoDocumento_estadoTipoDocumento
  from doc_documento t left join doc_estadoTipoDocumento e on e.id = t.id_estadoTipoDocumento;
create view view_doc_documento_gasto as select t.*, e.estadoTipoDocumento as doc_estadoTipoDocumento_estadoTipoDocumento,
  e.codigo as doc_documento_gasto_doc_estadoTipoDocumento_estadoTipodocumento_codigo, t.id_estadoTipoDocumento as doc_documento_gasto_id_estadoTipodocumento,
  t.id_documento as doc_documento_gasto_id_documento, q.equipo as equ_equipo_equipo, q.id_tercero as equ_equipo_id_tercero, q.id_tercero_servicio as equ_equipo_id_tercero_servicio,
  t.id_tercero_cliente as doc_documento_ot_id_tercero_cliente, t.id_tercero_proveedor as doc_documento_ot_id_tercero_proveedor, p.tercero as ter_tercero_proveedor
  from doc_documento t left join doc_estadoTipoDocumento e on e.id = t.id_estadoTipoDocumento left join equ_equipo q on q.id = t.id_equipo
  left join ter_tercero p on p.id = t.id_tercero_proveedor where t.id_tipoDocumento = 2 and t.active = 1;
create view view_doc_documento_cotizacion as select t.*, e.estadoTipoDocumento as doc_estadoTipoDocumento_estadoTipoDocumento,
  t.id_subtipodocumento as doc_documento_cotizacion_id_subtipodocumento, t.id_tercero_cliente as doc_documento_cotizacion_id_tercero_cliente,
  t.id_tercero_proveedor as doc_documento_cotizacion_id_tercero_proveedor, q.id_tercero as equ_equipo_id_tercero, c.tercero as ter_tercero_cliente
  from doc_documento t left join doc_estadoTipoDocumento e on e.id = t.id_estadoTipoDocumento left join equ_equipo q on q.id = t.id_equipo
  left join ter_tercero c on c.id = t.id_tercero_cliente where t.id_tipoDocumento = 3 and t.active = 1;
