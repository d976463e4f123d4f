-- BDCnt.sql : crea la base de contabilidad (catalogo BDCnt_<licencia>_<ano>).
-- Tablas: CntPrm CntCat CntTipPol CntVersion CntPol CntCdx
-- Vistas: vwPol vwPolCdx
-- Procedimientos: sp_NomMayor sp_NomSub sp_NomSubSub sp_NomSubSubSub sp_Folio01Cnt .. sp_Folio12Cnt FolioCnt
-- Renglones: CntPrm 0001 y CntVersion (vectores en ceros).

-- parametros de contabilidad - se lee por posicion (ord 2)
CREATE TABLE CntPrm (
    CntPrm_Cve char(4) NOT NULL,                             -- 0 0001
    CntPrm_Rsv001 varchar(100) NULL,                         -- 1 reservado
    CntPrm_VecAud varchar(100) NULL,                         -- 2 vector de auditoria: posicion = mes
    CONSTRAINT PK_CntPrm PRIMARY KEY (CntPrm_Cve)
)
GO

-- catalogo de cuentas - se lee por posicion (ord 1 y 14)
CREATE TABLE CntCat (
    CntCat_Clave char(19) NOT NULL,                          -- 0 dddd dddd dddd dddd (largo 4 9 14 19)
    CntCat_Nom varchar(100) NULL,                            -- 1 nombre
    CntCat_Rsv002 varchar(100) NULL,                         -- 2 reservado
    CntCat_Rsv003 varchar(100) NULL,                         -- 3 reservado
    CntCat_Rsv004 varchar(100) NULL,                         -- 4 reservado
    CntCat_Rsv005 varchar(100) NULL,                         -- 5 reservado
    CntCat_Rsv006 varchar(100) NULL,                         -- 6 reservado
    CntCat_Rsv007 varchar(100) NULL,                         -- 7 reservado
    CntCat_Rsv008 varchar(100) NULL,                         -- 8 reservado
    CntCat_Rsv009 varchar(100) NULL,                         -- 9 reservado
    CntCat_Rsv010 varchar(100) NULL,                         -- 10 reservado
    CntCat_Rsv011 varchar(100) NULL,                         -- 11 reservado
    CntCat_Rsv012 varchar(100) NULL,                         -- 12 reservado
    CntCat_Rsv013 varchar(100) NULL,                         -- 13 reservado
    CntCat_ReqUuid char(1) NULL,                             -- 14 S requiere uuid
    CONSTRAINT PK_CntCat PRIMARY KEY (CntCat_Clave)
)
GO

-- tipos de poliza - se lee por posicion (ord 1)
CREATE TABLE CntTipPol (
    CntTipPol_Clave char(2) NOT NULL,                        -- 0
    CntTipPol_Des varchar(60) NULL,                          -- 1 descripcion
    CONSTRAINT PK_CntTipPol PRIMARY KEY (CntTipPol_Clave)
)
GO

-- version de la base de contabilidad (un renglon)
CREATE TABLE CntVersion (
    CntVersion_Vec varchar(100) NULL                         -- 0 vector de version
)
GO

-- polizas (encabezado) - INSERT posicional de 17 valores
CREATE TABLE CntPol (
    CntPol_Clave char(10) NOT NULL,                          -- 0 tipo(2) + mes(2) + folio(6)
    CntPol_Tip char(2) NULL,                                 -- 1 tipo de poliza
    CntPol_Mes char(2) NULL,                                 -- 2 mes
    CntPol_Fol char(6) NULL,                                 -- 3 folio
    CntPol_Fec datetime NULL,                                -- 4 fecha
    CntPol_Ori char(3) NULL,                                 -- 5 origen COM
    CntPol_Rsv006 varchar(100) NULL,                         -- 6 reservado
    CntPol_Rsv007 varchar(100) NULL,                         -- 7 reservado
    CntPol_Rsv008 varchar(100) NULL,                         -- 8 reservado
    CntPol_Rsv009 varchar(100) NULL,                         -- 9 reservado
    CntPol_Rsv010 varchar(100) NULL,                         -- 10 reservado
    CntPol_Rsv011 varchar(100) NULL,                         -- 11 reservado
    CntPol_Uuid char(36) NULL,                               -- 12 folio fiscal
    CntPol_DescPol varchar(100) NULL,                        -- 13 descripcion
    CntPol_Tca decimal(18, 5) NULL,                          -- 14 tipo de cambio
    CntPol_Rsv015 varchar(100) NULL,                         -- 15 reservado
    CntPol_NalExt char(1) NULL,                              -- 16 N nacional E extranjero
    CONSTRAINT PK_CntPol PRIMARY KEY (CntPol_Clave)
)
GO

