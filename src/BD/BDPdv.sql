-- BDPdv.sql : crea la base de punto de venta BDPdv (solo lo que Compras lee).
-- Tablas: PdvPrm
-- Renglones: PdvPrm 0001 (sin licencias ni servidores).

-- parametros de punto de venta - Leer_Instancias lee por posicion (ord 75 91 92)
CREATE TABLE PdvPrm (
    PdvPrm_Cve char(4) NOT NULL,                             -- 0 0001
    PdvPrm_Rsv001 varchar(100) NULL,                         -- 1 reservado
    PdvPrm_Rsv002 varchar(100) NULL,                         -- 2 reservado
    PdvPrm_Rsv003 varchar(100) NULL,                         -- 3 reservado
    PdvPrm_Rsv004 varchar(100) NULL,                         -- 4 reservado
    PdvPrm_Rsv005 varchar(100) NULL,                         -- 5 reservado
    PdvPrm_Rsv006 varchar(100) NULL,                         -- 6 reservado
    PdvPrm_Rsv007 varchar(100) NULL,                         -- 7 reservado
    PdvPrm_Rsv008 varchar(100) NULL,                         -- 8 reservado
    PdvPrm_Rsv009 varchar(100) NULL,                         -- 9 reservado
    PdvPrm_Rsv010 varchar(100) NULL,                         -- 10 reservado
    PdvPrm_Rsv011 varchar(100) NULL,                         -- 11 reservado
    PdvPrm_Rsv012 varchar(100) NULL,                         -- 12 reservado
    PdvPrm_Rsv013 varchar(100) NULL,                         -- 13 reservado
    PdvPrm_Rsv014 varchar(100) NULL,                         -- 14 reservado
    PdvPrm_Rsv015 varchar(100) NULL,                         -- 15 reservado
    PdvPrm_Rsv016 varchar(100) NULL,                         -- 16 reservado
    PdvPrm_Rsv017 varchar(100) NULL,                         -- 17 reservado
    PdvPrm_Rsv018 varchar(100) NULL,                         -- 18 reservado
    PdvPrm_Rsv019 varchar(100) NULL,                         -- 19 reservado
    PdvPrm_Rsv020 varchar(100) NULL,                         -- 20 reservado
    PdvPrm_Rsv021 varchar(100) NULL,                         -- 21 reservado
    PdvPrm_Rsv022 varchar(100) NULL,                         -- 22 reservado
    PdvPrm_Rsv023 varchar(100) NULL,                         -- 23 reservado
    PdvPrm_Rsv024 varchar(100) NULL,                         -- 24 reservado
    PdvPrm_Rsv025 varchar(100) NULL,                         -- 25 reservado
    PdvPrm_Rsv026 varchar(100) NULL,                         -- 26 reservado
    PdvPrm_Rsv027 varchar(100) NULL,                         -- 27 reservado
    PdvPrm_Rsv028 varchar(100) NULL,                         -- 28 reservado
    PdvPrm_Rsv029 varchar(100) NULL,                         -- 29 reservado
    PdvPrm_Rsv030 varchar(100) NULL,                         -- 30 reservado
    PdvPrm_Rsv031 varchar(100) NULL,                         -- 31 reservado
    PdvPrm_Rsv032 varchar(100) NULL,                         -- 32 reservado
    PdvPrm_Rsv033 varchar(100) NULL,                         -- 33 reservado
    PdvPrm_Rsv034 varchar(100) NULL,                         -- 34 reservado
    PdvPrm_Rsv035 varchar(100) NULL,                         -- 35 reservado
    PdvPrm_Rsv036 varchar(100) NULL,                         -- 36 reservado
    PdvPrm_Rsv037 varchar(100) NULL,                         -- 37 reservado
    PdvPrm_Rsv038 varchar(100) NULL,                         -- 38 reservado
    PdvPrm_Rsv039 varchar(100) NULL,                         -- 39 reservado
    PdvPrm_Rsv040 varchar(100) NULL,                         -- 40 reservado
    PdvPrm_Rsv041 varchar(100) NULL,                         -- 41 reservado
    PdvPrm_Rsv042 varchar(100) NULL,                         -- 42 reservado
    PdvPrm_Rsv043 varchar(100) NULL,                         -- 43 reservado
    PdvPrm_Rsv044 varchar(100) NULL,                         -- 44 reservado
    PdvPrm_Rsv045 varchar(100) NULL,                         -- 45 reservado
    PdvPrm_Rsv046 varchar(100) NULL,                         -- 46 reservado
    PdvPrm_Rsv047 varchar(100) NULL,                         -- 47 reservado
    PdvPrm_Rsv048 varchar(100) NULL,                         -- 48 reservado
    PdvPrm_Rsv049 varchar(100) NULL,                         -- 49 reservado
    PdvPrm_Rsv050 varchar(100) NULL,                         -- 50 reservado
    PdvPrm_Rsv051 varchar(100) NULL,                         -- 51 reservado
    PdvPrm_Rsv052 varchar(100) NULL,                         -- 52 reservado
    PdvPrm_Rsv053 varchar(100) NULL,                         -- 53 reservado
    PdvPrm_Rsv054 varchar(100) NULL,                         -- 54 reservado
    PdvPrm_Rsv055 varchar(100) NULL,                         -- 55 reservado
    PdvPrm_Rsv056 varchar(100) NULL,                         -- 56 reservado
    PdvPrm_Rsv057 varchar(100) NULL,                         -- 57 reservado
    PdvPrm_Rsv058 varchar(100) NULL,                         -- 58 reservado
    PdvPrm_Rsv059 varchar(100) NULL,                         -- 59 reservado
    PdvPrm_Rsv060 varchar(100) NULL,                         -- 60 reservado
    PdvPrm_Rsv061 varchar(100) NULL,                         -- 61 reservado
    PdvPrm_Rsv062 varchar(100) NULL,                         -- 62 reservado
    PdvPrm_Rsv063 varchar(100) NULL,                         -- 63 reservado
    PdvPrm_Rsv064 varchar(100) NULL,                         -- 64 reservado
    PdvPrm_Rsv065 varchar(100) NULL,                         -- 65 reservado
    PdvPrm_Rsv066 varchar(100) NULL,                         -- 66 reservado
    PdvPrm_Rsv067 varchar(100) NULL,                         -- 67 reservado
    PdvPrm_Rsv068 varchar(100) NULL,                         -- 68 reservado
    PdvPrm_Rsv069 varchar(100) NULL,                         -- 69 reservado
    PdvPrm_Rsv070 varchar(100) NULL,                         -- 70 reservado
    PdvPrm_Rsv071 varchar(100) NULL,                         -- 71 reservado
    PdvPrm_Rsv072 varchar(100) NULL,                         -- 72 reservado
    PdvPrm_Rsv073 varchar(100) NULL,                         -- 73 reservado
    PdvPrm_Rsv074 varchar(100) NULL,                         -- 74 reservado
    PdvPrm_VecLic varchar(100) NULL,                         -- 75 vector de licencias: 55-60 cxp 61-66 contabilidad
    PdvPrm_Rsv076 varchar(100) NULL,                         -- 76 reservado
    PdvPrm_Rsv077 varchar(100) NULL,                         -- 77 reservado
    PdvPrm_Rsv078 varchar(100) NULL,                         -- 78 reservado
    PdvPrm_Rsv079 varchar(100) NULL,                         -- 79 reservado
    PdvPrm_Rsv080 varchar(100) NULL,                         -- 80 reservado
    PdvPrm_Rsv081 varchar(100) NULL,                         -- 81 reservado
    PdvPrm_Rsv082 varchar(100) NULL,                         -- 82 reservado
    PdvPrm_Rsv083 varchar(100) NULL,                         -- 83 reservado
    PdvPrm_Rsv084 varchar(100) NULL,                         -- 84 reservado
    PdvPrm_Rsv085 varchar(100) NULL,                         -- 85 reservado
    PdvPrm_Rsv086 varchar(100) NULL,                         -- 86 reservado
    PdvPrm_Rsv087 varchar(100) NULL,                         -- 87 reservado
    PdvPrm_Rsv088 varchar(100) NULL,                         -- 88 reservado
    PdvPrm_Rsv089 varchar(100) NULL,                         -- 89 reservado
    PdvPrm_Rsv090 varchar(100) NULL,                         -- 90 reservado
    PdvPrm_SvrCxp varchar(50) NULL,                          -- 91 servidor de cuentas por pagar
    PdvPrm_SvrCnt varchar(50) NULL,                          -- 92 servidor de contabilidad
    CONSTRAINT PK_PdvPrm PRIMARY KEY (PdvPrm_Cve)
)
GO

-- renglon inicial (sin datos de licencia)
INSERT INTO PdvPrm (PdvPrm_Cve) VALUES ('0001')
GO

