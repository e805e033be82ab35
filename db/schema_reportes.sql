-- Reports (rep_reporte: title, format path, the table of the record's data and of its rows) and
-- the signatures stored for a record and a report (gen_firma).
create table rep_reporte (id integer primary key, reporte varchar(100) collate nocase, rdl varchar(200) collate nocase,
  tabla varchar(100) collate nocase, detalle varchar(100) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table gen_firma (id integer primary key, tabla varchar(100) collate nocase, id_registro int, id_reporte int, firma text,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
-- The technical report's data, as the report of format formatos/reporteTecnico shows it.
create view view_ort_reporteTecnico as select t.* from ort_reporteTecnico t;
