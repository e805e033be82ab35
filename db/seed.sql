-- Seed data: one company, an administrator (role 1) and a technician (role 2).
-- Passwords are kept as the hex SHA-256 of the text: admin / admin, tecnico / tecnico.
insert into gen_empresa (id, empresa, fechaCreacion, active, id_empresa) values (1, 'Empresa de mantenimiento', '2024-01-01 00:00:00', 1, 1);
insert into seg_rol (id, rol, active, id_empresa) values (1, 'Administrador', 1, 1), (2, 'Técnico', 1, 1);
insert into seg_usuario (id, usuario, nombre, clave, id_rol, id_grupo, fechaCreacion, active, id_empresa) values
  (1, 'admin', 'Administrador del sistema', '8c6976e5b5410415bde908bd4dee15dfb167a9c873fc4bb8a81f6f2ab448a918', 1, 1, '2024-01-01 00:00:00', 1, 1),
  (2, 'tecnico', 'Técnico de servicio', '0e949b5f9de9cfa8437d0beeca8d8c96a6b578caa889fd6659e85b7dff22e59b', 2, 1, '2024-01-01 00:00:00', 1, 1);
