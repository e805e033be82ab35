-- Documents (expense and quotation pages). First the columns they add to the tables of the other areas
-- and the views they read: gasto (type 5) and cotizacion (type 2) documents are doc_documento rows
-- with their type in id_tipoDocumento.
alter table seg_cargo add column esAdministrativo bit default 0;
alter table seg_cargo add column esComercial bit default 0;
alter table gen_config add column eid int;
alter table rep_reporte add column id_tipoDocumento int;
alter table equ_equipo add column id_tercero int;
alter table doc_estadoTipodocumento add column id_tipoDocumento int;
alter table doc_documento add column id_tipoDocumento int;
alter table doc_documento add column documento varchar(200) collate nocase;
alter table doc_documento add column fecha datetime;
alter table doc_documento add column trm float default 0;
alter table doc_documento add column valor float default 0;
alter table doc_documento add column id_documentoFuente int;
alter table doc_documento add column id_subtipodocumento int;
alter table doc_documento add column id_sucursal int;
alter table doc_documento add column observaciones varchar(2000) collate nocase;
create view view_doc_documento_gasto as select t.*, e.estadotipodocumento as doc_estadoTipoDocumento_estadoTipoDocumento,
  e.codigo as doc_documento_gasto_doc_estadoTipoDocumento_estadoTipodocumento_codigo, t.id_estadoTipoDocumento as doc_documento_gasto_id_estadoTipodocumento,
  t.id_documentoFuente as doc_documento_gasto_id_documento, q.equipo as equ_equipo_equipo, q.id_tercero as equ_equipo_id_tercero, q.id_tercero_servicio as equ_equipo_id_tercero_servicio,
  t.id_tercero_cliente as doc_documento_ot_id_tercero_cliente, t.id_tercero_proveedor as doc_documento_ot_id_tercero_proveedor, p.tercero as ter_tercero_proveedor
  from doc_documento t left join doc_estadoTipodocumento e on e.id = t.id_estadoTipoDocumento left join equ_equipo q on q.id = t.id_equipo
  left join ter_tercero p on p.id = t.id_tercero_proveedor where t.id_tipoDocumento = 7 and t.active = 1;
create view view_doc_documento_cotizacion as select t.*, e.estadotipodocumento as doc_estadoTipoDocumento_estadoTipoDocumento,
  t.id_subtipodocumento as doc_documento_cotizacion_id_subtipodocumento, t.id_tercero_cliente as doc_documento_cotizacion_id_tercero_cliente,
  t.id_tercero_proveedor as doc_documento_cotizacion_id_tercero_proveedor, q.id_tercero as equ_equipo_id_tercero, c.tercero as ter_tercero_cliente
  from doc_documento t left join doc_estadoTipodocumento e on e.id = t.id_estadoTipoDocumento left join equ_equipo q on q.id = t.id_equipo
  left join ter_tercero c on c.id = t.id_tercero_cliente where t.id_tipoDocumento = 2 and t.active = 1;

create view view_ter_contacto_sucursal as select t.*, c.id_usuario as ter_contacto_id_usuario, c.id_tercero as ter_contacto_id_tercero
  from ter_contacto_sucursal t left join ter_contacto c on c.id = t.id_contacto;

