-- Stand-in for SQL Server: sign-ins for trying the site (see README).
-- int_rol 1: staff; int_rol 2: customer portal (needs an active customer whose Dni is the cedula).
insert into Maestro_Seguridad.dbo.Maestro_Usuarios (int_cedula, str_nombre, str_clave, int_rol, bit_status, str_correo)
values (12345678, 'ADMINISTRADOR', 'admin123', 1, 1, 'admin@empresa.example');
insert into Maestro_Seguridad.dbo.Maestro_Usuarios (int_cedula, str_nombre, str_clave, int_rol, bit_status, str_correo)
values (87654321, 'CLIENTE PORTAL', 'cliente123', 2, 1, 'cliente@empresa.example');
