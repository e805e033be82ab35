-- The audited tables (samm_logica.tablas / Auditoria): each table's name and its main column.
create table gen_auditoria (id integer primary key, tabla varchar(100) collate nocase, campoPrincipal varchar(100) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
