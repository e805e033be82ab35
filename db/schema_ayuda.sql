-- The help index (ayuda/indice/ayuda.aspx): id_ayuda is the parent entry (0 at the top), ayuda the
-- text or its res_ayuda key, ayuda_codigo the page (top entries) or anchor of the entry's help.
create table gui_ayuda (id integer primary key, id_ayuda int, ayuda varchar(500) collate nocase, ayuda_codigo varchar(100) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_gui_ayuda as select t.* from gui_ayuda t;
