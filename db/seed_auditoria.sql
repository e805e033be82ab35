-- Audited tables (the last six are those the program's pages write); two more users (passwords
-- supervisor / supervisor, auxiliar / auxiliar; the second deactivated), an edited role and two
-- sessions (one open, one closed) for the audit page.
insert into gen_auditoria (id, tabla, campoPrincipal, fechaCreacion, active, id_empresa) values
  (1, 'seg_usuario', 'nombre', '2024-01-01 00:00:00', 1, 1),
  (2, 'seg_rol', 'rol', '2024-01-01 00:00:00', 1, 1),
  (3, 'gen_empresa', 'empresa', '2024-01-01 00:00:00', 1, 1),
  (4, 'seg_preferencia', 'preferencia', '2024-01-01 00:00:00', 1, 1),
  (5, 'gui_ayuda', 'ayuda', '2024-01-01 00:00:00', 1, 1),
  (6, 'doc_documento', 'documento', '2024-01-01 00:00:00', 1, 1),
  (7, 'equ_equipo', 'equipo', '2024-01-01 00:00:00', 1, 1),
  (8, 'equ_trazabilidad', 'horometro', '2024-01-01 00:00:00', 1, 1),
  (9, 'equ_cicloHorometro', 'cicloHorometro', '2024-01-01 00:00:00', 1, 1),
  (10, 'ort_reporteTecnico', 'trabajos', '2024-01-01 00:00:00', 1, 1),
  (11, 'gen_firma', 'tabla', '2024-01-01 00:00:00', 1, 1);
insert into seg_usuario (id, usuario, nombre, clave, id_rol, id_grupo, fechaCreacion, id_usuario_creo, fechaModificacion, id_usuario_modifico, active, id_empresa) values
  (21, 'supervisor', 'Supervisor de planta', '0834c2d60725ac5902257b3b78dd161ad26d1c0290dbf1e47cc14add5b8c8142', 2, 1, '2026-03-02 08:15:00', 1, '2026-04-10 11:30:00', 1, 1, 1),
  (22, 'auxiliar', 'Auxiliar de bodega', 'c9cb8ec45a130d8901d9879a49944b07b6dbefc916c5620003637645c7e6cf7c', 2, 1, '2026-03-05 09:00:00', 1, '2026-05-20 16:45:00', 2, 0, 1);
update seg_rol set fechaCreacion = '2024-01-01 00:00:00', id_usuario_creo = 1, fechaModificacion = '2026-02-01 10:00:00', id_usuario_modifico = 1 where id = 2;
insert into seg_sesion (id, sesion, id_usuario, inicio_fh, fechaCreacion, id_usuario_creo, active, id_empresa) values
  (21, 'sesionsupervisor0000000001', 21, '2026-06-01 07:00:00', '2026-06-01 07:00:00', 21, 1, 1),
  (22, 'sesionauxiliar00000000002', 22, '2026-05-20 08:00:00', '2026-05-20 08:00:00', 22, 0, 1);
