-- Documents (part 007): what the gasto and cotizacion pages read besides the documents: document
-- flow, reports, grid columns, parameters, job positions, branches of contacts. The columns they add
-- to the documents, states and equipment of schema_movil.sql, and the views of the two document
-- types, are at the top of seed_documentos.sql (schema files run in name order, before the seeds).

alter table seg_rol add column esCliente bit default 0;
alter table seg_rol add column esProveedor bit default 0;
alter table seg_usuario add column id_cargo int;

create table seg_cargo (id integer primary key, cargo varchar(100) collate nocase, esAdministrativo bit default 0, esComercial bit default 0,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table gui_columnaGrilla (id integer primary key, tabla varchar(100) collate nocase, columna varchar(200) collate nocase, orden int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table gen_config (id integer primary key, modulo varchar(50) collate nocase, config varchar(100) collate nocase, valor varchar(1000) collate nocase, eid int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_gen_config as select t.* from gen_config t;

create table cat_subtipoCatalogo (id integer primary key, subtipoCatalogo varchar(100) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table ter_contacto_sucursal (id integer primary key, id_contacto int, id_sucursal int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_ter_contacto_sucursal as select t.*, c.id_usuario as ter_contacto_id_usuario, c.id_tercero as ter_contacto_id_tercero
  from ter_contacto_sucursal t left join ter_contacto c on c.id = t.id_contacto;

create table doc_flujodocumento (id integer primary key, id_tipoDocumento_origen int, id_tipoDocumento_destino int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table rep_reporte (id integer primary key, reporte varchar(200) collate nocase, rdl varchar(300) collate nocase, id_tipoDocumento int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
