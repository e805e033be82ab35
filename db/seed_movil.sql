-- Rows for the mobile pages: clients (the technician is an active contact of the first only),
-- requests open and closed, work orders scheduled to the technician, and a technical report with
-- the times of two technicians (the administrator and the technician).
insert into ter_tercero (id, tercero, active, id_empresa) values (1, 'Industrias del Valle S.A.', 1, 1), (2, 'Hotel Las Palmas', 1, 1), (3, 'Clínica del Norte', 1, 1);
insert into ter_contacto (id, id_tercero, id_usuario, active, id_empresa) values (1, 1, 2, 1, 1), (2, 2, 2, 0, 1);
insert into equ_equipo (id, equipo, active, id_empresa) values (1, 'Compresor CP-01', 1, 1), (2, 'Chiller CH-02', 1, 1), (3, 'Planta eléctrica PE-03', 1, 1);
insert into doc_estadoTipodocumento (id, estadotipodocumento, codigo, active, id_empresa) values (1, 'Abierto', 'ABI', 1, 1), (2, 'Cerrado', 'CER', 1, 1), (3, 'Cancelado', 'CAN', 1, 1);
insert into doc_documento (id, prefijo, documento_numero, id_tercero_cliente, id_equipo, id_estadoTipodocumento, fechaModificacion, active, id_empresa) values
  (1, 'SOL', 501, 1, 1, 1, '2026-01-05 10:00:00', 1, 1),
  (2, 'SOL', 502, 2, 2, 1, '2026-01-06 10:00:00', 1, 1),
  (3, 'SOL', 503, 1, 1, 2, '2026-01-07 10:00:00', 1, 1),
  (4, 'SOL', 504, 1, 1, 1, '2026-01-08 10:00:00', 1, 1),
  (5, 'SOL', 505, 3, 3, 1, '2026-01-09 10:00:00', 1, 1),
  (6, 'SOL', 506, 1, 1, 3, '2026-01-10 10:00:00', 1, 1),
  (11, 'OT', 701, 1, 1, 1, '2026-01-05 11:00:00', 1, 1),
  (12, 'OT', 702, 2, 2, 1, '2026-01-06 11:00:00', 1, 1),
  (13, 'OT', 703, 1, 1, 2, '2026-01-07 11:00:00', 1, 1);
insert into [doc_documento.solicitud] (id, active, id_empresa) values (1, 1, 1), (2, 1, 1), (3, 1, 1), (4, 1, 1), (5, 1, 1), (6, 1, 1);
insert into [doc_documento.ot] (id, id_documento, active, id_empresa) values (11, 1, 1, 1), (12, 2, 1, 1), (13, 3, 1, 1);
insert into cat_catalogo (id, catalogo, duracionestimada, active, id_empresa) values (1, 'Revisión general', 1.5, 1, 1), (2, 'Cambio de filtros', 1, 1, 1);
insert into ort_reporteTecnico (id, trabajos, active, id_empresa) values (1, 'Mantenimiento preventivo del chiller', 1, 1);
insert into ort_programacion (id, [id_documento.ot], id_reporteTecnico, [id_catalogo.actividad], id_usuario, id_tipoProgramacion, desde_fh, duracion, active, id_empresa) values
  (1, 11, null, 1, 2, 3, '2026-01-05 14:00:00', 2, 1, 1),
  (2, 13, null, 1, 2, 3, '2026-01-07 14:00:00', 2, 1, 1),
  (3, 12, 1, 1, 1, 6, '2026-01-12 08:00:00', 1.5, 1, 1),
  (4, 12, 1, 2, 1, 6, '2026-01-12 09:30:00', 1, 1, 1),
  (5, 12, 1, 1, 2, 6, '2026-01-12 08:00:00', 1.5, 1, 1),
  (6, 12, 1, 2, 2, 6, '2026-01-12 09:30:00', 1, 1, 1);
insert into seg_permiso (id_rol, formulario, permiso, active, id_empresa) values (2, 'ort_reporteTecnico', 'firmar', 1, 1);
