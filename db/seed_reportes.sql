insert into rep_reporte (id, reporte, rdl, tabla, detalle, active, id_empresa) values
  (1, 'Reporte técnico', 'formatos/reporteTecnico', 'ort_reporteTecnico', '', 1, 1);
-- Items of quotation 201, the rows of its report.
insert into doc_itemDocumento (id_documento, itemDocumento, cantidadEjecutado, cantidadPlaneado, esUrgente, active, id_empresa) values
  (201, 'Repuesto de compresor', 0, 2, 0, 1, 1),
  (201, 'Mano de obra', 0, 6, 0, 1, 1);
