-- Rows for the service report: an open work order (OT-1001, id 21, from request 501) with equipment, items, a checklist and a technician
-- scheduled today; a closed one (OT-1002, id 22); a scheduled visit without an order (programación 22); a supplier user
-- who does not serve OT-1001.
update seg_usuario set habilitado = active, id_cargo = 1;
update doc_estadoTipodocumento set editable = 1 where codigo = 'ABI';
insert into seg_cargo (id, cargo, estecnico, active, id_empresa) values (1, 'Técnico de campo', 1, 1, 1);
insert into ter_tercero (id, tercero, esProveedor, active, id_empresa) values (21, 'Servicios Técnicos Ltda', 1, 1, 1), (22, 'Montajes Norte', 1, 1, 1);
insert into seg_usuario (id, usuario, nombre, clave, id_rol, id_grupo, habilitado, id_cargo, id_tercero, fechaCreacion, active, id_empresa) values
  (3, 'proveedor', 'Contratista Montajes Norte', '555a9f1c4f2744ff8136e5ea15f49fdaec87dbc9f64f46445805f0872ce50254', 2, 2, 1, 1, 22, '2024-01-01 00:00:00', 1, 1);
insert into ter_contacto (id, id_tercero, id_usuario, active, id_empresa) values (21, 22, 3, 1, 1);
insert into doc_tipoDocumento (id, tipoDocumento, active, id_empresa) values (1, 'Orden de trabajo', 1, 1), (2, 'Cotización', 1, 1), (4, 'Requisición', 1, 1);
insert into cat_tipoCatalogo (id, tipoCatalogo, active, id_empresa) values (1, 'Equipos', 1, 1), (2, 'Repuestos', 1, 1), (3, 'Actividades', 1, 1), (4, 'Gastos', 1, 1);
insert into cat_subtipoCatalogo (id, subtipoCatalogo, id_tipoCatalogo, active, id_empresa) values
  (1, 'Compresores', 1, 1, 1), (2, 'Mantenimiento preventivo', 3, 1, 1), (3, 'Transporte', 4, 1, 1), (4, 'Filtros', 2, 1, 1);
insert into cat_catalogo (id, catalogo, codigoInventario, id_subtipoCatalogo, costo, manejaHorometro, active, id_empresa) values
  (21, 'Compresor 50 HP', 'EQ-50', 1, 0, 1, 1, 1), (22, 'Cambio de aceite', 'ACT-01', 2, 0, 0, 1, 1), (23, 'Revisión de filtros', 'ACT-02', 2, 0, 0, 1, 1),
  (24, 'Visita de servicio', 'SAMMVF', 2, 0, 0, 1, 1), (25, 'Transporte urbano', 'GAS-01', 3, 25000, 0, 1, 1), (26, 'Filtro de aire', 'REP-01', 4, 80000, 0, 1, 1);
insert into equ_equipo (id, equipo, [id_catalogo.equipo], id_tercero_servicio, id_estadoEquipo, horometroActual, ultimaLectura_fh, active, id_empresa) values
  (21, 'Compresor planta 1', 21, 21, 1, 1200, '2024-06-01 08:00:00', 1, 1);
insert into doc_documento (id, prefijo, documento_numero, descripcion, id_tercero_cliente, id_estadoTipodocumento, id_usuario_asignado, id_equipo, id_tercero_proveedor, fechaCreacion, active, id_empresa) values
  (21, 'OT', 1001, 'Mantenimiento preventivo del compresor de la planta 1', 1, 1, 2, 21, 21, '2024-06-01 00:00:00', 1, 1),
  (22, 'OT', 1002, 'Revisión de fugas (cerrada)', 1, 2, 2, 21, 21, '2024-05-01 00:00:00', 1, 1);
insert into [doc_documento.ot] (id, id_documento, active, id_empresa) values (21, 1, 1, 1), (22, 1, 1, 1);
insert into doc_itemDocumento (id, id_documento, itemDocumento, id_catalogo, cantidadEjecutado, cantidadPlaneado, esUrgente, active, id_empresa) values
  (1, 21, 'Cambio de aceite', 22, 0, 1, 0, 1, 1), (2, 21, 'Revisión de filtros', 23, 0, 1, 0, 1, 1), (3, 21, 'Filtro de aire', 26, 0, 2, 0, 1, 1);
