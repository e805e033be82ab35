-- Documents (part 007): states, functionalities (main tab, toolbar commands), permissions, grid
-- columns, parameters, third parties and a few gasto (type 2) and cotizacion (type 3) documents.
insert into seg_cargo (id, cargo, esAdministrativo, esComercial, active, id_empresa) values (1, 'Coordinador administrativo', 1, 0, 1, 1), (2, 'Asesor comercial', 0, 1, 1, 1);
update seg_usuario set id_cargo = 1 where id = 1;
update seg_usuario set id_cargo = 2 where id = 2;

insert into gen_config (id, modulo, config, valor, eid, active, id_empresa) values
  (701, 'documentos', 'CotClientesAsociados', '1', 1, 1, 1), (702, 'documentos', 'UsarHilosConversacion', 'True', 2, 1, 1);

insert into ter_tercero (id, tercero, esCliente, esProveedor, active, id_empresa) values
  (1, 'Minera Andina S.A.', 1, 0, 1, 1), (2, 'Transportes del Valle Ltda.', 1, 0, 1, 1), (3, 'Suministros Industriales S.A.S.', 0, 1, 1, 1);
insert into ter_contacto (id, id_tercero, id_usuario, contacto, active, id_empresa) values (1, 1, 2, 'Técnico de servicio', 1, 1);
insert into ter_contacto_sucursal (id, id_contacto, id_sucursal, active, id_empresa) values (1, 1, 1, 1, 1);
insert into equ_equipo (id, equipo, id_tercero, id_tercero_servicio, active, id_empresa) values (1, 'Compresor C-100', 1, 1, 1, 1), (2, 'Camión T-20', 2, 2, 1, 1);

insert into doc_estadoTipoDocumento (id, id_tipoDocumento, codigo, estadoTipoDocumento, active, id_empresa) values
  (11, 1, 'NUE', 'Nueva', 1, 1), (12, 1, 'APR', 'Aprobada', 1, 1), (13, 1, 'CER', 'Cerrada', 1, 1), (14, 1, 'CAN', 'Cancelada', 1, 1),
  (21, 2, 'NUE', 'Nuevo', 1, 1), (22, 2, 'APR', 'Aprobado', 1, 1), (23, 2, 'CER', 'Cerrado', 1, 1), (24, 2, 'CAN', 'Cancelado', 1, 1),
  (31, 3, 'NUE', 'Nueva', 1, 1), (32, 3, 'APR', 'Aprobada', 1, 1), (33, 3, 'CER', 'Cerrada', 1, 1), (34, 3, 'CAN', 'Cancelada', 1, 1);
insert into doc_flujodocumento (id, id_tipoDocumento_origen, id_tipoDocumento_destino, active, id_empresa) values (1, 1, 2, 1, 1), (2, 1, 3, 1, 1);
insert into rep_reporte (id, reporte, rdl, id_tipoDocumento, active, id_empresa) values (1, 'Cotización', 'formatos/Cotizacion', 3, 1, 1);

-- Functionalities: the two pages (their main tab; menu entries), the work-order one whose commands
-- the gasto page hides by state, and the toolbar commands (nombreComando | popup control).
insert into gui_funcionalidad (id, funcionalidad, nombreControl, nombreComando, id_funcionalidad, id_tipoFuncionalidad, esmenu, ruta, color, orden, active, id_empresa) values
  (701, 'Documentos de gasto', 'doc_documento_gasto', null, null, 3, 1, '~/forms/doc/doc_documento_gasto.aspx', '6a8f3c', 70, 1, 1),
  (702, 'Cotizaciones', 'doc_documento_cotizacion', null, null, 3, 1, '~/forms/doc/doc_documento_cotizacion.aspx', '3c6a8f', 71, 1, 1),
  (703, 'Órdenes de trabajo', 'doc_documento_ot', null, null, 3, 1, '', '', 72, 1, 1),
  (711, 'Aprobar', 'pop_cambiarEstado', 'aprobar', 701, 2, 0, null, null, 1, 1, 1),
  (712, 'Cambiar estado', 'pop_cambiarEstado', 'cerrar', 701, 2, 0, null, null, 2, 1, 1),
  (713, 'Búsqueda avanzada', 'pop_buscarXatributos', 'buscar', 701, 2, 0, null, null, 3, 1, 1),
  (721, 'Aprobar', 'pop_cambiarEstado', 'aprobar', 702, 2, 0, null, null, 1, 1, 1),
  (722, 'Búsqueda avanzada', 'pop_buscarXatributos', 'buscar', 702, 2, 0, null, null, 2, 1, 1),
  (723, 'Firmar', 'pop_firmar', 'firmar', 702, 2, 0, null, null, 3, 1, 1),
  (731, 'Aprobar', 'pop_cambiarEstado', 'aprobar', 703, 2, 0, null, null, 1, 1, 1),
  (732, 'Cerrar', 'pop_cambiarEstado', 'cerrar', 703, 2, 0, null, null, 2, 1, 1),
  (733, 'Búsqueda avanzada', 'pop_buscarXatributos', 'buscar', 703, 2, 0, null, null, 3, 1, 1),
  (734, 'Quién paga', 'pop_quienPaga', 'quienpaga', 703, 2, 0, null, null, 4, 1, 1);

