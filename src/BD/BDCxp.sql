-- BDCxp.sql : crea la base de cuentas por pagar (catalogo BDCxp_<licencia>_<ano>; tambien la corporativa).
-- Tablas: CxpDoc CxpCdx
-- Vistas: vwCdx
-- Sin renglones iniciales.

-- documentos por pagar - INSERT posicional de 13 valores
CREATE TABLE CxpDoc (
    CxpDoc_Cve char(19) NOT NULL,                            -- 0 proveedor + factura + 01
    CxpDoc_Doc char(12) NULL,                                -- 1 factura
    CxpDoc_Num char(2) NULL,                                 -- 2 numero 01
    CxpDoc_Prv char(5) NULL,                                 -- 3 proveedor
    CxpDoc_Nom varchar(100) NULL,                            -- 4 nombre
    CxpDoc_Imp decimal(18, 2) NULL,                          -- 5 importe
    CxpDoc_Lim decimal(18, 2) NULL,                          -- 6 limite de credito
    CxpDoc_Fec datetime NULL,                                -- 7 fecha
    CxpDoc_Ven datetime NULL,                                -- 8 vencimiento
    CxpDoc_Tca decimal(18, 5) NULL,                          -- 9 tipo de cambio
    CxpDoc_Tip char(3) NULL,                                 -- 10 tipo 001
    CxpDoc_Pol char(10) NULL,                                -- 11 poliza
    CxpDoc_Ori char(3) NULL,                                 -- 12 origen COM
    CONSTRAINT PK_CxpDoc PRIMARY KEY (CxpDoc_Cve)
)
GO

-- movimientos de documentos por pagar - INSERT posicional de 15 valores
CREATE TABLE CxpCdx (
    CxpCdx_Con int IDENTITY(1, 1) NOT NULL,                  -- 0 consecutivo (el INSERT sin lista de columnas la salta)
    CxpCdx_Cve char(19) NULL,                                -- 1 CxpDoc_Cve
    CxpCdx_Doc char(12) NULL,                                -- 2 factura
    CxpCdx_Num char(2) NULL,                                 -- 3 numero 01
    CxpCdx_Prv char(5) NULL,                                 -- 4 proveedor
    CxpCdx_Nom varchar(100) NULL,                            -- 5 nombre
    CxpCdx_Nat char(1) NULL,                                 -- 6 naturaleza 0 cargo 1 pago
    CxpCdx_Deb decimal(18, 2) NULL,                          -- 7 debe
    CxpCdx_Hab decimal(18, 2) NULL,                          -- 8 haber
    CxpCdx_Fec datetime NULL,                                -- 9 fecha
    CxpCdx_Ven datetime NULL,                                -- 10 vencimiento
    CxpCdx_Des varchar(150) NULL,                            -- 11 descripcion
    CxpCdx_Tca decimal(18, 5) NULL,                          -- 12 tipo de cambio
    CxpCdx_Tip char(3) NULL,                                 -- 13 tipo 001
    CxpCdx_Pol char(10) NULL,                                -- 14 poliza
    CxpCdx_Ref varchar(20) NULL,                             -- 15 referencia
    CONSTRAINT PK_CxpCdx PRIMARY KEY (CxpCdx_Con)
)
GO

-- movimientos (pagos con aNat = 1) de cada documento
CREATE VIEW vwCdx AS SELECT CxpCdx.CxpCdx_Con AS aCon, CxpCdx.CxpCdx_Cve AS aCve, CxpCdx.CxpCdx_Doc AS aDoc, CxpCdx.CxpCdx_Num AS aNum, CxpCdx.CxpCdx_Prv AS aPrv, CxpCdx.CxpCdx_Nom AS aNom, CxpCdx.CxpCdx_Nat AS aNat, CxpCdx.CxpCdx_Deb AS aDeb, CxpCdx.CxpCdx_Hab AS aHab, CxpCdx.CxpCdx_Fec AS aFec, CxpCdx.CxpCdx_Ven AS aVen, CxpCdx.CxpCdx_Des AS aDes, CxpCdx.CxpCdx_Tca AS aTca, CxpCdx.CxpCdx_Tip AS aTip, CxpCdx.CxpCdx_Pol AS aPol FROM CxpCdx
GO

