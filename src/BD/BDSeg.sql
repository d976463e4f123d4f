-- BDSeg.sql : crea la base de seguridad BDSeg.
-- Tablas: SegAnos (anos habilitados) SegOpciones (opciones por usuario)
--   SegUsuarios (usuarios: SegUsuarios_Cve char(4) SegUsuarios_Nom SegUsuarios_Psw)
--   SegBitacora (bitacora: SegBitacora_Con identidad SegBitacora_Usr SegBitacora_Nom SegBitacora_Tip
--   SegBitacora_Act SegBitacora_Fec SegBitacora_Pc)
-- Renglones: SegAnos 12. Sin usuarios ni contrasenas.
-- sp_password es el procedimiento del sistema de SQL Server; no se crea aqui.

-- anos habilitados por sistema (Leer_VectorAnos lee la columna 1)
CREATE TABLE SegAnos (
    SegAnos_Clave char(2) NOT NULL,                          -- 0 sistema (modSistema 12)
    SegAnos_Vec varchar(100) NULL,                           -- 1 posicion N en 1 habilita el ano 2000 + N
    CONSTRAINT PK_SegAnos PRIMARY KEY (SegAnos_Clave)
)
GO

-- opciones autorizadas por usuario (Leer_Opciones lee las columnas 1 y 2)
CREATE TABLE SegOpciones (
    SegOpciones_ClaveUsuarioSistema char(4) NOT NULL,        -- 0 clave del usuario
    SegOpciones_Nom varchar(60) NULL,                        -- 1 nombre del usuario
    SegOpciones_Vec varchar(100) NULL,                       -- 2 vector de opciones del menu
    CONSTRAINT PK_SegOpciones PRIMARY KEY (SegOpciones_ClaveUsuarioSistema)
)
GO

-- usuarios para frmCom_Acceso
CREATE TABLE SegUsuarios (
    SegUsuarios_Cve char(4) NOT NULL,                        -- 0 clave del usuario (modClaveUsuarioAcceso)
    SegUsuarios_Nom varchar(60) NULL,                        -- 1 nombre (modNombreUsuarioAcceso)
    SegUsuarios_Psw varchar(20) NULL,                        -- 2 contrasena
    CONSTRAINT PK_SegUsuarios PRIMARY KEY (SegUsuarios_Cve)
)
GO

-- bitacora de seguridad (claseRegistraSeguridad.Registra_Seguridad)
CREATE TABLE SegBitacora (
    SegBitacora_Con int IDENTITY(1, 1) NOT NULL,             -- 0 consecutivo
    SegBitacora_Usr char(4) NULL,                            -- 1 clave del usuario (modClaveUsuarioAcceso)
    SegBitacora_Nom varchar(60) NULL,                        -- 2 nombre del usuario
    SegBitacora_Tip char(1) NULL,                            -- 3 A alta B baja M modificacion R reporte P proceso
    SegBitacora_Act varchar(200) NULL,                       -- 4 actividad
    SegBitacora_Fec datetime NULL,                           -- 5 fecha y hora
    SegBitacora_Pc varchar(100) NULL,                        -- 6 nombre de la maquina
    CONSTRAINT PK_SegBitacora PRIMARY KEY (SegBitacora_Con)
)
GO

-- renglones iniciales: el vector de anos del sistema 12 (Compras) sin anos habilitados
INSERT INTO SegAnos (SegAnos_Clave, SegAnos_Vec) VALUES ('12', '0000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000')
GO

