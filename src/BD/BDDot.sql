-- BDDot.sql : crea la base de la DIOT (catalogo BDDot).
-- Tablas: DotDoc
-- Vistas: vwCdx
-- Sin renglones iniciales.

-- documentos para la DIOT - INSERT posicional de 41 valores
CREATE TABLE DotDoc (
    DotDoc_Cve char(18) NOT NULL,                            -- 0 tipo + proveedor + factura
    DotDoc_Tip char(1) NULL,                                 -- 1 0 compra 1 pago
    DotDoc_Prv char(5) NULL,                                 -- 2 proveedor
    DotDoc_Doc char(12) NULL,                                -- 3 factura
    DotDoc_Fec datetime NULL,                                -- 4 fecha
    DotDoc_Ded decimal(18, 2) NULL,                          -- 5
    DotDoc_Va15 decimal(18, 2) NULL,                         -- 6
    DotDoc_Iva15 decimal(18, 2) NULL,                        -- 7
    DotDoc_IvaNa15 decimal(18, 2) NULL,                      -- 8
    DotDoc_Va10 decimal(18, 2) NULL,                         -- 9
    DotDoc_Iva10 decimal(18, 2) NULL,                        -- 10
    DotDoc_IvaNa10 decimal(18, 2) NULL,                      -- 11
    DotDoc_Va0 decimal(18, 2) NULL,                          -- 12
    DotDoc_Iva0 decimal(18, 2) NULL,                         -- 13
    DotDoc_IvaNa0 decimal(18, 2) NULL,                       -- 14
    DotDoc_VaEx decimal(18, 2) NULL,                         -- 15
    DotDoc_IvaEx decimal(18, 2) NULL,                        -- 16
    DotDoc_IvaNaEx decimal(18, 2) NULL,                      -- 17
    DotDoc_VaTot decimal(18, 2) NULL,                        -- 18
    DotDoc_IvaTot decimal(18, 2) NULL,                       -- 19
    DotDoc_IvaNaTot decimal(18, 2) NULL,                     -- 20
    DotDoc_IvaRet decimal(18, 2) NULL,                       -- 21
    DotDoc_OtrRet decimal(18, 2) NULL,                       -- 22
    DotDoc_VaIm15 decimal(18, 2) NULL,                       -- 23
    DotDoc_IvaIm15 decimal(18, 2) NULL,                      -- 24
    DotDoc_IvaNaIm15 decimal(18, 2) NULL,                    -- 25
    DotDoc_VaIm10 decimal(18, 2) NULL,                       -- 26
    DotDoc_IvaIm10 decimal(18, 2) NULL,                      -- 27
    DotDoc_IvaNaIm10 decimal(18, 2) NULL,                    -- 28
    DotDoc_VaIm0 decimal(18, 2) NULL,                        -- 29
    DotDoc_IvaIm0 decimal(18, 2) NULL,                       -- 30
    DotDoc_IvaNaIm0 decimal(18, 2) NULL,                     -- 31
    DotDoc_VaImEx decimal(18, 2) NULL,                       -- 32
    DotDoc_IvaImEx decimal(18, 2) NULL,                      -- 33
    DotDoc_IvaNaImEx decimal(18, 2) NULL,                    -- 34
    DotDoc_VaImTot decimal(18, 2) NULL,                      -- 35
    DotDoc_IvaImTot decimal(18, 2) NULL,                     -- 36
    DotDoc_IvaNaImTot decimal(18, 2) NULL,                   -- 37
    DotDoc_IvaDevDsc decimal(18, 2) NULL,                    -- 38
    DotDoc_Ori char(3) NULL,                                 -- 39 origen COM
    DotDoc_Pol char(10) NULL,                                -- 40 poliza
    CONSTRAINT PK_DotDoc PRIMARY KEY (DotDoc_Cve)
)
GO

-- documentos por proveedor y factura (aTip = 1 pagos)
CREATE VIEW vwCdx AS SELECT DotDoc.DotDoc_Cve AS aCve, DotDoc.DotDoc_Tip AS aTip, DotDoc.DotDoc_Prv AS aPrv, DotDoc.DotDoc_Doc AS aDoc, DotDoc.DotDoc_Fec AS aFec, DotDoc.DotDoc_VaTot AS aVaTot, DotDoc.DotDoc_IvaTot AS aIvaTot, DotDoc.DotDoc_Ori AS aOri, DotDoc.DotDoc_Pol AS aPol FROM DotDoc
GO

