-- The help tree: three top entries (their page under ayuda/<culture>/), topics and sub-topics (anchors).
insert into gui_ayuda (id, id_ayuda, ayuda, ayuda_codigo, fechaCreacion, id_usuario_creo, active, id_empresa) values
  (1, 0, 'documentos', 'documentos', '2024-01-01 00:00:00', 1, 1, 1),
  (2, 1, 'Crear un documento', 'doc_crear', '2024-01-01 00:00:00', 1, 1, 1),
  (3, 1, 'Anular un documento', 'doc_anular', '2024-01-01 00:00:00', 1, 1, 1),
  (4, 0, 'mantenimiento', 'mantenimiento', '2024-01-01 00:00:00', 1, 1, 1),
  (5, 4, 'Órdenes de trabajo', 'mto_ordenes', '2024-01-01 00:00:00', 1, 1, 1),
  (6, 5, 'Horómetro del equipo', 'mto_horometro', '2024-01-01 00:00:00', 1, 1, 1),
  (7, 0, 'seguridad', 'seguridad', '2024-01-01 00:00:00', 1, 1, 1),
  (8, 7, 'Auditoría', 'seg_auditoria', '2024-01-01 00:00:00', 1, 1, 1),
  (9, 8, 'Sesiones activas', 'seg_sesiones', '2024-01-01 00:00:00', 1, 1, 1),
  (10, 7, '¿Cómo cambio mi clave?', '', '2024-01-01 00:00:00', 1, 1, 1);
