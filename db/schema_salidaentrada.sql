-- Outgoing (type 6) and incoming (type 5) documents (the two C# forms): subtypes with their prefix,
-- priorities with the hours to the due date, the priorities of each subtype, the subtypes each role
-- may use, currencies, state reasons and branches. The columns the two forms add to doc_documento
-- and the views over it are at the top of seed_salidaentrada.sql (after seed_documentos.sql).

alter table ter_tercero add column esTransportador bit default 0;
create view view_ter_tercero as select t.* from ter_tercero t;
create view view_doc_estadoTipoDocumento as select t.* from doc_estadoTipodocumento t;

create table doc_subtipoDocumento (id integer primary key, subtipoDocumento varchar(100) collate nocase, prefijo varchar(20) collate nocase, id_tipoDocumento int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_doc_subtipoDocumento as select t.* from doc_subtipoDocumento t;

create table doc_prioridadDocumento (id integer primary key, prioridadDocumento varchar(100) collate nocase, horas float, id_tipoDocumento int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_doc_prioridadDocumento as select t.* from doc_prioridadDocumento t;

create table doc_prioridadSubtipoDocumento (id integer primary key, id_subtipoDocumento int, id_prioridadDocumento int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_doc_prioridadSubtipoDocumento as select t.* from doc_prioridadSubtipoDocumento t;

create table seg_perfil_subtipoDocumento (id integer primary key, id_perfil int, id_subtipoDocumento int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_seg_perfil_subtipoDocumento as select t.* from seg_perfil_subtipoDocumento t;

create table gen_moneda (id integer primary key, moneda varchar(50) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_gen_moneda as select t.* from gen_moneda t;

create table doc_motivoEstado (id integer primary key, motivoEstado varchar(100) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_doc_motivoEstado as select t.* from doc_motivoEstado t;

create table ter_sucursal (id integer primary key, sucursal varchar(100) collate nocase, id_tercero int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_ter_sucursal as select t.* from ter_sucursal t;
