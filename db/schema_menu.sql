-- The menu: functionalities of the program (gui_funcionalidad; esmenu=1 with a ruta: an entry of
-- controles/general/menuFinal.ascx) and which role may use each (seg_permiso); seg_permiso also
-- says what each role may do on each form (permiso: a toolbar action such as firmar).
create table gui_funcionalidad (id integer primary key, funcionalidad varchar(100) collate nocase, id_funcionalidad int,
  id_tipoFuncionalidad int, nombreControl varchar(100) collate nocase, nombreComando varchar(100) collate nocase,
  esmenu bit, ruta varchar(300) collate nocase, color varchar(10) collate nocase, orden int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_gui_funcionalidad as select t.* from gui_funcionalidad t;

create table seg_permiso (id integer primary key, id_rol int, id_funcionalidad int,
  formulario varchar(100) collate nocase, permiso varchar(50) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
