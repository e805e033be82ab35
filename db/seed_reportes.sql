insert into rep_reporte (id, reporte, rdl, tabla, detalle, active, id_empresa) values
  (1, 'Reporte técnico', 'formatos/reporteTecnico', 'ort_reporteTecnico', '', 1, 1),
  (2, 'Cotización', 'formatos/Cotizacion', 'doc_documento_cotizacion', 'doc_itemDocumento', 1, 1);
