-- Schema of the database, in the plainest form the program's SQL needs (run by start.sh).
-- Every table has the audit columns the data layer keeps on each write:
-- fechaCreacion, id_usuario_creo, fechaModificacion, id_usuario_modifico, active, and id_empresa.
-- Each view_<tabla> adds the <tabla referida>_<columna> columns that the code selects.

create table gen_empresa (id integer primary key, empresa varchar(100) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table seg_rol (id integer primary key, rol varchar(100) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);

create table seg_usuario (id integer primary key, usuario varchar(50) collate nocase, nombre varchar(100) collate nocase,
  clave varchar(64), id_rol int, id_grupo int,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_seg_usuario as select t.*, seg_rol.rol as seg_rol_rol from seg_usuario t left join seg_rol on seg_rol.id = t.id_rol;

create table seg_sesion (id integer primary key, sesion varchar(100) collate nocase, id_usuario int, inicio_fh datetime,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_seg_sesion as select t.*, seg_usuario.usuario as seg_usuario_usuario, seg_usuario.nombre as seg_usuario_nombre
  from seg_sesion t left join seg_usuario on seg_usuario.id = t.id_usuario;

create table seg_preferencia (id integer primary key, id_usuario int, preferencia varchar(100) collate nocase, valor varchar(1000) collate nocase,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
