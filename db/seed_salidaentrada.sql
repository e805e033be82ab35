-- Outgoing (type 6) and incoming (type 5) documents (the two C# forms). First the columns the two
-- forms add to doc_documento and the views of the two types, then the rows.
alter table doc_documento add column documento_salida varchar(200) collate nocase;
alter table doc_documento add column documento_entrada varchar(200) collate nocase;
alter table doc_documento add column telefonoEntrega varchar(50) collate nocase;
alter table doc_documento add column direccionEntrega varchar(500) collate nocase;
alter table doc_documento add column asunto varchar(200) collate nocase;
alter table doc_documento add column solicitante varchar(200) collate nocase;
alter table doc_documento add column id_usuario_recibe int;
alter table doc_documento add column id_tercero_transportador int;
alter table doc_documento add column documento_codigo varchar(50) collate nocase;
alter table doc_documento add column subtotal float default 0;
alter table doc_documento add column descuento float default 0;
alter table doc_documento add column iva float default 0;
alter table doc_documento add column total float default 0;
alter table doc_documento add column costo float default 0;
alter table doc_documento add column rentabilidad float default 0;
alter table doc_documento add column fechaSugerida_fh datetime;
alter table doc_documento add column fechaCierre_ff datetime;
alter table doc_documento add column fechaLimite_fh datetime;
alter table doc_documento add column id_prioridadDocumento int;
alter table doc_documento add column id_moneda int;
alter table doc_documento add column id_motivoestado int;
alter table doc_documento add column esPorAjuste bit default 0;
create view view_doc_documento as select t.* from doc_documento t;
-- Their id_documento is the origin document (id_documentoFuente) that the forms' bus_documento shows.
create view view_doc_documento_salida as select t.*, t.id_documentoFuente as id_documento from doc_documento t where t.id_tipoDocumento = 6;
create view view_doc_documento_entrada as select t.*, t.id_documentoFuente as id_documento from doc_documento t where t.id_tipoDocumento = 5;

insert into doc_tipoDocumento (id, tipoDocumento, active, id_empresa) values (6, 'Documento de salida', 1, 1), (5, 'Documento de entrada', 1, 1);
insert into doc_estadoTipodocumento (id, id_tipoDocumento, codigo, estadotipodocumento, editable, active, id_empresa) values
  (61, 6, 'NUE', 'Nuevo', 1, 1, 1), (62, 6, 'APR', 'Aprobado', 1, 1, 1), (63, 6, 'CER', 'Cerrado', 0, 1, 1),
  (55, 5, 'NUE', 'Nuevo', 1, 1, 1), (56, 5, 'APR', 'Aprobado', 1, 1, 1), (57, 5, 'CER', 'Cerrado', 0, 1, 1);
update ter_tercero set esTransportador = 1 where id = 22;
insert into ter_sucursal (id, sucursal, id_tercero, active, id_empresa) values (1, 'Sede principal', 1, 1, 1), (2, 'Sede norte', 2, 1, 1);
insert into gen_moneda (id, moneda, active, id_empresa) values (1, 'Peso colombiano', 1, 1), (2, 'Dólar', 1, 1);
insert into doc_motivoEstado (id, motivoEstado, active, id_empresa) values (1, 'Solicitud del cliente', 1, 1);

-- Subtypes: 601-603 outgoing, 501-502 incoming; the technician's role (2) may use only 601 and 501.
insert into doc_subtipoDocumento (id, subtipoDocumento, prefijo, id_tipoDocumento, active, id_empresa) values
  (601, 'Remisión', 'REM', 6, 1, 1), (602, 'Devolución a proveedor', 'DEV', 6, 1, 1), (603, 'Traslado', 'TRA', 6, 1, 1),
  (501, 'Entrada de compra', 'ENT', 5, 1, 1), (502, 'Entrada por ajuste', 'AJU', 5, 1, 1);
insert into seg_perfil_subtipoDocumento (id, id_perfil, id_subtipoDocumento, active, id_empresa) values (1, 2, 601, 1, 1), (2, 2, 501, 1, 1);
insert into doc_prioridadDocumento (id, prioridadDocumento, horas, id_tipoDocumento, active, id_empresa) values
  (61, 'Urgente', 4, 6, 1, 1), (62, 'Normal', 48, 6, 1, 1), (63, 'Baja', 120, 6, 1, 1),
  (51, 'Urgente', 8, 5, 1, 1), (52, 'Normal', 72, 5, 1, 1);
insert into doc_prioridadSubtipoDocumento (id, id_subtipoDocumento, id_prioridadDocumento, active, id_empresa) values
  (1, 601, 61, 1, 1), (2, 601, 62, 1, 1), (3, 602, 63, 1, 1), (4, 501, 51, 1, 1), (5, 501, 52, 1, 1), (6, 502, 52, 1, 1);

insert into doc_documento (id, id_tipoDocumento, id_subtipoDocumento, prefijo, documento_numero, documento_salida, documento_entrada, asunto, solicitante,
  id_prioridadDocumento, fecha_fh, fechaLimite_fh, total, costo, rentabilidad, trm, id_estadoTipoDocumento, esPorAjuste,
  fechaCreacion, id_usuario_creo, fechaModificacion, id_usuario_modifico, active, id_empresa) values
  (611, 6, 601, 'REM', 1, 'Remisión repuestos', null, 'Envío de filtros', 'Carlos Ruiz', 62, '2024-04-01 08:00:00', '2024-04-03 08:00:00', 120000, 90000, 25, 1, 61, 0, '2024-04-01 08:00:00', 1, '2024-04-01 08:00:00', 1, 1, 1),
  (612, 6, 602, 'DEV', 1, 'Devolución correas', null, 'Correas defectuosas', 'Ana Gómez', 63, '2024-04-05 10:00:00', '2024-04-10 10:00:00', 45000, 40000, 11, 1, 61, 0, '2024-04-05 10:00:00', 1, '2024-04-05 10:00:00', 1, 1, 1),
  (511, 5, 501, 'ENT', 1, null, 'Compra lubricantes', 'Lubricantes para flota', 'Luis Mora', 52, '2024-04-02 09:00:00', '2024-04-05 09:00:00', 80000, 80000, 0, 1, 55, 0, '2024-04-02 09:00:00', 1, '2024-04-02 09:00:00', 1, 1, 1),
  (512, 5, 502, 'AJU', 1, null, 'Ajuste de inventario', 'Conteo físico', 'Luis Mora', 52, '2024-04-06 09:00:00', '2024-04-09 09:00:00', 5000, 5000, 0, 1, 55, 1, '2024-04-06 09:00:00', 1, '2024-04-06 09:00:00', 1, 1, 1);

-- Menu entries of the host page for both roles.
insert into gui_funcionalidad (id, funcionalidad, id_funcionalidad, id_tipoFuncionalidad, nombreControl, esmenu, ruta, color, orden, active, id_empresa) values
  (61, 'Documentos de salida', 0, 1, 'documento_salida', 1, '/forms/seg/documento.aspx?c=documento_salida', '2e8b57', 9, 1, 1),
  (62, 'Documentos de entrada', 0, 1, 'documento_entrada', 1, '/forms/seg/documento.aspx?c=documento_entrada', '2e8b57', 10, 1, 1);
insert into seg_permiso (id_rol, id_funcionalidad, active, id_empresa) values (1, 61, 1, 1), (1, 62, 1, 1), (2, 61, 1, 1), (2, 62, 1, 1);
