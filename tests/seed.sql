-- For the tests: a customer-portal user whose cedula no customer has as Dni.
insert into Maestro_Seguridad.dbo.Maestro_Usuarios (int_cedula, str_nombre, str_clave, int_rol, bit_status, str_correo)
values (11223344, 'PORTAL SIN CLIENTE', 'sincliente', 2, 1, 'sincliente@empresa.example');