insert into cat_pruebaCheckList (id, pruebaCheckList, active, id_empresa) values (1, 'Inspección de compresor', 1, 1);
insert into [cat_catalogo.equipo_pruebaCheckList] (id, [id_catalogo.equipo], id_pruebaCheckList, active, id_empresa) values (1, 21, 1, 1, 1);
insert into cat_atributo (id, atributo, id_tipoAtributo, id_seccionAtributo, active, id_empresa) values
  (1, 'Presión', 2, 1, 1, 1), (2, 'Estado de correas', 4, 1, 1, 1), (3, 'Observaciones', 1, 1, 1, 1);
insert into cat_pruebaCheckList_atributo (id, id_pruebaCheckList, id_atributo, pruebaCheckList_atributo, obligatorio, valorDefecto, orden, active, id_empresa) values
  (1, 1, 1, 'Presión de trabajo (psi)', 1, '', 1, 1, 1), (2, 1, 2, 'Estado de correas', 0, '', 2, 1, 1), (3, 1, 3, 'Observaciones', 0, 'Sin novedad', 3, 1, 1);
insert into equ_opcionAtributo (id, id_atributo, opcionAtributo, orden, active, id_empresa) values (1, 2, 'Bueno', 1, 1, 1), (2, 2, 'Regular', 2, 1, 1), (3, 2, 'Malo', 3, 1, 1);
insert into equ_variable (id, [id_catalogo.equipo], variable, active, id_empresa) values (1, 21, 'Temperatura (°C)', 1, 1), (2, 21, 'Presión de salida (psi)', 1, 1);
insert into equ_falla (id, falla, active, id_empresa) values (1, 'Fuga de aire', 1, 1), (2, 'Empaque dañado', 1, 1), (3, 'Pérdida de presión', 1, 1);
insert into equ_analisisFalla (id, [id_catalogo.equipo], id_falla, id_falla_causa, id_falla_efecto, active, id_empresa) values (1, 21, 1, 2, 0, 1, 1), (2, 21, 1, 0, 3, 1, 1);
insert into gen_config (id, config, modulo, valor, active, id_empresa) values
  (1, 'interfaceReporte', 'ots', '1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18', 1, 1), (2, 'rep_creacion', 'ots', '2,4', 1, 1),
  (3, 'cantidadRegistrosLista', 'ots', '50', 1, 1), (4, 'sugeridoReporteDinamico', 'ots', '2,4', 1, 1);
insert into ort_canalAtencion (id, canalAtencion, active, id_empresa) values (1, 'Presencial', 1, 1), (2, 'Telefónico', 1, 1);
insert into ort_evaluacion (id, evaluacion, active, id_empresa) values (1, 'Satisfacción del cliente', 1, 1);
insert into ort_pregunta (id, id_evaluacion, pregunta, orden, active, id_empresa) values (1, 1, '¿El técnico llegó a tiempo?', 1, 1, 1), (2, 1, '¿Quedó satisfecho con el servicio?', 2, 1, 1);
insert into ort_textoDefecto (id, seccion, titulo, texto, active, id_empresa) values
  (1, 'trabajos', 'Preventivo', 'Se realizó el mantenimiento preventivo según la rutina del equipo.', 1, 1),
  (2, 'compromisos', 'Volver', 'Se programará una nueva visita para terminar el trabajo.', 1, 1),
  (3, 'recomendaciones', 'Aceite', 'Revisar el nivel de aceite cada semana.', 1, 1);
insert into ort_programacion (id, [id_documento.ot], id_usuario, id_tipoProgramacion, desde_fh, hasta_fh, duracion, programacion, comentario, active, id_empresa) values
  (21, 21, 2, 3, strftime('%Y-%m-%d 08:00:00', 'now', 'localtime'), strftime('%Y-%m-%d 10:00:00', 'now', 'localtime'), 2, 'Mantenimiento OT-1001', '', 1, 1),
  (22, 0, 1, 3, strftime('%Y-%m-%d 14:00:00', 'now', 'localtime'), strftime('%Y-%m-%d 16:00:00', 'now', 'localtime'), 2, 'Visita comercial', 'Cliente nuevo', 1, 1);
