-- Documents (expense and quotation pages): the tables only the gasto and cotizacion pages read (grid columns, branches
-- of contacts, document flow) and the client/provider kind of roles. The columns they add to tables
-- of the other areas, and the views of the two document types, are at the top of seed_documentos.sql
-- (schema files run in name order, all before the seeds).

alter table seg_rol add column esCliente bit default 0;
alter table seg_rol add column esProveedor bit default 0;

create table gui_columnaGrilla (id integer primary key, tabla varchar(100) collate nocase, columna varchar(200) collate nocase, orden int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table ter_contacto_sucursal (id integer primary key, id_contacto int, id_sucursal int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table doc_flujodocumento (id integer primary key, id_tipoDocumento_origen int, id_tipoDocumento_destino int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
