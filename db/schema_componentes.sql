-- Pop-ups and tab of the obtetor controls: warehouses and the stock of each catalogue in them
-- (id_bodega 0: none), the temparios of a document, the traces of an equipment (hour-meter readings
-- with their cycle and origin), its cycles, states and events. The columns they add to the tables
-- of the other areas and their views are at the top of seed_componentes.sql (those tables are made
-- by schema files that run after this one).
create table gen_bodega (id integer primary key, bodega varchar(100) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table cat_catalogo_bodega (id integer primary key, id_catalogo int, id_bodega int, existencia float, disponible float, reservado float, enOrdenes float,
  fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table [doc_documento_catalogo.tempario] (id integer primary key, id_documento int, [id_catalogo.tempario] int, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table equ_cicloHorometro (id integer primary key, id_equipo int, Nciclo int, cicloHorometro varchar(100) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create view view_equ_cicloHorometro as select t.* from equ_cicloHorometro t;
create table equ_estadoEquipo (id integer primary key, estadoEquipo varchar(100) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
create table dis_evento (id integer primary key, evento varchar(200) collate nocase, fechaHoraInicio_ff datetime, id_equipo int, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
-- id_tipoTrazabilidad: enu_tipoTraza (0: mounting of a component).
create table equ_trazabilidad (id integer primary key, id_equipo int, id_tipoTrazabilidad int default 0, fecha_ff datetime, horometro float, esSoporte bit default 0,
  id_sucursal int, id_tercero int, id_cicloHorometro int, id_documento int, [id_documento.alquiler] int, id_prestamo int, id_reportetecnico int, id_evento int,
  id_estadoEquipo int, observacion varchar(1000) collate nocase, fechaCreacion datetime, id_usuario_creo int, fechaModificacion datetime, id_usuario_modifico int, active bit default 1, id_empresa int);
