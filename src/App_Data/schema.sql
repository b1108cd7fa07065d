-- Tables of the site (SQL Server). Maestro_Usuarios lives in the second database, Maestro_Seguridad.
create table Maestro_Seguridad.dbo.Maestro_Usuarios (
    id_usuario int identity(1,1) primary key,
    int_cedula int,
    str_nombre nvarchar(100),
    str_clave nvarchar(50),
    int_rol int,
    bit_status bit,
    str_correo nvarchar(100)
);

create table dbo.Fv_ServQv_Proveedor (
    id_proveedor int identity(1,1) primary key,
    str_nombreProv nvarchar(150),
    str_tipo nvarchar(1),
    str_rif nvarchar(20),
    str_nit nvarchar(20),
    str_direccion nvarchar(250),
    str_telefono_1 nvarchar(30),
    str_telefono_2 nvarchar(30),
    str_correo_1 nvarchar(100),
    str_contacto_1 nvarchar(100),
    str_reg nvarchar(100),
    dt_reg datetime,
    bit_status bit
);

create table dbo.Fv_ServQv_Cliente (
    id_cliente int identity(1,1) primary key,
    str_nombreCliente nvarchar(150),
    str_tipo nvarchar(1),
    str_rif nvarchar(20),
    str_nit nvarchar(20),
    str_dni nvarchar(20),
    str_direccion nvarchar(250),
    str_telefono_1 nvarchar(30),
    str_telefono_2 nvarchar(30),
    str_correo_1 nvarchar(100),
    str_observacion nvarchar(500),
    str_reg nvarchar(100),
    dt_reg datetime,
    bit_status bit,
    str_contacto_1 nvarchar(100)
);

create table dbo.Fv_ServQv_Servicios (
    id_servicio int identity(1,1) primary key,
    str_nombre nvarchar(150),
    str_descripcion nvarchar(500),
    id_proveedor int,
    int_cantidad int,
    dm_costo decimal(18,2),
    dm_precio decimal(18,2),
    bit_status bit,
    dt_fecReg datetime,
    str_reg nvarchar(100),
    str_observaciones nvarchar(500),
    dt_vigenciaDesde datetime,
    dt_vigenciaHasta datetime,
    int_restante int
);

create table dbo.Fv_ServQv_ServiciosxCliente (
    id int identity(1,1) primary key,
    id_servicio int,
    id_cliente int,
    int_cantidad int,
    dm_precioUnt decimal(18,2),
    dm_precioTotal decimal(18,2),
    str_serialVal nvarchar(20),
    str_observacion nvarchar(500),
    int_estatusServ int,
    bit_status bit,
    str_reg nvarchar(100),
    dt_fecReg datetime,
    int_restante int
);

create table dbo.Fv_ServQv_ControlServPax (
    id_control int identity(1,1) primary key,
    int_servicio int,
    str_serial_act nvarchar(20),
    str_nombrePax nvarchar(150),
    str_dniPax nvarchar(20),
    str_correoPax nvarchar(100),
    str_telefonoPax nvarchar(30),
    str_boleto nvarchar(50),
    dt_salidaPax datetime,
    dt_entradaPax datetime,
    str_observacion nvarchar(500),
    int_status int,
    str_reg nvarchar(100),
    dt_fecReg datetime
);