-- movimientos de poliza - CntCdx_Clave se lee por posicion (ord 1)
CREATE TABLE CntCdx (
    CntCdx_Con int IDENTITY(1, 1) NOT NULL,                  -- 0 consecutivo
    CntCdx_Clave char(10) NULL,                              -- 1 poliza CntPol_Clave
    CntCdx_Cta char(19) NULL,                                -- 2 cuenta
    CntCdx_Nom char(100) NULL,                               -- 3 nombre de la cuenta
    CntCdx_Des char(150) NULL,                               -- 4 concepto
    CntCdx_Ref char(8) NULL,                                 -- 5 referencia
    CntCdx_Deb decimal(18, 2) NULL,                          -- 6 debe
    CntCdx_Hab decimal(18, 2) NULL,                          -- 7 haber
    CntCdx_Uuid char(36) NULL,                               -- 8 folio fiscal
    CntCdx_Rfc char(20) NULL,                                -- 9 rfc
    CntCdx_Tc decimal(18, 5) NULL,                           -- 10 tipo de cambio
    CONSTRAINT PK_CntCdx PRIMARY KEY (CntCdx_Con)
)
GO

-- polizas (existencia)
CREATE VIEW vwPol AS SELECT CntPol.CntPol_Clave AS aCve, CntPol.CntPol_Tip AS aTip, CntPol.CntPol_Mes AS aMes, CntPol.CntPol_Fol AS aFol, CntPol.CntPol_Fec AS aFec, CntPol.CntPol_Ori AS aOri, CntPol.CntPol_Uuid AS aUuid, CntPol.CntPol_DescPol AS aDes, CntPol.CntPol_Tca AS aTca FROM CntPol
GO

-- movimientos de una poliza para el grid de frmCom_ManModCom (se regraban en CntCdx por aCon)
CREATE VIEW vwPolCdx AS SELECT CntCdx.CntCdx_Clave AS aCve, CntCdx.CntCdx_Con AS aCon, CntCdx.CntCdx_Cta AS aCta, CntCdx.CntCdx_Nom AS aNom, CntCdx.CntCdx_Des AS aDes, CntCdx.CntCdx_Ref AS aRef, CntCdx.CntCdx_Deb AS aDeb, CntCdx.CntCdx_Hab AS aHab, CntCdx.CntCdx_Uuid AS aUuidCdx, CntCdx.CntCdx_Rfc AS aRfcCdx, CntCdx.CntCdx_Tc AS aTcCdx FROM CntCdx
GO

-- nombre de la cuenta (ExecuteScalar; sin renglon = no existe): mayor 4 / sub 9 / subsub 14 / subsubsub 19
CREATE PROCEDURE sp_NomMayor @Cta as varchar(4) AS
SELECT CntCat.CntCat_Nom FROM CntCat WHERE CntCat.CntCat_Clave = @Cta
GO

CREATE PROCEDURE sp_NomSub @Cta as varchar(9) AS
SELECT CntCat.CntCat_Nom FROM CntCat WHERE CntCat.CntCat_Clave = @Cta
GO

CREATE PROCEDURE sp_NomSubSub @Cta as varchar(14) AS
SELECT CntCat.CntCat_Nom FROM CntCat WHERE CntCat.CntCat_Clave = @Cta
GO

CREATE PROCEDURE sp_NomSubSubSub @Cta as varchar(19) AS
SELECT CntCat.CntCat_Nom FROM CntCat WHERE CntCat.CntCat_Clave = @Cta
GO

-- siguiente folio de poliza del tipo @Tip en el mes NN: el mayor folio de las claves tipo+mes en CntPol mas 1
-- (el llamador inserta la poliza en seguida; asi no hace falta una tabla de contadores)
CREATE PROCEDURE sp_Folio01Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '01'
GO

CREATE PROCEDURE sp_Folio02Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '02'
GO

CREATE PROCEDURE sp_Folio03Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '03'
GO

CREATE PROCEDURE sp_Folio04Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '04'
GO

CREATE PROCEDURE sp_Folio05Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '05'
GO

CREATE PROCEDURE sp_Folio06Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '06'
GO

CREATE PROCEDURE sp_Folio07Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '07'
GO

CREATE PROCEDURE sp_Folio08Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '08'
GO

CREATE PROCEDURE sp_Folio09Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '09'
GO

CREATE PROCEDURE sp_Folio10Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '10'
GO

CREATE PROCEDURE sp_Folio11Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '11'
GO

CREATE PROCEDURE sp_Folio12Cnt @Tip as varchar(2) AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = '12'
GO

-- igual para cualquier mes @Mes
CREATE PROCEDURE FolioCnt @Tip as varchar(2) = NULL, @Mes as varchar(2) = NULL AS
SELECT COALESCE(MAX(CAST(SUBSTRING(CntPol.CntPol_Clave, 5, 6) AS int)), 0) + 1 AS aFol FROM CntPol WHERE SUBSTRING(CntPol.CntPol_Clave, 1, 2) = @Tip AND SUBSTRING(CntPol.CntPol_Clave, 3, 2) = @Mes
GO

-- renglones iniciales
INSERT INTO CntPrm (CntPrm_Cve, CntPrm_VecAud) VALUES ('0001', '0000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000')
GO

INSERT INTO CntVersion (CntVersion_Vec) VALUES ('0000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000')
GO

