-- Pop-ups and tab of the obtetor controls. First the columns they add to the tables of the
-- other areas and the views they read.
alter table cat_tipoCatalogo add column afectaInventario bit default 0;
alter table doc_documento add column fecha_fh datetime;
alter table equ_equipo add column equipo_serial varchar(200) collate nocase;
alter table equ_equipo add column id_sucursal int;
alter table ort_reporteTecnico add column numero varchar(50) collate nocase;
drop view view_cat_subtipoCatalogo;
create view view_cat_subtipoCatalogo as select t.*, c.afectaInventario as cat_tipocatalogo_afectaInventario
  from cat_subtipoCatalogo t left join cat_tipoCatalogo c on c.id = t.id_tipoCatalogo;
create view view_cat_catalogo_bodega as select t.*, c.id_subtipoCatalogo as cat_catalogo_id_subtipocatalogo, b.bodega as gen_bodega_bodega
  from cat_catalogo_bodega t left join cat_catalogo c on c.id = t.id_catalogo left join gen_bodega b on b.id = t.id_bodega;
create view view_doc_documento_catalogo_tempario as select t.*, c.catalogo as [cat_catalogo.tempario_catalogo.tempario]
  from [doc_documento_catalogo.tempario] t left join cat_catalogo c on c.id = t.[id_catalogo.tempario];
create view view_equ_trazabilidad as select t.*, c.Nciclo as equ_cicloHorometro_Nciclo, e.equipo as equ_equipo_equipo
  from equ_trazabilidad t left join equ_cicloHorometro c on c.id = t.id_cicloHorometro left join equ_equipo e on e.id = t.id_equipo
  where t.active = 1;

-- Then the rows. Inventory: quotation 203 (seed_documentos) gets an item whose catalogue has stock
-- in two warehouses and one whose catalogue has none (id_bodega 0), and three temparios, one
-- inactive; its page's toolbar the two commands.
insert into cat_tipoCatalogo (id, tipoCatalogo, afectaInventario, active, id_empresa) values (8, 'Insumos', 1, 1, 1), (9, 'Temparios', 0, 1, 1);
insert into cat_subtipoCatalogo (id, subtipoCatalogo, id_tipoCatalogo, active, id_empresa) values (8, 'Lubricantes', 8, 1, 1), (9, 'Tiempos de taller', 9, 1, 1);
insert into cat_catalogo (id, catalogo, codigoInventario, id_subtipoCatalogo, costo, manejaHorometro, active, id_empresa) values
  (801, 'Motor diésel 100 HP', 'EQ-100', 1, 0, 1, 1, 1), (802, 'Bomba manual', 'EQ-BM', 1, 0, 0, 1, 1),
  (803, 'Aceite 15W40 (galón)', 'INS-01', 8, 60000, 0, 1, 1), (804, 'Grasa de litio (kg)', 'INS-02', 8, 30000, 0, 1, 1),
  (805, 'Cambio de aceite (0,5 h)', 'TMP-01', 9, 0, 0, 1, 1), (806, 'Alineación (1,5 h)', 'TMP-02', 9, 0, 0, 1, 1), (807, 'Balanceo (1 h)', 'TMP-03', 9, 0, 0, 1, 1);
insert into gen_bodega (id, bodega, active, id_empresa) values (1, 'Bodega principal', 1, 1), (2, 'Bodega de obra', 1, 1);
insert into cat_catalogo_bodega (id, id_catalogo, id_bodega, existencia, disponible, reservado, enOrdenes, active, id_empresa) values
  (801, 803, 1, 40, 40, 0, 0, 1, 1), (802, 804, 0, 0, 0, 0, 0, 1, 1), (803, 803, 2, 15, 15, 0, 0, 1, 1);
insert into doc_itemDocumento (id, id_documento, itemDocumento, id_catalogo, cantidadEjecutado, cantidadPlaneado, esUrgente, active, id_empresa) values
  (801, 203, 'Aceite 15W40', 803, 0, 10, 0, 1, 1), (802, 203, 'Grasa de litio', 804, 0, 4, 0, 1, 1);
insert into [doc_documento_catalogo.tempario] (id, id_documento, [id_catalogo.tempario], active, id_empresa) values
  (801, 203, 805, 1, 1), (802, 203, 806, 1, 1), (803, 203, 807, 0, 1);
insert into gui_funcionalidad (id, funcionalidad, nombreControl, nombreComando, id_funcionalidad, id_tipoFuncionalidad, esmenu, ruta, color, orden, active, id_empresa) values
  (801, 'Calcular inventario', 'pop_calcularInventario', 'calcularInventario', 4, 2, 0, null, null, 4, 1, 1),
  (802, 'Asignar temparios', 'pop_asignaTempario', 'asignaTempario', 4, 2, 0, null, null, 5, 1, 1);