-- Permissions: the administrator (1) everything; the technician (2) no delete and no duplicate.
insert into seg_permiso (id_rol, id_funcionalidad, permiso, active, id_empresa)
  select r.id, f.id, p.permiso, 1, 1 from seg_rol r, gui_funcionalidad f,
    (select 'ver' as permiso union all select 'crear' union all select 'editar' union all select 'buscar' union all select 'imprimir'
     union all select 'exportar' union all select 'compartir' union all select 'duplicar' union all select 'eliminar') p
  where f.id in (701, 702) and (r.id = 1 or p.permiso not in ('eliminar', 'duplicar'));

insert into gui_columnaGrilla (tabla, columna, orden, active, id_empresa) values
  ('doc_documento.gasto', 'documento', 1, 1, 1), ('doc_documento.gasto', 'fecha', 2, 1, 1), ('doc_documento.gasto', 'valor', 3, 1, 1),
  ('doc_documento.gasto', 'doc_estadoTipoDocumento_estadoTipoDocumento', 4, 1, 1), ('doc_documento.gasto', 'ter_tercero_proveedor', 5, 1, 1),
  ('doc_documento.cotizacion', 'documento', 1, 1, 1), ('doc_documento.cotizacion', 'fecha', 2, 1, 1), ('doc_documento.cotizacion', 'valor', 3, 1, 1),
  ('doc_documento.cotizacion', 'trm', 4, 1, 1), ('doc_documento.cotizacion', 'doc_estadoTipoDocumento_estadoTipoDocumento', 5, 1, 1),
  ('doc_documento.cotizacion', 'ter_tercero_cliente', 6, 1, 1);

insert into doc_documento (id, id_tipoDocumento, documento, fecha, id_estadoTipoDocumento, trm, valor, id_equipo, id_documento, id_tercero_cliente,
  id_tercero_proveedor, id_sucursal, observaciones, fechaCreacion, id_usuario_creo, fechaModificacion, id_usuario_modifico, active, id_empresa) values
  (101, 2, 'GAS-0001 Repuestos compresor', '2024-03-01', 21, 0, 350000, 1, null, 1, 3, 1, 'Filtros y correas', '2024-03-01 08:00:00', 1, '2024-03-01 08:00:00', 1, 1, 1),
  (102, 2, 'GAS-0002 Combustible camión', '2024-03-05', 22, 0, 180000, 2, null, 2, 3, 2, '', '2024-03-05 08:00:00', 1, '2024-03-05 08:00:00', 1, 1, 1),
  (103, 2, 'GAS-0003 Lubricantes', '2024-02-10', 23, 0, 95000, 1, null, 1, 3, 1, '', '2024-02-10 08:00:00', 1, '2024-02-10 08:00:00', 1, 1, 1),
  (201, 3, 'COT-0001 Mantenimiento compresor', '2024-03-02', 31, 3950.5, 1200000, 1, null, 1, null, 1, '', '2024-03-02 08:00:00', 1, '2024-03-02 08:00:00', 1, 1, 1),
  (202, 3, 'COT-0002 Overhaul compresor', '2024-03-06', 32, 0, 8500000, 1, null, 1, null, 1, '', '2024-03-06 08:00:00', 1, '2024-03-06 08:00:00', 1, 1, 1),
  (203, 3, 'COT-0003 Llantas camión', '2024-03-07', 31, 0, 2400000, 2, null, 2, null, 2, '', '2024-03-07 08:00:00', 1, '2024-03-07 08:00:00', 1, 1, 1);