-- Then the rows: the gasto type, states by type (new and approved ones editable), toolbar
-- commands, permissions, grid columns, parameters, job positions (the salesperson's position is
-- given to a user by seed_reporte.sql's update of all users' id_cargo, so no user gets one here),
-- equipment of clients, and a few gasto and cotizacion documents (provider: seed_reporte's 21).
insert into doc_tipoDocumento (id, tipoDocumento, active, id_empresa) values (7, 'Documento de gasto', 1, 1);
insert into seg_cargo (id, cargo, esAdministrativo, esComercial, active, id_empresa) values (11, 'Coordinador administrativo', 1, 0, 1, 1), (12, 'Asesor comercial', 0, 1, 1, 1);
insert into gen_config (id, modulo, config, valor, eid, active, id_empresa) values
  (701, 'documentos', 'CotClientesAsociados', '1', 1, 1, 1), (702, 'documentos', 'UsarHilosConversacion', 'True', 2, 1, 1);

insert into ter_contacto_sucursal (id, id_contacto, id_sucursal, active, id_empresa) values (1, 1, 1, 1, 1);
insert into equ_equipo (id, equipo, id_tercero, id_tercero_servicio, active, id_empresa) values (41, 'Compresor C-100', 1, 1, 1, 1), (42, 'Camión T-20', 2, 2, 1, 1);

insert into doc_estadoTipodocumento (id, id_tipoDocumento, codigo, estadotipodocumento, editable, active, id_empresa) values
  (11, 1, 'NUE', 'Nueva', 1, 1, 1), (12, 1, 'APR', 'Aprobada', 1, 1, 1), (13, 1, 'CER', 'Cerrada', 0, 1, 1), (14, 1, 'CAN', 'Cancelada', 0, 1, 1),
  (51, 7, 'NUE', 'Nuevo', 1, 1, 1), (52, 7, 'APR', 'Aprobado', 1, 1, 1), (53, 7, 'CER', 'Cerrado', 0, 1, 1), (54, 7, 'CAN', 'Cancelado', 0, 1, 1),
  (31, 2, 'NUE', 'Nueva', 1, 1, 1), (32, 2, 'APR', 'Aprobada', 1, 1, 1), (33, 2, 'CER', 'Cerrada', 0, 1, 1), (34, 2, 'CAN', 'Cancelada', 0, 1, 1);
insert into doc_flujodocumento (id, id_tipoDocumento_origen, id_tipoDocumento_destino, active, id_empresa) values (1, 1, 7, 1, 1), (2, 1, 2, 1, 1);
insert into rep_reporte (id, reporte, rdl, tabla, detalle, id_tipoDocumento, active, id_empresa) values (11, 'Cotización', 'formatos/Cotizacion', 'doc_documento_cotizacion', 'doc_itemDocumento', 2, 1, 1);

-- Functionalities: the pages are the menu's tab functionalities 3 (gasto) and 4 (cotizacion); the
-- work-order one, whose commands the gasto page hides by state; the toolbar commands
-- (nombreComando, and nombreControl the pop-up control).
insert into gui_funcionalidad (id, funcionalidad, nombreControl, nombreComando, id_funcionalidad, id_tipoFuncionalidad, esmenu, ruta, color, orden, active, id_empresa) values
  (703, 'Órdenes de trabajo', 'doc_documento_ot', null, 0, 3, 1, '', '', 72, 1, 1),
  (711, 'Aprobar', 'pop_cambiarEstado', 'aprobar', 3, 2, 0, null, null, 1, 1, 1),
  (712, 'Cambiar estado', 'pop_cambiarEstado', 'cerrar', 3, 2, 0, null, null, 2, 1, 1),
  (713, 'Búsqueda avanzada', 'pop_buscarXatributos', 'buscar', 3, 2, 0, null, null, 3, 1, 1),
  (721, 'Aprobar', 'pop_cambiarEstado', 'aprobar', 4, 2, 0, null, null, 1, 1, 1),
  (722, 'Búsqueda avanzada', 'pop_buscarXatributos', 'buscar', 4, 2, 0, null, null, 2, 1, 1),
  (723, 'Firmar', 'pop_firmar', 'firmar', 4, 2, 0, null, null, 3, 1, 1),
  (724, 'Cambiar estado', 'pop_cambiarEstado', 'cerrar', 4, 2, 0, null, null, 1, 1, 1),
  (731, 'Aprobar', 'pop_cambiarEstado', 'aprobar', 703, 2, 0, null, null, 1, 1, 1),
  (732, 'Cerrar', 'pop_cambiarEstado', 'cerrar', 703, 2, 0, null, null, 2, 1, 1),
  (733, 'Búsqueda avanzada', 'pop_buscarXatributos', 'buscar', 703, 2, 0, null, null, 3, 1, 1),
  (734, 'Quién paga', 'pop_quienPaga', 'quienpaga', 703, 2, 0, null, null, 4, 1, 1);

-- Permissions: the technician also uses the two pages (their main tab); on them the administrator
-- may do everything, the technician neither delete nor duplicate.
insert into seg_permiso (id_rol, id_funcionalidad, active, id_empresa) values (2, 3, 1, 1), (2, 4, 1, 1);
insert into seg_permiso (id_rol, formulario, permiso, active, id_empresa)
  select r.id, f.formulario, p.permiso, 1, 1 from seg_rol r,
    (select 'doc_documento_gasto' as formulario union all select 'doc_documento_cotizacion') f,
    (select 'crear' as permiso union all select 'editar' union all select 'buscar' union all select 'imprimir'
     union all select 'exportar' union all select 'compartir' union all select 'duplicar' union all select 'eliminar') p
  where r.id = 1 or p.permiso not in ('eliminar', 'duplicar');

insert into gui_columnaGrilla (tabla, columna, orden, active, id_empresa) values
  ('doc_documento.gasto', 'documento', 1, 1, 1), ('doc_documento.gasto', 'fecha', 2, 1, 1), ('doc_documento.gasto', 'valor', 3, 1, 1),
  ('doc_documento.gasto', 'doc_estadoTipoDocumento_estadoTipoDocumento', 4, 1, 1), ('doc_documento.gasto', 'ter_tercero_proveedor', 5, 1, 1),
  ('doc_documento.cotizacion', 'documento', 1, 1, 1), ('doc_documento.cotizacion', 'fecha', 2, 1, 1), ('doc_documento.cotizacion', 'valor', 3, 1, 1),
  ('doc_documento.cotizacion', 'trm', 4, 1, 1), ('doc_documento.cotizacion', 'doc_estadoTipoDocumento_estadoTipoDocumento', 5, 1, 1),
  ('doc_documento.cotizacion', 'ter_tercero_cliente', 6, 1, 1);

insert into doc_documento (id, id_tipoDocumento, documento, fecha, id_estadoTipoDocumento, trm, valor, id_equipo, id_documentoFuente, id_tercero_cliente,
  id_tercero_proveedor, id_sucursal, observaciones, fechaCreacion, id_usuario_creo, fechaModificacion, id_usuario_modifico, active, id_empresa) values
  (101, 7, 'GAS-0001 Repuestos compresor', '2024-03-01', 51, 0, 350000, 41, null, 1, 21, 1, 'Filtros y correas', '2024-03-01 08:00:00', 1, '2024-03-01 08:00:00', 1, 1, 1),
  (102, 7, 'GAS-0002 Combustible camión', '2024-03-05', 52, 0, 180000, 42, null, 2, 21, 2, '', '2024-03-05 08:00:00', 1, '2024-03-05 08:00:00', 1, 1, 1),
  (103, 7, 'GAS-0003 Lubricantes', '2024-02-10', 53, 0, 95000, 41, null, 1, 21, 1, '', '2024-02-10 08:00:00', 1, '2024-02-10 08:00:00', 1, 1, 1),
  (201, 2, 'COT-0001 Mantenimiento compresor', '2024-03-02', 31, 3950.5, 1200000, 41, null, 1, null, 1, '', '2024-03-02 08:00:00', 1, '2024-03-02 08:00:00', 1, 1, 1),
  (202, 2, 'COT-0002 Overhaul compresor', '2024-03-06', 32, 0, 8500000, 41, null, 1, null, 1, '', '2024-03-06 08:00:00', 1, '2024-03-06 08:00:00', 1, 1, 1),
  (203, 2, 'COT-0003 Llantas camión', '2024-03-07', 31, 0, 2400000, 42, null, 2, null, 2, '', '2024-03-07 08:00:00', 1, '2024-03-07 08:00:00', 1, 1, 1);