-- Equipment: 801 (with hour meter, reading 500) and 802 (without) are those of work orders 801 and
-- 802; 803 has readings in two cycles (one from a technical report, one from an event); 804 (with
-- a document, a cycle and a reading) and 805 are duplicates to merge. On the traces the administrator may
-- do everything, the technician only add.
insert into equ_estadoEquipo (id, estadoEquipo, active, id_empresa) values (1, 'Operativo', 1, 1), (2, 'En reparación', 1, 1);
insert into equ_equipo (id, equipo, equipo_serial, [id_catalogo.equipo], id_sucursal, id_estadoEquipo, horometroActual, ultimaLectura_fh, active, id_empresa) values
  (801, 'Motor generador G-1', 'Motor generador G-1 (S/N MG-881)', 801, 1, 1, 500, '2024-05-01 08:00:00', 1, 1),
  (802, 'Bomba B-7', 'Bomba B-7 (S/N B7-12)', 802, 1, 1, 0, null, 1, 1),
  (803, 'Planta eléctrica P-2', 'Planta eléctrica P-2 (S/N PE-2)', 801, 1, 1, 2120, '2024-06-20 08:00:00', 1, 1),
  (804, 'Planta P-2 (duplicada)', 'Planta P-2', 801, 1, 1, 90, '2024-01-10 08:00:00', 1, 1),
  (805, 'Bomba B-7 (catálogo repetido)', 'Bomba B-7', 802, 1, 1, 0, null, 1, 1);
insert into doc_documento (id, prefijo, documento_numero, descripcion, id_equipo, fecha_fh, fechaCreacion, active, id_empresa) values
  (801, 'OT', 1801, 'Montaje del motor en la planta', 801, '2024-06-10 08:00:00', '2024-06-10 08:00:00', 1, 1),
  (802, 'OT', 1802, 'Montaje de la bomba', 802, '2024-06-11 08:00:00', '2024-06-11 08:00:00', 1, 1),
  (803, 'OT', 1803, 'Revisión de la planta duplicada', 804, '2024-01-10 08:00:00', '2024-01-10 08:00:00', 1, 1);
insert into [doc_documento.ot] (id, active, id_empresa) values (801, 1, 1), (802, 1, 1), (803, 1, 1);
insert into ort_reporteTecnico (id, trabajos, numero, active, id_empresa) values (801, 'Cambio de filtros de la planta', 'RT-801', 1, 1);
insert into dis_evento (id, evento, fechaHoraInicio_ff, id_equipo, active, id_empresa) values (801, 'Inspección mensual', '2024-06-15 02:30:00', 803, 1, 1);
insert into gen_config (id, config, modulo, valor, active, id_empresa) values (801, 'cerca_inicio_dia_evento_ots', 'ots', '06:00', 1, 1);
insert into equ_cicloHorometro (id, id_equipo, Nciclo, cicloHorometro, active, id_empresa) values
  (801, 803, 1, 'Ciclo 1 (hasta overhaul)', 1, 1), (802, 803, 2, 'Ciclo 2', 1, 1), (803, 804, 1, 'Ciclo 1 (duplicada)', 1, 1);
insert into equ_trazabilidad (id, id_equipo, id_tipoTrazabilidad, fecha_ff, horometro, id_cicloHorometro, id_reportetecnico, id_evento, id_estadoEquipo, active, id_empresa) values
  (801, 803, 2, '2023-01-10 08:00:00', 1000, 801, null, null, null, 1, 1), (802, 803, 2, '2023-03-10 08:00:00', 1500, 801, null, null, null, 1, 1),
  (803, 803, 2, '2023-05-10 08:00:00', 2000, 801, null, null, null, 1, 1), (804, 803, 1, '2023-07-10 08:00:00', 2500, 801, 801, null, 1, 1, 1),
  (805, 803, 2, '2023-09-10 08:00:00', 3000, 801, null, null, null, 1, 1), (806, 803, 2, '2023-11-10 08:00:00', 3500, 801, null, null, null, 1, 1),
  (807, 803, 2, '2024-01-10 08:00:00', 100, 802, null, null, null, 1, 1), (808, 803, 2, '2024-02-10 08:00:00', 400, 802, null, null, null, 1, 1),
  (809, 803, 2, '2024-03-10 08:00:00', 800, 802, null, null, null, 1, 1), (810, 803, 2, '2024-04-10 08:00:00', 1200, 802, null, null, null, 1, 1),
  (811, 803, 2, '2024-05-10 08:00:00', 1700, 802, null, null, null, 1, 1), (812, 803, 2, '2024-06-15 02:30:00', 2120, 802, null, 801, null, 1, 1),
  (813, 804, 2, '2024-01-10 08:00:00', 90, 803, null, null, null, 1, 1);
insert into seg_permiso (id_rol, formulario, permiso, active, id_empresa) values
  (1, 'equ_trazabilidad', 'crear', 1, 1), (1, 'equ_trazabilidad', 'editar', 1, 1), (1, 'equ_trazabilidad', 'eliminar', 1, 1), (2, 'equ_trazabilidad', 'crear', 1, 1);
