-- Menu entries for the program's pages (rdr of servicios/img_rdrmnu.aspx) and who sees them:
-- the administrator (role 1) all, the technician (role 2) those of service and help.
-- The document pages are tab functionalities (id_tipoFuncionalidad 3) named by their table.
insert into gui_funcionalidad (id, funcionalidad, id_funcionalidad, id_tipoFuncionalidad, nombreControl, esmenu, ruta, color, orden, active, id_empresa) values
  (1, 'Inicio', 0, 1, 'default', 1, '/default.aspx', '5c87b2', 1, 1, 1),
  (2, 'Auditoría', 0, 1, 'auditoria', 1, '/forms/general/auditoria.aspx', '5c87b2', 2, 1, 1),
  (3, 'Gastos', 0, 3, 'doc_documento_gasto', 1, '/forms/doc/doc_documento_gasto.aspx', '2e8b57', 3, 1, 1),
  (4, 'Cotizaciones', 0, 3, 'doc_documento_cotizacion', 1, '/forms/doc/doc_documento_cotizacion.aspx', '2e8b57', 4, 1, 1),
  (5, 'Reporte de servicio', 0, 1, 'reporte', 1, '/interfaces/servicio/reporte.aspx', 'cd853f', 5, 1, 1),
  (6, 'Firma', 0, 1, 'firma', 1, '/forms/general/firma.aspx', 'cd853f', 6, 1, 1),
  (7, 'Solicitudes (móvil)', 0, 1, 'sols', 1, '/mob/app/sols.aspx', '8b008b', 7, 1, 1),
  (8, 'Ayuda', 0, 1, 'ayuda', 1, '/ayuda/indice/ayuda.aspx', '808080', 8, 1, 1);
insert into seg_permiso (id_rol, id_funcionalidad, active, id_empresa) values
  (1, 1, 1, 1), (1, 2, 1, 1), (1, 3, 1, 1), (1, 4, 1, 1), (1, 5, 1, 1), (1, 6, 1, 1), (1, 7, 1, 1), (1, 8, 1, 1),
  (2, 1, 1, 1), (2, 5, 1, 1), (2, 6, 1, 1), (2, 7, 1, 1), (2, 8, 1, 1);
