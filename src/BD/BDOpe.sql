-- BDOpe.sql : crea la base de operacion de Compras (catalogo BDOpe y BDOpe_<licencia>_<ano>).
-- Tablas: OpePrm OpeDoc OpeMov OpeMov2 OpeIns OpePrv OpeCli OpeAlm OpeCiu OpeIva OpeIesp OpeTip
--   OpeGpo OpeSel OpeAcc OpeZon OpeTrc OpeAge OpeCc OpePed OpeRep OpeSatBan OpeAgr OpeIfi OpeCmb
--   OpeFol OpePre OpeMpr OpeOco OpeMoc OpeTab OpeMaggsCxpEnvio OpeMaggsCxpRecep OpeMaggsValidaPrv
-- Vistas: vwDoc vwClaTip vwTab vwFacR vwFacRes vwFecR vwFecRes vwPrvR vwPrvRes vwMov vwMoc vwCla
--   (texto del codigo) y vwTipos vwCmb vwComSug vwIfi2 vwStk
-- Procedimientos: sp_ComFecRes sp_ComFecResAlm sp_ComPrvRes sp_ComPrvRes2 sp_ComPrvRes3 sp_ComPrvRes4
--   sp_ComFacRes sp_ComFacResAlm (texto del codigo) y sp_ComInsRes/2/3/4 sp_PrvPorIns/2/3/4
--   sp_InsPorPrv/2/3/4 sp_ComPorGpo/2/3 sp_ComPorTip/2/3 sp_ComPorIva sp_CompraMes sp_CamEnCtoMin
--   sp_CamEnCtoMax sp_UltCamEnCto
-- Renglones: OpePrm 0001 OpeFol 0001 OpeTip 0..4
-- Las columnas que el programa lee con SELECT * por posicion llevan su ordinal en el comentario;
-- las columnas _Rsv### solo guardan la posicion. Toda columna que no es llave acepta NULL.

-- parametros - un renglon 0001 - Leer_Parametros lee por posicion (ord 0..162); ord 150..162 son las columnas que Verifica_Version agrega con ALTER TABLE
CREATE TABLE OpePrm (
    OpePrm_Cve char(4) NOT NULL,                             -- 0 clave del renglon 0001
    OpePrm_Rsv001 varchar(100) NULL,                         -- 1 reservado
    OpePrm_Rsv002 varchar(100) NULL,                         -- 2 reservado
    OpePrm_Rsv003 varchar(100) NULL,                         -- 3 reservado
    OpePrm_Rsv004 varchar(100) NULL,                         -- 4 reservado
    OpePrm_Rsv005 varchar(100) NULL,                         -- 5 reservado
    OpePrm_Rsv006 varchar(100) NULL,                         -- 6 reservado
    OpePrm_Per char(2) NULL,                                 -- 7 mes de operacion
    OpePrm_Rsv008 varchar(100) NULL,                         -- 8 reservado
    OpePrm_Dom varchar(80) NULL,                             -- 9 domicilio fiscal
    OpePrm_Col varchar(80) NULL,                             -- 10 colonia
    OpePrm_Ciu varchar(80) NULL,                             -- 11 ciudad
    OpePrm_Rfc varchar(20) NULL,                             -- 12 rfc
    OpePrm_Tca decimal(18, 5) NULL,                          -- 13 tipo de cambio
    OpePrm_Rsv014 varchar(100) NULL,                         -- 14 reservado
    OpePrm_Rsv015 varchar(100) NULL,                         -- 15 reservado
    OpePrm_Rsv016 varchar(100) NULL,                         -- 16 reservado
    OpePrm_Rsv017 varchar(100) NULL,                         -- 17 reservado
    OpePrm_Alc char(3) NULL,                                 -- 18 almacen de compras
    OpePrm_Alv char(3) NULL,                                 -- 19 almacen de ventas
    OpePrm_Adu varchar(20) NULL,                             -- 20 aduana
    OpePrm_CtaIva char(19) NULL,                             -- 21 cuenta iva
    OpePrm_IvaNom varchar(100) NULL,                         -- 22 nombre cuenta iva
    OpePrm_TipPol char(2) NULL,                              -- 23 tipo de poliza
    OpePrm_CtaComPrv char(19) NULL,                          -- 24 cuenta compras proveedor
    OpePrm_NomComPrv varchar(100) NULL,                      -- 25 nombre cuenta compras proveedor
    OpePrm_VecCom varchar(250) NULL,                         -- 26 vector de opciones modVecCom
    OpePrm_CtaIvaF char(19) NULL,                            -- 27 cuenta iva F
    OpePrm_NomIvaF varchar(100) NULL,                        -- 28 nombre cuenta iva F
    OpePrm_Rsv029 varchar(100) NULL,                         -- 29 reservado
    OpePrm_Rsv030 varchar(100) NULL,                         -- 30 reservado
    OpePrm_Rsv031 varchar(100) NULL,                         -- 31 reservado
    OpePrm_VecFac varchar(250) NULL,                         -- 32 vector de facturacion modVecFac
    OpePrm_Rsv033 varchar(100) NULL,                         -- 33 reservado
    OpePrm_Rsv034 varchar(100) NULL,                         -- 34 reservado
    OpePrm_Rsv035 varchar(100) NULL,                         -- 35 reservado
    OpePrm_Rsv036 varchar(100) NULL,                         -- 36 reservado
    OpePrm_Rsv037 varchar(100) NULL,                         -- 37 reservado
    OpePrm_Rsv038 varchar(100) NULL,                         -- 38 reservado
    OpePrm_LugExp varchar(100) NULL,                         -- 39 lugar de expedicion
    OpePrm_Mensaje2 varchar(250) NULL,                       -- 40 mensaje 2
    OpePrm_Rsv041 varchar(100) NULL,                         -- 41 reservado
    OpePrm_Rsv042 varchar(100) NULL,                         -- 42 reservado
    OpePrm_Coment varchar(100) NULL,                         -- 43 comentario (insumo por omision)
    OpePrm_Rsv044 varchar(100) NULL,                         -- 44 reservado
    OpePrm_ForPre varchar(3) NULL,                           -- 45 formato de presupuesto
    OpePrm_Rsv046 varchar(100) NULL,                         -- 46 reservado
    OpePrm_Age varchar(3) NULL,                              -- 47 agente por omision
    OpePrm_CtaIvaF2 char(19) NULL,                           -- 48 cuenta fletes
    OpePrm_NomIvaF2 varchar(100) NULL,                       -- 49 nombre cuenta fletes
    OpePrm_CtaIvaF3 char(19) NULL,                           -- 50 cuenta isr retenido
    OpePrm_NomIvaF3 varchar(100) NULL,                       -- 51 nombre cuenta isr retenido
    OpePrm_CtaIvaF4 char(19) NULL,                           -- 52 cuenta iva retenido
    OpePrm_NomIvaF4 varchar(100) NULL,                       -- 53 nombre cuenta iva retenido
    OpePrm_Rsv054 varchar(100) NULL,                         -- 54 reservado
    OpePrm_Rsv055 varchar(100) NULL,                         -- 55 reservado
    OpePrm_Rsv056 varchar(100) NULL,                         -- 56 reservado
    OpePrm_Rsv057 varchar(100) NULL,                         -- 57 reservado
    OpePrm_Rsv058 varchar(100) NULL,                         -- 58 reservado
    OpePrm_Rsv059 varchar(100) NULL,                         -- 59 reservado
    OpePrm_Rsv060 varchar(100) NULL,                         -- 60 reservado
    OpePrm_Rsv061 varchar(100) NULL,                         -- 61 reservado
    OpePrm_Rsv062 varchar(100) NULL,                         -- 62 reservado
    OpePrm_Rsv063 varchar(100) NULL,                         -- 63 reservado
    OpePrm_Rsv064 varchar(100) NULL,                         -- 64 reservado
    OpePrm_Rsv065 varchar(100) NULL,                         -- 65 reservado
    OpePrm_Rsv066 varchar(100) NULL,                         -- 66 reservado
    OpePrm_Rsv067 varchar(100) NULL,                         -- 67 reservado
    OpePrm_Rsv068 varchar(100) NULL,                         -- 68 reservado
    OpePrm_Rsv069 varchar(100) NULL,                         -- 69 reservado
    OpePrm_Rsv070 varchar(100) NULL,                         -- 70 reservado
    OpePrm_Rsv071 varchar(100) NULL,                         -- 71 reservado
    OpePrm_Rsv072 varchar(100) NULL,                         -- 72 reservado
    OpePrm_Sug varchar(5) NULL,                              -- 73 dias compra sugerida
    OpePrm_ForFac varchar(3) NULL,                           -- 74 formato de factura
    OpePrm_Rsv075 varchar(100) NULL,                         -- 75 reservado
    OpePrm_Rsv076 varchar(100) NULL,                         -- 76 reservado
    OpePrm_Rsv077 varchar(100) NULL,                         -- 77 reservado
    OpePrm_Rsv078 varchar(100) NULL,                         -- 78 reservado
    OpePrm_Rsv079 varchar(100) NULL,                         -- 79 reservado
    OpePrm_Rsv080 varchar(100) NULL,                         -- 80 reservado
    OpePrm_Rsv081 varchar(100) NULL,                         -- 81 reservado
    OpePrm_Rsv082 varchar(100) NULL,                         -- 82 reservado
    OpePrm_Rsv083 varchar(100) NULL,                         -- 83 reservado
    OpePrm_Rsv084 varchar(100) NULL,                         -- 84 reservado
    OpePrm_Rsv085 varchar(100) NULL,                         -- 85 reservado
    OpePrm_Rsv086 varchar(100) NULL,                         -- 86 reservado
    OpePrm_Rsv087 varchar(100) NULL,                         -- 87 reservado
    OpePrm_Rsv088 varchar(100) NULL,                         -- 88 reservado
    OpePrm_Rsv089 varchar(100) NULL,                         -- 89 reservado
    OpePrm_Num varchar(10) NULL,                             -- 90 numero exterior
    OpePrm_Cp varchar(5) NULL,                               -- 91 codigo postal
    OpePrm_Mun varchar(80) NULL,                             -- 92 municipio
    OpePrm_CveCiu char(3) NULL,                              -- 93 clave de ciudad OpeCiu
    OpePrm_SvrSmtp varchar(100) NULL,                        -- 94 servidor smtp
    OpePrm_CveSmtp varchar(100) NULL,                        -- 95 clave smtp
    OpePrm_SegSmtp varchar(1) NULL,                          -- 96 smtp seguro 0/1
    OpePrm_PtoSmtp varchar(5) NULL,                          -- 97 puerto smtp
    OpePrm_DeEmi varchar(100) NULL,                          -- 98 correo del emisor
    OpePrm_PswEmi varchar(100) NULL,                         -- 99 contrasena del correo
    OpePrm_AsuEmi varchar(200) NULL,                         -- 100 asunto
    OpePrm_MsgEmi varchar(1000) NULL,                        -- 101 mensaje
    OpePrm_Copia varchar(200) NULL,                          -- 102 copia a
    OpePrm_Iva0 decimal(18, 4) NULL,                         -- 103 tasa iva 0
    OpePrm_Iva1 decimal(18, 4) NULL,                         -- 104 tasa iva 1
    OpePrm_Iva2 decimal(18, 4) NULL,                         -- 105 tasa iva 2
    OpePrm_Iva3 decimal(18, 4) NULL,                         -- 106 tasa iva 3
    OpePrm_Rsv107 varchar(100) NULL,                         -- 107 reservado
    OpePrm_Rsv108 varchar(100) NULL,                         -- 108 reservado
    OpePrm_Rsv109 varchar(100) NULL,                         -- 109 reservado
    OpePrm_Rsv110 varchar(100) NULL,                         -- 110 reservado
    OpePrm_Rsv111 varchar(100) NULL,                         -- 111 reservado
    OpePrm_Rsv112 varchar(100) NULL,                         -- 112 reservado
    OpePrm_Rsv113 varchar(100) NULL,                         -- 113 reservado
    OpePrm_Rsv114 varchar(100) NULL,                         -- 114 reservado
    OpePrm_Rsv115 varchar(100) NULL,                         -- 115 reservado
    OpePrm_Rsv116 varchar(100) NULL,                         -- 116 reservado
    OpePrm_Rsv117 varchar(100) NULL,                         -- 117 reservado
    OpePrm_Rsv118 varchar(100) NULL,                         -- 118 reservado
    OpePrm_NumSuc varchar(3) NULL,                           -- 119 numero de sucursal
    OpePrm_NomSuc varchar(100) NULL,                         -- 120 nombre de sucursal
    OpePrm_Rsv121 varchar(100) NULL,                         -- 121 reservado
    OpePrm_Rsv122 varchar(100) NULL,                         -- 122 reservado
    OpePrm_TipFac varchar(2) NULL,                           -- 123 tipo de factura
    OpePrm_RetIsr decimal(18, 6) NULL,                       -- 124 porcentaje retencion isr
    OpePrm_RetIva decimal(18, 6) NULL,                       -- 125 porcentaje retencion iva
    OpePrm_CtaIsrRet char(19) NULL,                          -- 126 cuenta isr retenido
    OpePrm_NomCtaIsrRet varchar(100) NULL,                   -- 127
    OpePrm_CtaIvaRet char(19) NULL,                          -- 128 cuenta iva retenido
    OpePrm_NomCtaIvaRet varchar(100) NULL,                   -- 129
    OpePrm_Rsv130 varchar(100) NULL,                         -- 130 reservado
    OpePrm_Rsv131 varchar(100) NULL,                         -- 131 reservado
    OpePrm_Rsv132 varchar(100) NULL,                         -- 132 reservado
    OpePrm_Rsv133 varchar(100) NULL,                         -- 133 reservado
    OpePrm_PorcDesp decimal(18, 4) NULL,                     -- 134 porcentaje despacho
    OpePrm_PorcRecRes decimal(18, 4) NULL,                   -- 135 porcentaje recuperacion
    OpePrm_PorcFlet decimal(18, 4) NULL,                     -- 136 porcentaje flete
    OpePrm_Rsv137 varchar(100) NULL,                         -- 137 reservado
    OpePrm_IdeCli char(5) NULL,                              -- 138 identificador de cliente
    OpePrm_IdePrv char(5) NULL,                              -- 139 identificador de proveedor
    OpePrm_PrmVarios varchar(500) NULL,                      -- 140 vector de parametros varios
    OpePrm_IdSuc varchar(20) NULL,                           -- 141 id de sucursal
    OpePrm_UrlSvrCxp varchar(40) NULL,                       -- 142 servidor corporativo
    OpePrm_LicSvrCxp varchar(10) NULL,                       -- 143 licencia corporativa
    OpePrm_FecCon1 datetime NULL,                            -- 144 fecha de control 1
    OpePrm_FecCon2 datetime NULL,                            -- 145 fecha de control 2
    OpePrm_Rsv146 varchar(100) NULL,                         -- 146 reservado
    OpePrm_Rsv147 varchar(100) NULL,                         -- 147 reservado
    OpePrm_Rsv148 varchar(100) NULL,                         -- 148 reservado
    OpePrm_Rsv149 varchar(100) NULL,                         -- 149 reservado
    OpePrm_CveBcoSat char(3) NULL,                           -- 150 ALTER Verifica_Version
    OpePrm_CtaBcoSat char(20) NULL,                          -- 151 ALTER Verifica_Version
    OpePrm_CtaIvaPorPag char(19) NULL,                       -- 152 ALTER Verifica_Version
    OpePrm_NomCtaIvaPorPag char(100) NULL,                   -- 153 ALTER Verifica_Version
    OpePrm_InsPdv char(80) NULL,                             -- 154 ALTER Verifica_Version
    OpePrm_CtaIvaRetOut char(19) NULL,                       -- 155 ALTER Verifica_Version
    OpePrm_NomCtaIvaRetOut char(100) NULL,                   -- 156 ALTER Verifica_Version
    OpePrm_PorOut decimal(18, 6) NULL,                       -- 157 ALTER Verifica_Version
    OpePrm_PorRetIsr decimal(18, 6) NULL,                    -- 158 ALTER Verifica_Version
    OpePrm_CtaIeps char(19) NULL,                            -- 159 ALTER Verifica_Version
    OpePrm_NomCtaIeps char(100) NULL,                        -- 160 ALTER Verifica_Version
    OpePrm_TelRem char(30) NULL,                             -- 161 ALTER Verifica_Version
    OpePrm_EmaRem char(100) NULL,                            -- 162 ALTER Verifica_Version
    CONSTRAINT PK_OpePrm PRIMARY KEY (OpePrm_Cve)
)
GO

-- documentos (encabezado de compras) - lecturas por posicion ord 0..55
CREATE TABLE OpeDoc (
    OpeDoc_Con int IDENTITY(1, 1) NOT NULL,                  -- 0 consecutivo
    OpeDoc_Cve char(18) NOT NULL,                            -- 1 tipo(1) + proveedor(5) + factura(12)
    OpeDoc_Tip char(1) NULL,                                 -- 2 C compra / E ...
    OpeDoc_Num char(5) NULL,                                 -- 3 proveedor OpePrv_Cve
    OpeDoc_Fac char(12) NULL,                                -- 4 factura
    OpeDoc_Nom varchar(100) NULL,                            -- 5 nombre del proveedor
    OpeDoc_Alo char(3) NULL,                                 -- 6 almacen origen OpeAlm_Clave
    OpeDoc_Ald char(3) NULL,                                 -- 7 almacen destino
    OpeDoc_Fec datetime NULL,                                -- 8 fecha
    OpeDoc_Dsc decimal(18, 2) NULL,                          -- 9 descuento
    OpeDoc_Tca decimal(18, 5) NULL,                          -- 10 tipo de cambio
    OpeDoc_Ies decimal(18, 4) NULL,                          -- 11 importe ieps
    OpeDoc_Piv decimal(18, 4) NULL,                          -- 12 tasa de iva
    OpeDoc_Iva decimal(18, 2) NULL,                          -- 13 importe iva
    OpeDoc_Mon char(1) NULL,                                 -- 14 moneda 0 pesos 1 dolares
    OpeDoc_Ped char(20) NULL,                                -- 15 pedimento
    OpeDoc_Fei datetime NULL,                                -- 16 fecha del pedimento
    OpeDoc_Adu varchar(20) NULL,                             -- 17 aduana
    OpeDoc_Tiv char(1) NULL,                                 -- 18 tabla de iva OpeIva_Clave
    OpeDoc_Pol char(10) NULL,                                -- 19 poliza contable CntPol_Clave
    OpeDoc_Hoj varchar(20) NULL,                             -- 20 remision
    OpeDoc_Ord varchar(20) NULL,                             -- 21 orden de compra
    OpeDoc_Age char(3) NULL,                                 -- 22 agente OpeAge_Cve
    OpeDoc_Cc char(1) NULL,                                  -- 23 contado / credito OpeCc_Cve
    OpeDoc_FePed varchar(20) NULL,                           -- 24 fe pedimento
    OpeDoc_LimCre decimal(18, 2) NULL,                       -- 25 limite de credito (ReimprimeFac ord 25)
    OpeDoc_IdOrdCom varchar(30) NULL,                        -- 26 id orden de compra (ReimprimeFac ord 26)
    OpeDoc_FeCadOri varchar(max) NULL,                       -- 27 cadena original
    OpeDoc_FeSelDig varchar(max) NULL,                       -- 28 sello digital
    OpeDoc_FeFec varchar(30) NULL,                           -- 29 fecha del comprobante
    OpeDoc_FeNumCer varchar(20) NULL,                        -- 30 numero de certificado
    OpeDoc_FeNumApr varchar(20) NULL,                        -- 31 numero de aprobacion
    OpeDoc_FeAnoApr varchar(4) NULL,                         -- 32 ano de aprobacion
    OpeDoc_FeSer varchar(25) NULL,                           -- 33 serie
    OpeDoc_FeImp char(1) NULL,                               -- 34 impreso
    OpeDoc_FeSta char(1) NULL,                               -- 35 estatus
    OpeDoc_FeCanc char(1) NULL,                              -- 36 cancelado
    OpeDoc_Uuid char(36) NULL,                               -- 37 folio fiscal
    OpeDoc_FecCert varchar(30) NULL,                         -- 38 fecha de certificacion
    OpeDoc_Qrc image NULL,                                   -- 39 codigo qr
    OpeDoc_CadOriCerSat varchar(max) NULL,                   -- 40 cadena original del sat
    OpeDoc_SelloSat varchar(max) NULL,                       -- 41 sello del sat
    OpeDoc_CertSat varchar(max) NULL,                        -- 42 certificado del sat
    OpeDoc_RegFis varchar(3) NULL,                           -- 43 regimen fiscal
    OpeDoc_ForPag varchar(3) NULL,                           -- 44 forma de pago
    OpeDoc_MetPag varchar(3) NULL,                           -- 45 metodo de pago
    OpeDoc_CtaPag varchar(20) NULL,                          -- 46 cuenta de pago
    OpeDoc_NumSuc varchar(3) NULL,                           -- 47 sucursal
    OpeDoc_StaRem char(1) NULL,                              -- 48 estatus remision
    OpeDoc_StaPagRem char(1) NULL,                           -- 49 estatus pago remision
    OpeDoc_FacPagRem varchar(12) NULL,                       -- 50 factura que paga la remision
    OpeDoc_FecPagRem datetime NULL,                          -- 51 fecha de pago remision
    OpeDoc_SubTot decimal(18, 2) NULL,                       -- 52 subtotal
    OpeDoc_RetIsr decimal(18, 4) NULL,                       -- 53 isr retenido
    OpeDoc_RetIva decimal(18, 4) NULL,                       -- 54 iva retenido
    OpeDoc_TipFac varchar(2) NULL,                           -- 55 tipo de factura
    OpeDoc_Cms decimal(18, 2) NULL,                          -- 56 comision
    OpeDoc_FeFei datetime NULL,                              -- 57 fe fecha pedimento
    OpeDoc_FeAdu varchar(20) NULL,                           -- 58 fe aduana
    CONSTRAINT PK_OpeDoc PRIMARY KEY (OpeDoc_Cve)
)
GO

-- renglones de los documentos
CREATE TABLE OpeMov (
    OpeMov_Con int IDENTITY(1, 1) NOT NULL,                  -- 0 renglon
    OpeMov_Cve char(18) NULL,                                -- 1 documento OpeDoc_Cve
    OpeMov_Ins char(6) NULL,                                 -- 2 insumo OpeIns_Cve
    OpeMov_Can decimal(18, 4) NULL,                          -- 3 cantidad
    OpeMov_Uni decimal(18, 4) NULL,                          -- 4 precio unitario
    OpeMov_Cto decimal(18, 4) NULL,                          -- 5 costo unitario
    OpeMov_Iva decimal(18, 4) NULL,                          -- 6 importe iva
    OpeMov_Pes decimal(18, 4) NULL,                          -- 7 peso
    OpeMov_Txt varchar(250) NULL,                            -- 8 descripcion del renglon
    CONSTRAINT PK_OpeMov PRIMARY KEY (OpeMov_Con)
)
GO

-- ieps por renglon (DDL de Verifica_Version)
CREATE TABLE OpeMov2 (OpeMov2_Cve char(18), OpeMov2_Ins char(6), OpeMov2_Ieps decimal (18, 4), OpeMov2_Fec datetime)
GO

-- insumos - lecturas por posicion ord 0..44
CREATE TABLE OpeIns (
    OpeIns_Cve char(6) NOT NULL,                             -- 0 tipo(1) + numero(5)
    OpeIns_Des varchar(100) NULL,                            -- 1 descripcion
    OpeIns_Uco varchar(10) NULL,                             -- 2 unidad de compra
    OpeIns_Uve varchar(10) NULL,                             -- 3 unidad de venta
    OpeIns_Pco decimal(18, 4) NULL,                          -- 4 costo unitario
    OpeIns_Pr1 decimal(18, 4) NULL,                          -- 5 precio 1
    OpeIns_Pr2 decimal(18, 4) NULL,                          -- 6 precio 2
    OpeIns_Pr3 decimal(18, 4) NULL,                          -- 7 precio 3
    OpeIns_Tip char(1) NULL,                                 -- 8 tipo OpeTip_Cve 0..4
    OpeIns_Gpo char(3) NULL,                                 -- 9 grupo OpeGpo_Clave
    OpeIns_Upc char(20) NULL,                                -- 10 codigo upc
    OpeIns_Min decimal(18, 4) NULL,                          -- 11 minimo
    OpeIns_Max decimal(18, 4) NULL,                          -- 12 maximo
    OpeIns_Vec varchar(100) NULL,                            -- 13 vector de opciones (pos 100 recupera)
    OpeIns_Iva char(1) NULL,                                 -- 14 tabla de iva OpeIva_Clave
    OpeIns_Fec datetime NULL,                                -- 15 fecha del ultimo costo
    OpeIns_Ped char(20) NULL,                                -- 16 pedimento OpePed_Ped
    OpeIns_CatSat varchar(10) NULL,                          -- 17 clave producto sat
    OpeIns_UniSat varchar(5) NULL,                           -- 18 clave unidad sat
    OpeIns_CtaPredial varchar(20) NULL,                      -- 19 cuenta predial
    OpeIns_Pes decimal(18, 4) NULL,                          -- 20 peso
    OpeIns_Mon char(1) NULL,                                 -- 21 moneda del costo
    OpeIns_Cdl decimal(18, 4) NULL,                          -- 22 costo en dolares
    OpeIns_Img varchar(250) NULL,                            -- 23 imagen
    OpeIns_Rsv024 varchar(100) NULL,                         -- 24 reservado
    OpeIns_Rsv025 varchar(100) NULL,                         -- 25 reservado
    OpeIns_Rsv026 varchar(100) NULL,                         -- 26 reservado
    OpeIns_Rsv027 varchar(100) NULL,                         -- 27 reservado
    OpeIns_Rsv028 varchar(100) NULL,                         -- 28 reservado
    OpeIns_Rsv029 varchar(100) NULL,                         -- 29 reservado
    OpeIns_Rsv030 varchar(100) NULL,                         -- 30 reservado
    OpeIns_Rsv031 varchar(100) NULL,                         -- 31 reservado
    OpeIns_Rsv032 varchar(100) NULL,                         -- 32 reservado
    OpeIns_Rsv033 varchar(100) NULL,                         -- 33 reservado
    OpeIns_Rsv034 varchar(100) NULL,                         -- 34 reservado
    OpeIns_Rsv035 varchar(100) NULL,                         -- 35 reservado
    OpeIns_Rsv036 varchar(100) NULL,                         -- 36 reservado
    OpeIns_Emp decimal(18, 4) NULL,                          -- 37 factor de empaque
    OpeIns_Uem varchar(10) NULL,                             -- 38 unidad de empaque
    OpeIns_Rsv039 varchar(100) NULL,                         -- 39 reservado
    OpeIns_Sel varchar(100) NULL,                            -- 40 vector de selecciones
    OpeIns_CtaCom char(19) NULL,                             -- 41 cuenta contable compras
    OpeIns_CtaVta char(19) NULL,                             -- 42 cuenta contable ventas
    OpeIns_Rsv043 varchar(100) NULL,                         -- 43 reservado
    OpeIns_Ies char(2) NULL,                                 -- 44 tabla de ieps OpeIesp_Cve
    CONSTRAINT PK_OpeIns PRIMARY KEY (OpeIns_Cve)
)
GO

-- proveedores - lecturas por posicion ord 0..33
CREATE TABLE OpePrv (
    OpePrv_Cve char(5) NOT NULL,                             -- 0 clave
    OpePrv_Rfc varchar(15) NULL,                             -- 1 rfc
    OpePrv_Nom varchar(100) NULL,                            -- 2 nombre
    OpePrv_Dom varchar(80) NULL,                             -- 3 domicilio
    OpePrv_Col varchar(80) NULL,                             -- 4 colonia
    OpePrv_Ciu char(3) NULL,                                 -- 5 ciudad OpeCiu_Cve
    OpePrv_Cp varchar(5) NULL,                               -- 6 codigo postal
    OpePrv_Fol varchar(20) NULL,                             -- 7 folio
    OpePrv_Cur varchar(18) NULL,                             -- 8 curp
    OpePrv_Tel varchar(30) NULL,                             -- 9 telefono
    OpePrv_Ema varchar(100) NULL,                            -- 10 correo
    OpePrv_Con varchar(60) NULL,                             -- 11 contacto
    OpePrv_Sel varchar(100) NULL,                            -- 12 vector de selecciones
    OpePrv_Gpo char(3) NULL,                                 -- 13 grupo OpeGpo_Clave
    OpePrv_TipTer char(2) NULL,                              -- 14 tipo de tercero diot 04 05
    OpePrv_TipOpe char(2) NULL,                              -- 15 tipo de operacion diot
    OpePrv_Cta char(19) NULL,                                -- 16 cuenta contable
    OpePrv_CtaNom varchar(100) NULL,                         -- 17 nombre del beneficiario
    OpePrv_Cta2 char(19) NULL,                               -- 18 cuenta contable 2
    OpePrv_CtaNom2 varchar(100) NULL,                        -- 19 nombre beneficiario 2
    OpePrv_Zon char(3) NULL,                                 -- 20 zona OpeZon_Cve
    OpePrv_IdFis varchar(40) NULL,                           -- 21 id fiscal extranjero
    OpePrv_Nac varchar(40) NULL,                             -- 22 nacionalidad
    OpePrv_Pai varchar(40) NULL,                             -- 23 pais
    OpePrv_Dia int NULL,                                     -- 24 dias de credito
    OpePrv_LimCre decimal(18, 2) NULL,                       -- 25 limite de credito
    OpePrv_Rsv026 varchar(100) NULL,                         -- 26 reservado
    OpePrv_Rsv027 varchar(100) NULL,                         -- 27 reservado
    OpePrv_Rsv028 varchar(100) NULL,                         -- 28 reservado
    OpePrv_Rsv029 varchar(100) NULL,                         -- 29 reservado
    OpePrv_Rsv030 varchar(100) NULL,                         -- 30 reservado
    OpePrv_Rsv031 varchar(100) NULL,                         -- 31 reservado
    OpePrv_Cta3 char(19) NULL,                               -- 32 cuenta contable tercero
    OpePrv_CtaNom3 varchar(100) NULL,                        -- 33 nombre beneficiario tercero
    CONSTRAINT PK_OpePrv PRIMARY KEY (OpePrv_Cve)
)
GO

-- clientes
CREATE TABLE OpeCli (
    OpeCli_Cve char(5) NOT NULL,                             -- 0 clave
    OpeCli_Rfc varchar(15) NULL,                             -- 1 rfc
    OpeCli_Nom varchar(100) NULL,                            -- 2 nombre
    OpeCli_Dom varchar(80) NULL,                             -- 3 domicilio
    OpeCli_Col varchar(80) NULL,                             -- 4 colonia
    OpeCli_Ciu char(3) NULL,                                 -- 5 ciudad OpeCiu_Cve
    OpeCli_Cp varchar(5) NULL,                               -- 6 codigo postal
    OpeCli_Fol varchar(20) NULL,                             -- 7 folio
    OpeCli_Cur varchar(18) NULL,                             -- 8 curp
    OpeCli_Tel varchar(30) NULL,                             -- 9 telefono
    OpeCli_Ema varchar(100) NULL,                            -- 10 correo
    CONSTRAINT PK_OpeCli PRIMARY KEY (OpeCli_Cve)
)
GO

-- almacenes
CREATE TABLE OpeAlm (
    OpeAlm_Clave char(3) NOT NULL,                           -- 0
    OpeAlm_Desc varchar(60) NULL,                            -- 1
    OpeAlm_Cta char(19) NULL,                                -- 2 cuenta contable
    OpeAlm_CtaNom varchar(100) NULL,                         -- 3 nombre de la cuenta
    CONSTRAINT PK_OpeAlm PRIMARY KEY (OpeAlm_Clave)
)
GO

-- ciudades
CREATE TABLE OpeCiu (
    OpeCiu_Cve char(3) NOT NULL,                             -- 0
    OpeCiu_Ciu varchar(60) NULL,                             -- 1 ciudad
    OpeCiu_Edo varchar(60) NULL,                             -- 2 estado
    OpeCiu_Pai varchar(60) NULL,                             -- 3 pais
    CONSTRAINT PK_OpeCiu PRIMARY KEY (OpeCiu_Cve)
)
GO

-- tablas de iva
CREATE TABLE OpeIva (
    OpeIva_Clave char(1) NOT NULL,                           -- 0
    OpeIva_Por decimal(18, 4) NULL,                          -- 1 tasa
    OpeIva_Dot char(1) NULL,                                 -- 2 tipo diot 0..3
    OpeIva_Des varchar(40) NULL,                             -- 3 descripcion
    CONSTRAINT PK_OpeIva PRIMARY KEY (OpeIva_Clave)
)
GO

-- tablas de ieps
CREATE TABLE OpeIesp (
    OpeIesp_Cve char(2) NOT NULL,                            -- 0
    OpeIesp_Por decimal(18, 4) NULL,                         -- 1 tasa
    OpeIesp_Des varchar(40) NULL,                            -- 2 descripcion
    CONSTRAINT PK_OpeIesp PRIMARY KEY (OpeIesp_Cve)
)
GO

-- tipos (clasificacion) de insumo
CREATE TABLE OpeTip (
    OpeTip_Cve char(1) NOT NULL,                             -- 0 0..4
    OpeTip_Des varchar(20) NULL,                             -- 1 descripcion
    OpeTip_Rsv002 varchar(100) NULL,                         -- 2 reservado
    OpeTip_CtaCnt char(19) NULL,                             -- 3 cuenta contable
    OpeTip_CtaDes varchar(100) NULL,                         -- 4 nombre de la cuenta
    CONSTRAINT PK_OpeTip PRIMARY KEY (OpeTip_Cve)
)
GO

-- grupos de insumos y proveedores
CREATE TABLE OpeGpo (
    OpeGpo_Clave char(3) NOT NULL,                           -- 0
    OpeGpo_Desc varchar(60) NULL,                            -- 1
    CONSTRAINT PK_OpeGpo PRIMARY KEY (OpeGpo_Clave)
)
GO

-- selecciones
CREATE TABLE OpeSel (
    OpeSel_Clave char(3) NOT NULL,                           -- 0
    OpeSel_Desc varchar(60) NULL,                            -- 1
    OpeSel_Cta char(19) NULL,                                -- 2 cuenta contable
    OpeSel_CtaNom varchar(100) NULL,                         -- 3 nombre de la cuenta
    CONSTRAINT PK_OpeSel PRIMARY KEY (OpeSel_Clave)
)
GO

-- grupos para poliza de compras (clasificacion numerica)
CREATE TABLE OpeAcc (
    OpeAcc_Clave char(3) NOT NULL,                           -- 0 posicion 1..100 del vector OpeIns_Sel
    OpeAcc_Desc varchar(60) NULL,                            -- 1
    CONSTRAINT PK_OpeAcc PRIMARY KEY (OpeAcc_Clave)
)
GO

-- zonas
CREATE TABLE OpeZon (
    OpeZon_Cve char(3) NOT NULL,                             -- 0
    OpeZon_Des varchar(60) NULL,                             -- 1
    OpeZon_Cta char(19) NULL,                                -- 2 cuenta contable
    OpeZon_CtaNom varchar(100) NULL,                         -- 3 nombre de la cuenta
    OpeZon_Iva char(1) NULL,                                 -- 4 causa iva 0/1
    CONSTRAINT PK_OpeZon PRIMARY KEY (OpeZon_Cve)
)
GO

-- tabla de referencia para aplicacion contable
CREATE TABLE OpeTrc (
    OpeTrc_Clave int IDENTITY(1, 1) NOT NULL,                -- 0
    OpeTrc_Zon char(3) NULL,                                 -- 1 OpeZon_Cve
    OpeTrc_Sel char(3) NULL,                                 -- 2 OpeAcc_Clave
    OpeTrc_Cta char(19) NULL,                                -- 3 cuenta
    OpeTrc_Nom varchar(100) NULL,                            -- 4 nombre
    OpeTrc_Imp decimal(18, 2) NULL,                          -- 5 importe
    OpeTrc_Ct2 char(19) NULL,                                -- 6 cuenta 2
    OpeTrc_Nc2 varchar(100) NULL,                            -- 7 nombre 2
    CONSTRAINT PK_OpeTrc PRIMARY KEY (OpeTrc_Clave)
)
GO

-- agentes
CREATE TABLE OpeAge (
    OpeAge_Cve char(3) NOT NULL,                             -- 0
    OpeAge_Nom varchar(60) NULL,                             -- 1
    CONSTRAINT PK_OpeAge PRIMARY KEY (OpeAge_Cve)
)
GO

-- contado / credito
CREATE TABLE OpeCc (
    OpeCc_Cve char(1) NOT NULL,                              -- 0 0 contado 1 credito
    OpeCc_Nom varchar(40) NULL,                              -- 1
    CONSTRAINT PK_OpeCc PRIMARY KEY (OpeCc_Cve)
)
GO

-- pedimentos
CREATE TABLE OpePed (
    OpePed_Ped char(20) NOT NULL,                            -- 0 pedimento
    OpePed_Fec datetime NULL,                                -- 1 fecha
    OpePed_Adu varchar(20) NULL,                             -- 2 aduana
    CONSTRAINT PK_OpePed PRIMARY KEY (OpePed_Ped)
)
GO

-- columnas del reporte por almacen
CREATE TABLE OpeRep (
    OpeRep_Pos char(2) NOT NULL,                             -- 0 01..16
    OpeRep_Alm char(3) NULL,                                 -- 1 almacen
    OpeRep_Tit varchar(30) NULL,                             -- 2 titulo
    CONSTRAINT PK_OpeRep PRIMARY KEY (OpeRep_Pos)
)
GO

-- bancos del sat
CREATE TABLE OpeSatBan (
    OpeSatBan_Cve char(3) NOT NULL,                          -- 0 clave sat
    OpeSatBan_Des varchar(60) NULL,                          -- 1 banco
    OpeSatBan_Rfc varchar(13) NULL,                          -- 2 rfc
    CONSTRAINT PK_OpeSatBan PRIMARY KEY (OpeSatBan_Cve)
)
GO

-- agrupaciones (insumos por grupo) base de vwStk
CREATE TABLE OpeAgr (
    OpeAgr_Con int IDENTITY(1, 1) NOT NULL,                  -- 0
    OpeAgr_Gpo char(3) NULL,                                 -- 1 agrupacion OpeGpo_Clave
    OpeAgr_Ins char(6) NULL,                                 -- 2 insumo
    OpeAgr_Can decimal(18, 4) NULL,                          -- 3 cantidad
    CONSTRAINT PK_OpeAgr PRIMARY KEY (OpeAgr_Con)
)
GO

-- inventario fisico inicial base de vwIfi2
CREATE TABLE OpeIfi (
    OpeIfi_Cve char(9) NOT NULL,                             -- 0 almacen(3) + insumo(6)
    OpeIfi_Alm char(3) NULL,                                 -- 1 almacen
    OpeIfi_Ins char(6) NULL,                                 -- 2 insumo
    OpeIfi_Fec datetime NULL,                                -- 3 fecha
    OpeIfi_Can decimal(18, 4) NULL,                          -- 4 inventario fisico inicial
    CONSTRAINT PK_OpeIfi PRIMARY KEY (OpeIfi_Cve)
)
GO

-- listas para combos base de vwCmb
CREATE TABLE OpeCmb (
    OpeCmb_Con int IDENTITY(1, 1) NOT NULL,                  -- 0
    OpeCmb_Cve char(3) NULL,                                 -- 1 lista
    OpeCmb_Ord int NULL,                                     -- 2 orden
    OpeCmb_Val varchar(10) NULL,                             -- 3 valor
    OpeCmb_Des varchar(60) NULL,                             -- 4 texto
    CONSTRAINT PK_OpeCmb PRIMARY KEY (OpeCmb_Con)
)
GO

-- folios - un renglon 0001 - OpeFol_FolEti se lee por posicion (ord 17)
CREATE TABLE OpeFol (
    OpeFol_Cve char(4) NOT NULL,                             -- 0 0001
    OpeFol_FolOco int NULL,                                  -- 1 ordenes de compra
    OpeFol_FolReq int NULL,                                  -- 2 requisiciones
    OpeFol_FolPre int NULL,                                  -- 3 presupuestos
    OpeFol_Fol04 int NULL,                                   -- 4
    OpeFol_Fol05 int NULL,                                   -- 5
    OpeFol_Fol06 int NULL,                                   -- 6
    OpeFol_Fol07 int NULL,                                   -- 7
    OpeFol_Fol08 int NULL,                                   -- 8
    OpeFol_Fol09 int NULL,                                   -- 9
    OpeFol_Fol10 int NULL,                                   -- 10
    OpeFol_Fol11 int NULL,                                   -- 11
    OpeFol_Fol12 int NULL,                                   -- 12
    OpeFol_Fol13 int NULL,                                   -- 13
    OpeFol_Fol14 int NULL,                                   -- 14
    OpeFol_Fol15 int NULL,                                   -- 15
    OpeFol_Fol16 int NULL,                                   -- 16
    OpeFol_FolEti int NULL,                                  -- 17 etiquetas
    CONSTRAINT PK_OpeFol PRIMARY KEY (OpeFol_Cve)
)
GO

-- presupuestos / remisiones (encabezado) - lecturas por posicion
CREATE TABLE OpePre (
    OpePre_Cve char(10) NOT NULL,                            -- 0 ano(4) + folio(6)
    OpePre_Tip char(1) NULL,                                 -- 1 tipo
    OpePre_Num char(5) NULL,                                 -- 2 proveedor o cliente
    OpePre_Fec datetime NULL,                                -- 3 fecha
    OpePre_Tca decimal(18, 5) NULL,                          -- 4 tipo de cambio
    OpePre_Piv decimal(18, 4) NULL,                          -- 5 tasa de iva
    OpePre_Sta char(1) NULL,                                 -- 6 estatus
    OpePre_Mon char(1) NULL,                                 -- 7 moneda
    OpePre_Tiv char(1) NULL,                                 -- 8 tabla de iva
    OpePre_Alm char(3) NULL,                                 -- 9 almacen
    OpePre_Hoj varchar(20) NULL,                             -- 10 remision
    OpePre_Ord varchar(20) NULL,                             -- 11 orden
    OpePre_Age char(3) NULL,                                 -- 12 agente
    OpePre_Cc char(1) NULL,                                  -- 13 contado / credito
    OpePre_Sfa char(1) NULL,                                 -- 14 estatus de facturacion
    OpePre_Fac varchar(12) NULL,                             -- 15 factura
    OpePre_Txt varchar(250) NULL,                            -- 16 comentario
    CONSTRAINT PK_OpePre PRIMARY KEY (OpePre_Cve)
)
GO

-- renglones de presupuestos
CREATE TABLE OpeMpr (
    OpeMpr_Con int IDENTITY(1, 1) NOT NULL,                  -- 0 renglon
    OpeMpr_Cve char(10) NULL,                                -- 1 OpePre_Cve
    OpeMpr_Ins char(6) NULL,                                 -- 2 insumo
    OpeMpr_Can decimal(18, 4) NULL,                          -- 3 cantidad
    OpeMpr_Uni decimal(18, 4) NULL,                          -- 4 precio unitario
    OpeMpr_Sur decimal(18, 4) NULL,                          -- 5 surtido
    OpeMpr_Iva decimal(18, 4) NULL,                          -- 6 importe iva
    OpeMpr_Txt varchar(250) NULL,                            -- 7 descripcion
    CONSTRAINT PK_OpeMpr PRIMARY KEY (OpeMpr_Con)
)
GO

-- ordenes de compra (encabezado)
CREATE TABLE OpeOco (
    OpeOco_Cve char(10) NOT NULL,                            -- 0 ano(4) + folio(6)
    OpeOco_Num char(5) NULL,                                 -- 1 proveedor
    OpeOco_Fec datetime NULL,                                -- 2 fecha
    OpeOco_Tca decimal(18, 5) NULL,                          -- 3 tipo de cambio
    OpeOco_Mon char(1) NULL,                                 -- 4 moneda
    OpeOco_Piv decimal(18, 4) NULL,                          -- 5 tasa de iva
    OpeOco_Tiv char(1) NULL,                                 -- 6 tabla de iva
    OpeOco_Sta char(1) NULL,                                 -- 7 estatus
    OpeOco_Conc char(10) NULL,                               -- 8 documento que la concluye
    OpeOco_FecConc datetime NULL,                            -- 9 fecha de conclusion
    OpeOco_Sfa char(1) NULL,                                 -- 10 estatus de facturacion 0/1
    OpeOco_Alm char(3) NULL,                                 -- 11 almacen
    OpeOco_Age char(3) NULL,                                 -- 12 agente
    OpeOco_Req char(1) NULL,                                 -- 13 requisicion 0/1
    OpeOco_Txt varchar(250) NULL,                            -- 14 comentario
    CONSTRAINT PK_OpeOco PRIMARY KEY (OpeOco_Cve)
)
GO

-- renglones de ordenes de compra - OpeMoc_Sur se lee por posicion (ord 5)
CREATE TABLE OpeMoc (
    OpeMoc_Con int IDENTITY(1, 1) NOT NULL,                  -- 0 renglon
    OpeMoc_Cve char(10) NULL,                                -- 1 OpeOco_Cve
    OpeMoc_Ins char(6) NULL,                                 -- 2 insumo
    OpeMoc_Can decimal(18, 4) NULL,                          -- 3 cantidad
    OpeMoc_Uni decimal(18, 4) NULL,                          -- 4 precio unitario
    OpeMoc_Sur decimal(18, 4) NULL,                          -- 5 surtido
    OpeMoc_Iva decimal(18, 4) NULL,                          -- 6 importe iva
    OpeMoc_Txt varchar(250) NULL,                            -- 7 descripcion
    CONSTRAINT PK_OpeMoc PRIMARY KEY (OpeMoc_Con)
)
GO

-- referencias rfc / insumo (DDL de Verifica_Version)
CREATE TABLE OpeTab (OpeTab_Con int PRIMARY KEY IDENTITY, OpeTab_Rfc char(15), OpeTab_Cve char(20), OpeTab_Ins char(6))
GO

-- bitacora de envio de ordenes de compra (sierra_maggs.RevisarBdOpe)
CREATE TABLE OpeMaggsCxpEnvio (
    OpeMaggsCxpEnvio_id int IDENTITY(1, 1) NOT NULL,
    OpeMaggsCxpEnvio_Fec datetime NOT NULL DEFAULT (getdate()),
    OpeMaggsCxpEnvio_Status int NOT NULL DEFAULT (0),
    OpeMaggsCxpEnvio_OrdenSierra varchar(30) NOT NULL,
    OpeMaggsCxpEnvio_OrdenMaggs varchar(30) NOT NULL,
    OpeMaggsCxpEnvio_Compra varchar(30) NULL,
    OpeMaggsCxpEnvio_Fec_Compra datetime NOT NULL DEFAULT (getdate()),
    OpeMaggsCxpEnvio_Request_Sucursal varchar(5) NULL,
    OpeMaggsCxpEnvio_Request_RfcProveedor varchar(15) NULL,
    OpeMaggsCxpEnvio_Request_Usuario varchar(10) NULL,
    OpeMaggsCxpEnvio_Request_TipoMoneda int NULL,
    OpeMaggsCxpEnvio_Request_Subtotal decimal(18, 2) NULL,
    OpeMaggsCxpEnvio_Request_Descuento decimal(18, 2) NULL,
    OpeMaggsCxpEnvio_Request_Ieps decimal(18, 2) NULL,
    OpeMaggsCxpEnvio_Request_Impuesto decimal(18, 2) NULL,
    OpeMaggsCxpEnvio_Request_Total decimal(18, 2) NULL,
    OpeMaggsCxpEnvio_Request_Comentario varchar(255) NULL,
    OpeMaggsCxpEnvio_Response_IdOrdenCompra varchar(30) NULL,
    OpeMaggsCxpEnvio_Response_Respuesta varchar(255) NULL,
    OpeMaggsCxpEnvio_Response_Mensaje varchar(255) NULL,
    OpeMaggsCxpEnvio_Suc varchar(3) NULL,
    CONSTRAINT PK_OpeMaggsCxpEnvio PRIMARY KEY (OpeMaggsCxpEnvio_id)
)
GO

CREATE INDEX IX_OpeMaggsCxpEnvio_OrdenMaggs ON OpeMaggsCxpEnvio (OpeMaggsCxpEnvio_OrdenMaggs)
GO

CREATE INDEX IX_OpeMaggsCxpEnvio_OrdenSierra ON OpeMaggsCxpEnvio (OpeMaggsCxpEnvio_OrdenSierra)
GO

-- bitacora de recepcion (sierra_maggs.RevisarBdOpe)
CREATE TABLE OpeMaggsCxpRecep (
    OpeMaggsCxpRecep_id int IDENTITY(1, 1) NOT NULL,
    OpeMaggsCxpRecep_Fec datetime NOT NULL DEFAULT (getdate()),
    OpeMaggsCxpRecep_Status int NOT NULL DEFAULT (0),
    OpeMaggsCxpRecep_OrdenSierra varchar(30) NULL,
    OpeMaggsCxpRecep_OrdenMaggs varchar(30) NULL,
    OpeMaggsCxpRecep_Request_IdOrdenCompra varchar(30) NULL,
    OpeMaggsCxpRecep_Request_Rfc varchar(15) NULL,
    OpeMaggsCxpRecep_Request_Total decimal(18, 2) NULL,
    OpeMaggsCxpRecep_Request_TipoMoneda int NULL,
    OpeMaggsCxpRecep_Request_TipoCambio decimal(18, 2) NULL,
    OpeMaggsCxpRecep_Response_Status int NOT NULL DEFAULT (0),
    OpeMaggsCxpRecep_Response_Respuesta varchar(255) NULL,
    OpeMaggsCxpRecep_Response_Mensaje varchar(255) NULL,
    OpeMaggsCxpRecep_Response_Guid varchar(255) NULL,
    OpeMaggsCxpRecep_Suc varchar(3) NULL,
    CONSTRAINT PK_OpeMaggsCxpRecep PRIMARY KEY (OpeMaggsCxpRecep_id)
)
GO

CREATE INDEX IX_OpeMaggsCxpRecep_OrdenMaggs ON OpeMaggsCxpRecep (OpeMaggsCxpRecep_OrdenMaggs)
GO

-- bitacora de validacion de proveedores (sierra_maggs.RevisarBdOpe)
CREATE TABLE OpeMaggsValidaPrv (
    OpeMaggsValidaPrv_id int IDENTITY(1, 1) NOT NULL,
    OpeMaggsValidaPrv_Fec datetime NOT NULL DEFAULT (getdate()),
    OpeMaggsValidaPrv_Status int NOT NULL DEFAULT (0),
    OpeMaggsValidaPrv_Request_Rfc varchar(15) NULL,
    OpeMaggsValidaPrv_Response_Status int NOT NULL DEFAULT (0),
    OpeMaggsValidaPrv_Response_Respuesta varchar(255) NULL,
    OpeMaggsValidaPrv_Response_Mensaje varchar(255) NULL,
    OpeMaggsValidaPrv_Suc varchar(3) NULL,
    CONSTRAINT PK_OpeMaggsValidaPrv PRIMARY KEY (OpeMaggsValidaPrv_id)
)
GO

CREATE INDEX IX_OpeMaggsValidaPrv ON OpeMaggsValidaPrv (OpeMaggsValidaPrv_Request_Rfc)
GO

-- vistas con DDL en el codigo (texto identico al de Verifica_Version / frmCom_ConsultarCompras.7)
CREATE VIEW vwDoc AS SELECT OpeDoc.OpeDoc_Cve AS aCve, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Fac AS aFac, OpeDoc.OpeDoc_Nom AS aNom, OpeDoc.OpeDoc_Alo AS aAlo, OpeDoc.OpeDoc_Ald AS aAld, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Dsc AS aDsc, OpeDoc.OpeDoc_Tca AS aTca, OpeDoc.OpeDoc_Ies AS aIes, OpeDoc.OpeDoc_Iva AS aIva, OpeDoc.OpeDoc_Mon AS aMon, OpeDoc.OpeDoc_Ped AS aPed, OpeDoc.OpeDoc_Fei AS aFei, OpeDoc.OpeDoc_Adu AS aAdu, 0.00 AS aSub, 0.00 AS aTot, OpeDoc.OpeDoc_Tiv AS aTiv, OpePrv.OpePrv_Gpo AS aGpo, OpePrv.OpePrv_Sel AS aSel, OpeDoc.OpeDoc_Pol AS aPol, OpePrv.OpePrv_Cta AS aCta, OpePrv.OpePrv_CtaNom AS aNoc, OpeDoc.OpeDoc_Hoj AS aHoj, OpeDoc.OpeDoc_Ord AS aOrd, OpeDoc.OpeDoc_Age AS aAge, OpeDoc.OpeDoc_Cc AS aCc, OpeAge.OpeAge_Nom AS aNag, OpeAlm.OpeAlm_Desc AS aNalm, OpeDoc.OpeDoc_FePed AS aFePed, OpeDoc.OpeDoc_FeFei AS aFeFei, OpeDoc.OpeDoc_FeAdu AS aFeAdu, OpeDoc.OpeDoc_FeCadOri AS aCadOri, OpeDoc.OpeDoc_FeSelDig AS aSelDig, OpeDoc.OpeDoc_FeFec AS aFeFec, OpeDoc.OpeDoc_FeNumCer AS aFeNumCer, OpeDoc.OpeDoc_FeNumApr AS aFeNumApr, OpeDoc.OpeDoc_FeAnoApr AS aFeAnoApr, OpeDoc.OpeDoc_FeSer AS aFeSer, OpeDoc.OpeDoc_FeImp AS aFeImp, OpeDoc.OpeDoc_FeSta AS aFeSta, OpeDoc.OpeDoc_FeCanc AS aFeCanc, OpeDoc.OpeDoc_Uuid AS aUuid, OpeDoc.OpeDoc_FecCert AS aFecCert, OpeDoc.OpeDoc_Qrc AS aQrc, OpeDoc.OpeDoc_CadOriCerSat AS aCadOriCerSat, OpeDoc.OpeDoc_SelloSat AS aSelloSat, OpeDoc.OpeDoc_CertSat AS aCertSat, 0.00 AS aSubFac, 0.00 AS aSubNc, 0.00 AS aIvaDif, 0.00 AS aTotFacNc, OpeDoc.OpeDoc_RegFis AS aRegFis, OpeDoc.OpeDoc_ForPag AS aForPag, OpeDoc.OpeDoc_MetPag AS aMetPag, OpeDoc.OpeDoc_CtaPag AS aCtaPag, OpeDoc.OpeDoc_NumSuc AS aNumSuc, OpeDoc.OpeDoc_StaRem AS aStaRem, OpeDoc.OpeDoc_StaPagRem AS aStaPagRem, OpeDoc.OpeDoc_FacPagRem AS aFacPagRem, OpeDoc.OpeDoc_FecPagRem AS aFecPagRem, OpeDoc.OpeDoc_SubTot AS aSubTot, OpeDoc.OpeDoc_RetIsr AS aRetIsr, OpeDoc.OpeDoc_RetIva AS aRetIva, OpeDoc.OpeDoc_TipFac AS aTipFac, OpeDoc.OpeDoc_Cms AS aCms, 0 AS aNumPag, 0.00 AS aSumPag, 0.00 AS aSalPag FROM     OpeDoc INNER JOIN OpeAlm ON OpeDoc.OpeDoc_Alo = OpeAlm.OpeAlm_Clave LEFT OUTER JOIN OpeAge ON OpeDoc.OpeDoc_Age = OpeAge.OpeAge_Cve LEFT OUTER JOIN OpePrv ON OpeDoc.OpeDoc_Num = OpePrv.OpePrv_Cve
GO

CREATE VIEW vwClaTip AS SELECT OpeDoc.OpeDoc_Cve AS aCve, OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Tip AS aTip, OpeMov.OpeMov_Can AS aCan, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aTot FROM OpeDoc INNER JOIN OpeMov ON OpeDoc.OpeDoc_Cve = OpeMov.OpeMov_Cve INNER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
GO

CREATE VIEW vwTab AS SELECT OpeTab_Con AS aCon, OpeTab_Rfc AS aRfc, OpeTab_Cve AS aCve, OpeTab_Ins AS aIns FROM  OpeTab
GO

CREATE VIEW vwFacR AS SELECT OpeDoc.OpeDoc_Fac AS aFac, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, COUNT(OpeMov.OpeMov_Ins) AS aIns, OpeDoc.OpeDoc_Tip AS aTip, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, SUM(OpeMov.OpeMov_Iva) AS aIva, SUM(OpeDoc.OpeDoc_Ies) AS aIes FROM  OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve GROUP BY OpeDoc.OpeDoc_Nom, OpeDoc.OpeDoc_Tip, OpeDoc.OpeDoc_Fac, OpeDoc.OpeDoc_Num, OpeDoc.OpeDoc_Fec HAVING (OpeDoc.OpeDoc_Tip = 'C') OR (OpeDoc.OpeDoc_Tip = 'E')
GO

CREATE VIEW vwFacRes AS SELECT aFac, aFec, aNum, aNom, aIns, aSub, aIva, aSub + aIva AS aTot, aIes FROM vwFacR
GO

CREATE VIEW vwFecR AS SELECT OpeDoc.OpeDoc_Fec AS aFec, COUNT(DISTINCT OpeDoc.OpeDoc_Fac) AS aFac, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, SUM(OpeMov.OpeMov_Iva) AS aIva, OpeDoc.OpeDoc_Tip AS aTip, SUM(OpeDoc.OpeDoc_Ies) AS aIes, OpeDoc.OpeDoc_RetIsr AS aIsr FROM   OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve GROUP BY OpeDoc.OpeDoc_Fec, OpeDoc.OpeDoc_Tip, OpeDoc.OpeDoc_RetIsr HAVING  (OpeDoc.OpeDoc_Tip = 'C') OR (OpeDoc.OpeDoc_Tip = 'E')
GO

CREATE VIEW vwFecRes AS SELECT aFec, aFac, aSub, aIva, aSub + aIva + aIes - aIsr AS aTot, aIes, aIsr FROM vwFecR
GO

CREATE VIEW vwPrvR AS SELECT OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, COUNT(DISTINCT OpeDoc.OpeDoc_Fec) AS aFec, COUNT(DISTINCT OpeMov.OpeMov_Cve) AS aFac, OpeDoc.OpeDoc_Tip AS aTip, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, SUM(OpeMov.OpeMov_Iva) AS aIva, OpePrv.OpePrv_Gpo AS aGpo, OpeDoc.OpeDoc_Age AS aAge, OpeAge.OpeAge_Nom AS aNag, SUM(OpeDoc.OpeDoc_Ies) AS aIes FROM      OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpePrv ON OpeDoc.OpeDoc_Num = OpePrv.OpePrv_Cve LEFT OUTER JOIN OpeAge ON OpeDoc.OpeDoc_Age = OpeAge.OpeAge_Cve GROUP BY OpeDoc.OpeDoc_Num, OpeDoc.OpeDoc_Nom, OpeDoc.OpeDoc_Tip, OpePrv.OpePrv_Gpo, OpeDoc.OpeDoc_Age, OpeAge.OpeAge_Nom HAVING (OpeDoc.OpeDoc_Tip = 'C') OR (OpeDoc.OpeDoc_Tip = 'E')
GO

CREATE VIEW vwPrvRes AS SELECT aNum, aNom, SUM(aFac) AS aFac, SUM(aSub) AS aSub, SUM(aIva) AS aIva, SUM(aSub + aIva + aIes) AS aTot, aAge, aNag, aIes FROM vwPrvR GROUP BY aNum, aNom, aAge, aNag, aIes
GO

CREATE VIEW vwMov AS SELECT OpeMov.OpeMov_Con AS aCon, OpeMov.OpeMov_Cve AS aCve, OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeMov.OpeMov_Can AS aCan, OpeIns.OpeIns_Uco AS aUco, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Cto AS aCto, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aExt, OpeMov.OpeMov_Can * OpeMov.OpeMov_Cto AS aExc, OpeIns.OpeIns_Iva AS aTiv, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Tca AS aTca, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Fac AS aFac, OpeDoc.OpeDoc_Alo AS aAlo, OpeDoc.OpeDoc_Ald AS aAld, OpeMov.OpeMov_Iva AS aIva, OpePrv.OpePrv_Rfc AS aRfc, OpePrv.OpePrv_Dom AS aDom, OpePrv.OpePrv_Col AS aCol, OpeCiu.OpeCiu_Ciu AS aCiu, OpePrv.OpePrv_Cp AS aCp, OpePrv.OpePrv_Fol AS aFol, OpePrv.OpePrv_Cur AS aCur, OpeDoc.OpeDoc_Mon AS aMon, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Sel AS aSel, MONTH(OpeDoc.OpeDoc_Fec) AS aMes, OpeIns.OpeIns_Tip AS aTii, OpeIns.OpeIns_Pco AS aPco, OpeMov.OpeMov_Pes AS aPes, 0.0000 AS aPun, OpeDoc.OpeDoc_Hoj AS aHoj, OpeDoc.OpeDoc_Ord AS aOrd, OpeDoc.OpeDoc_Age AS aAge, OpeCc.OpeCc_Nom AS aCc, OpeDoc.OpeDoc_Ped AS aDPed, OpeDoc.OpeDoc_Fei AS aDFei, OpeDoc.OpeDoc_Adu AS aDAdu, OpeIns.OpeIns_Ped AS aIPed, OpePed.OpePed_Fec AS aIFec, OpePed.OpePed_Adu AS aIAdu, OpeMov.OpeMov_Txt AS aTxt, OpeDoc.OpeDoc_FeCadOri AS aCadOri, OpeDoc.OpeDoc_FeSelDig AS aSelDig, OpeDoc.OpeDoc_FeFec AS aFeFec, OpeDoc.OpeDoc_FeNumCer AS aFeNumCer, OpeDoc.OpeDoc_FeNumApr AS aFeNumApr, OpeDoc.OpeDoc_FeAnoApr AS aFeAnoApr, CAST('' AS Image) AS aJpg, OpeDoc.OpeDoc_Uuid AS aUuid, OpeDoc.OpeDoc_FecCert AS aFecCert, OpeDoc.OpeDoc_Qrc AS aQrc, OpeDoc.OpeDoc_CadOriCerSat AS aCadOriCerSat, OpeDoc.OpeDoc_SelloSat AS aSelloSat, OpeDoc.OpeDoc_CertSat AS aCertSat, OpeDoc.OpeDoc_Iva AS aIvaDoc, OpeIns.OpeIns_CatSat AS aCveSat, OpeIns.OpeIns_UniSat AS aUniSat, '-' AS aDesCveSat, '-' AS aDesUniSat, '-' AS aTraslados, '-' AS aBase, '-' AS aImpuesto, '-' AS aTipoFactor, '-' AS aTasaOcuota, '-' AS aImporte, 0.000000 AS aIsrTasaCuota, 0.000000 AS aIvaTasaCuota, 0.00 AS aIsrRet, 0.00 AS aIvaRet, OpeIns.OpeIns_CtaPredial AS aCtaPred, OpeDoc.OpeDoc_RetIsr AS aRetIsr, OpeDoc.OpeDoc_RetIva AS aRetIva, 0.0000 AS aIeps, OpeDoc.OpeDoc_Ies AS aIepsDoc, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem FROM   OpePrv RIGHT OUTER JOIN OpeMov LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve LEFT OUTER JOIN OpePed ON OpeIns.OpeIns_Ped = OpePed.OpePed_Ped LEFT OUTER JOIN OpeCc RIGHT OUTER JOIN OpeDoc ON OpeCc.OpeCc_Cve = OpeDoc.OpeDoc_Cc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve ON OpePrv.OpePrv_Cve = OpeDoc.OpeDoc_Num LEFT OUTER JOIN OpeCiu ON OpePrv.OpePrv_Ciu = OpeCiu.OpeCiu_Cve
GO

CREATE VIEW vwMoc AS SELECT OpeMoc.OpeMoc_Con AS aCon, OpeMoc.OpeMoc_Cve AS aCve, OpeMoc.OpeMoc_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeMoc.OpeMoc_Can AS aCan, OpeMoc.OpeMoc_Sur AS aSur, OpeIns.OpeIns_Uco AS aUco, OpeMoc.OpeMoc_Uni AS aUni, OpeMoc.OpeMoc_Can * OpeMoc.OpeMoc_Uni AS aExt, OpeIns.OpeIns_Iva AS aTiv, OpeMoc.OpeMoc_Iva AS aIva, OpeOco.OpeOco_Num AS aNum, OpePrv.OpePrv_Rfc AS aRfc, OpePrv.OpePrv_Nom AS aNom, OpePrv.OpePrv_Dom AS aDom, OpePrv.OpePrv_Col AS aCol, OpeCiu.OpeCiu_Ciu AS aCiu, OpePrv.OpePrv_Cp AS aCp, OpePrv.OpePrv_Fol AS aFol, OpePrv.OpePrv_Cur AS aCur, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Sel AS aSel, OpeIns.OpeIns_Tip AS aTii, OpeOco.OpeOco_Fec AS aFec, OpeOco.OpeOco_Tca AS aTca, OpeOco.OpeOco_Mon AS aMon, SUBSTRING(OpeOco.OpeOco_Cve, 1, 4) AS aAno, SUBSTRING(OpeOco.OpeOco_Cve, 5, 6) AS aOco, OpeOco.OpeOco_Sta AS aSta, SUBSTRING(OpeOco.OpeOco_Conc, 5, 6) AS aConc, OpeOco.OpeOco_FecConc AS aFecConc, OpeOco.OpeOco_Sfa AS aSfa, OpeMoc.OpeMoc_Txt AS aTxt, OpeOco.OpeOco_Alm AS aAlm, OpeOco.OpeOco_Age AS aAge, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem FROM    OpeMoc INNER JOIN OpeIns ON OpeMoc.OpeMoc_Ins = OpeIns.OpeIns_Cve INNER JOIN OpeOco ON OpeMoc.OpeMoc_Cve = OpeOco.OpeOco_Cve INNER JOIN OpeCiu INNER JOIN OpePrv ON OpeCiu.OpeCiu_Cve = OpePrv.OpePrv_Ciu ON OpeOco.OpeOco_Num = OpePrv.OpePrv_Cve
GO

CREATE VIEW vwCla AS SELECT Top (100) PERCENT OpeDoc.OpeDoc_Fec AS aFec, OpeIns.OpeIns_Tip AS aCla, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aTot, OpeDoc.OpeDoc_Tip AS aTip FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve INNER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve GROUP BY OpeIns.OpeIns_Tip, OpeDoc.OpeDoc_Tip, OpeDoc.OpeDoc_Fec HAVING OpeDoc.OpeDoc_Tip = 'C'ORDER BY aTot DESC
GO

-- vistas sin DDL en el codigo
-- tipos de insumo para los combos (el indice del combo es OpeTip_Cve)
CREATE VIEW vwTipos AS SELECT OpeTip.OpeTip_Cve AS aCve, OpeTip.OpeTip_Des AS aDes FROM OpeTip
GO

-- listas para combos
CREATE VIEW vwCmb AS SELECT OpeCmb.OpeCmb_Cve AS aCve, OpeCmb.OpeCmb_Ord AS aOrd, OpeCmb.OpeCmb_Val AS aVal, OpeCmb.OpeCmb_Des AS aDes FROM OpeCmb
GO

-- compra sugerida: un renglon por insumo con los meses y totales en cero (los llena Carga_ComprasMes)
CREATE VIEW vwComSug AS SELECT OpeIns.OpeIns_Cve AS aCve, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Uco AS aUco, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Sel AS aSel, OpeIns.OpeIns_Tip AS aTip, 0.0000 AS Ene, 0.0000 AS Feb, 0.0000 AS Mar, 0.0000 AS Abr, 0.0000 AS May, 0.0000 AS Jun, 0.0000 AS Jul, 0.0000 AS Ago, 0.0000 AS Sep, 0.0000 AS Oct, 0.0000 AS Nov, 0.0000 AS Dic, 0.0000 AS aTot, 0.0000 AS aPrm, 0.0000 AS aCan, OpeIns.OpeIns_Pco AS aUni, 0.0000 AS aExt, OpeIns.OpeIns_Min AS aMin, OpeIns.OpeIns_Max AS aMax, 0 AS aCam, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem FROM OpeIns
GO

-- inventario fisico inicial por almacen + insumo
CREATE VIEW vwIfi2 AS SELECT OpeIfi.OpeIfi_Cve AS aCve, OpeIfi.OpeIfi_Alm AS aAlm, OpeIfi.OpeIfi_Ins AS aIns, OpeIfi.OpeIfi_Fec AS aFec, OpeIfi.OpeIfi_Can AS Ini FROM OpeIfi
GO

-- insumos de cada agrupacion
CREATE VIEW vwStk AS SELECT OpeAgr.OpeAgr_Gpo AS aGpo, OpeAgr.OpeAgr_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Uco AS aUco, OpeAgr.OpeAgr_Can AS aCan FROM OpeAgr LEFT OUTER JOIN OpeIns ON OpeAgr.OpeAgr_Ins = OpeIns.OpeIns_Cve
GO

-- procedimientos con DDL en el codigo (ALTER PROCEDURE de Verifica_Version escrito como CREATE)
CREATE PROCEDURE [dbo].[sp_ComFecRes] @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS SELECT     dbo.OpeDoc.OpeDoc_Fec AS aFec, COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fac) AS aFac, SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, dbo.OpeDoc.OpeDoc_Tip, SUM(dbo.Opedoc.Opedoc_Ies) AS aIes INTO          #vwResFec FROM         dbo.OpeMov INNER JOIN dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal) GROUP BY dbo.OpeDoc.OpeDoc_Fec, dbo.OpeDoc.OpeDoc_Tip HAVING (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip =@Tip2) SELECT     #vwResFec.aFec, #vwResFec.aFac, #vwResFec.aSub, #vwResFec.aIva, #vwResFec.aIes, #vwResFec.aSub + #vwResFec.aIva + #vwResFec.aIes AS aTot FROM         #vwResFec ORDER BY #vwResFec.aFec
GO

CREATE PROCEDURE [dbo].[sp_ComFecResAlm] @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Alm as varchar(3), @Tip1 as varchar(1), @Tip2 as varchar(1) AS SELECT    dbo.OpeDoc.OpeDoc_Fec AS aFec, COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fac) AS aFac, SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, dbo.OpeDoc.OpeDoc_Tip, dbo.OpeDoc.OpeDoc_Alo, SUM(dbo.Opedoc.Opedoc_Ies) AS aIes INTO      #vwResFec FROM      dbo.OpeMov INNER JOIN dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve WHERE    (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal) and dbo.OpeDoc.OpeDoc_Alo = @Alm GROUP BY  dbo.OpeDoc.OpeDoc_Fec, dbo.OpeDoc.OpeDoc_Tip, dbo.OpeDoc.OpeDoc_Alo HAVING   (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip =@Tip2) SELECT   #vwResFec.aFec, #vwResFec.aFac, #vwResFec.aSub, #vwResFec.aIva, #vwResFec.aIes, #vwResFec.aSub + #vwResFec.aIva + #vwResFec.aIes AS aTot FROM     #vwResFec ORDER BY #vwResFec.aFec
GO

CREATE PROCEDURE [dbo].[sp_ComPrvRes] @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS SELECT     dbo.OpeDoc.OpeDoc_Num AS aNum, dbo.OpeDoc.OpeDoc_Nom AS aNom, COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fec) AS aFec, COUNT(DISTINCT dbo.OpeMov.OpeMov_Cve) AS aFac, dbo.OpeDoc.OpeDoc_Tip AS aTip, SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, SUM(dbo.Opedoc.Opedoc_Ies) AS aIes INTO      #vwResPrv FROM      dbo.OpeMov INNER JOIN dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal) GROUP BY dbo.OpeDoc.OpeDoc_Num, dbo.OpeDoc.OpeDoc_Nom, dbo.OpeDoc.OpeDoc_Tip HAVING (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip = @Tip2) SELECT     #vwResPrv.aNum, aNom, SUM(#vwResPrv.aFac) AS aFac, SUM(#vwResPrv.aSub) AS aSub, SUM(#vwResPrv.aIva) AS aIva, SUM(#vwResPrv.aIes) AS aIes, SUM(#vwResPrv.aSub + #vwResPrv.aIva + #vwResPrv.aIes) AS aTot FROM       #vwResPrv GROUP BY #vwResPrv.aNum, #vwResPrv.aNom ORDER BY #vwResprv.aNum
GO

CREATE PROCEDURE [dbo].[sp_ComPrvRes2] @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS SELECT     dbo.OpeDoc.OpeDoc_Num AS aNum, dbo.OpeDoc.OpeDoc_Nom AS aNom, COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fec) AS aFec, COUNT(DISTINCT dbo.OpeMov.OpeMov_Cve) AS aFac, dbo.OpeDoc.OpeDoc_Tip AS aTip, SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, SUM(dbo.Opedoc.Opedoc_Ies) AS aIes INTO      #vwResPrv FROM      dbo.OpeMov INNER JOIN dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal) GROUP BY dbo.OpeDoc.OpeDoc_Num, dbo.OpeDoc.OpeDoc_Nom, dbo.OpeDoc.OpeDoc_Tip HAVING (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip = @Tip2) SELECT     #vwResPrv.aNum, aNom, SUM(#vwResPrv.aFac) AS aFac, SUM(#vwResPrv.aSub) AS aSub, SUM(#vwResPrv.aIva) AS aIva, SUM(#vwResPrv.aIes) AS aIes, SUM(#vwResPrv.aSub + #vwResPrv.aIva + #vwResPrv.aIes) AS aTot FROM       #vwResPrv GROUP BY #vwResPrv.aNum, #vwResPrv.aNom ORDER BY #vwResprv.aNom
GO

CREATE PROCEDURE [dbo].[sp_ComPrvRes3] @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1), @Gpo as varchar(3) AS SELECT    dbo.OpeDoc.OpeDoc_Num AS aNum, dbo.OpeDoc.OpeDoc_Nom AS aNom, COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fec) AS aFec, COUNT(DISTINCT dbo.OpeMov.OpeMov_Cve) AS aFac, dbo.OpeDoc.OpeDoc_Tip AS aTip, SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, SUM(dbo.OpeDoc.OpeDoc_Ies) AS aIes, dbo.OpePrv.OpePrv_Gpo INTO      #vwResPrv FROM      dbo.OpeMov LEFT JOIN dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve LEFT JOIN dbo.OpePrv ON dbo.OpeDoc.OpeDoc_Num = dbo.OpePrv.OpePrv_Cve WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal) GROUP BY dbo.OpeDoc.OpeDoc_Num, dbo.OpeDoc.OpeDoc_Nom, dbo.OpeDoc.OpeDoc_Tip, dbo.OpePrv.OpePrv_Gpo HAVING ((dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip = @Tip2)) and (dbo.OpePrv.OpePrv_Gpo  = @Gpo) SELECT    #vwResPrv.aNum, aNom, SUM(#vwResPrv.aFac) AS aFac, SUM(#vwResPrv.aSub) AS aSub, SUM(#vwResPrv.aIva) AS aIva, SUM(#vwResPrv.aIes) AS aIes, SUM(#vwResPrv.aIes) AS aIes, SUM(#vwResPrv.aSub + #vwResPrv.aIva + #vwResPrv.aIes) AS aTot FROM      #vwResPrv GROUP BY #vwResPrv.aNum, #vwResPrv.aNom ORDER BY #vwResprv.aNum
GO

CREATE PROCEDURE [dbo].[sp_ComPrvRes4] @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1), @Gpo as varchar(3) AS SELECT    dbo.OpeDoc.OpeDoc_Num AS aNum, dbo.OpeDoc.OpeDoc_Nom AS aNom, COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fec) AS aFec, COUNT(DISTINCT dbo.OpeMov.OpeMov_Cve) AS aFac, dbo.OpeDoc.OpeDoc_Tip AS aTip, SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, SUM(dbo.OpeDoc.OpeDoc_Ies) AS aIes, dbo.OpePrv.OpePrv_Gpo INTO      #vwResPrv FROM      dbo.OpeMov LEFT JOIN dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve LEFT JOIN dbo.OpePrv ON dbo.OpeDoc.OpeDoc_Num = dbo.OpePrv.OpePrv_Cve WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal) GROUP BY dbo.OpeDoc.OpeDoc_Num, dbo.OpeDoc.OpeDoc_Nom, dbo.OpeDoc.OpeDoc_Tip, dbo.OpePrv.OpePrv_Gpo HAVING ((dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip = @Tip2)) and (dbo.OpePrv.OpePrv_Gpo  = @Gpo) SELECT    #vwResPrv.aNum, aNom, SUM(#vwResPrv.aFac) AS aFac, SUM(#vwResPrv.aSub) AS aSub, SUM(#vwResPrv.aIva) AS aIva, SUM(#vwResPrv.aIes) AS aIes, SUM(#vwResPrv.aIes) AS aIes, SUM(#vwResPrv.aSub + #vwResPrv.aIva + #vwResPrv.aIes) AS aTot FROM      #vwResPrv GROUP BY #vwResPrv.aNum, #vwResPrv.aNom ORDER BY #vwResprv.aNom
GO

CREATE PROCEDURE [dbo].[sp_ComFacRes] @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS SELECT     dbo.OpeDoc.OpeDoc_Fec AS aFec, COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fac) AS aFac, SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, dbo.OpeDoc.OpeDoc_Tip, SUM(dbo.Opedoc.Opedoc_Ies) AS aIes INTO          #vwResFec FROM         dbo.OpeMov INNER JOIN dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal) GROUP BY dbo.OpeDoc.OpeDoc_Fec, dbo.OpeDoc.OpeDoc_Tip HAVING (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip =@Tip2) SELECT     #vwResFec.aFec, #vwResFec.aFac, #vwResFec.aSub, #vwResFec.aIva, #vwResFec.aIes, #vwResFec.aSub + #vwResFec.aIva + #vwResFec.aIes AS aTot FROM         #vwResFec ORDER BY #vwResFec.aFec
GO

CREATE PROCEDURE [dbo].[sp_ComFacResAlm] @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Alm as varchar(3), @Tip1 as varchar(1), @Tip2 as varchar(1) AS SELECT    dbo.OpeDoc.OpeDoc_Fac AS aFac, dbo.OpeDoc.OpeDoc_Fec AS aFec, dbo.OpeDoc.OpeDoc_Num AS aNum, dbo.OpeDoc.OpeDoc_Nom AS aNom, COUNT(dbo.OpeMov.OpeMov_Ins) AS aIns, dbo.OpeDoc.OpeDoc_Tip AS aTip, SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, dbo.OpeDoc.OpeDoc_Alo INTO      #vwResFac FROM      dbo.OpeMov INNER JOIN dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve WHERE    (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal)  and dbo.OpeDoc.OpeDoc_Alo = @Alm GROUP BY dbo.OpeDoc.OpeDoc_Nom, dbo.OpeDoc.OpeDoc_Tip, dbo.OpeDoc.OpeDoc_Fac, dbo.OpeDoc.OpeDoc_Num, dbo.OpeDoc.OpeDoc_Fec, dbo.OpeDoc.OpeDoc_Alo HAVING  (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip =@Tip2) SELECT   aFac, aFec, aNum, aNom, aIns, aSub, aIva, aSub + aIva AS aTot FROM     #vwResFac ORDER BY #vwResFac.aFac
GO

-- procedimientos sin DDL en el codigo
-- compras por insumo resumen (por clave); 2 por nombre; 3 y 4 igual con @Gpo = OpeIns_Gpo
CREATE PROCEDURE sp_ComInsRes @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Uco AS aUco, OpeIns.OpeIns_Gpo AS aGpo, SUM(OpeMov.OpeMov_Can) AS aCan, CASE WHEN SUM(OpeMov.OpeMov_Can) = 0 THEN 0 ELSE SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) / SUM(OpeMov.OpeMov_Can) END AS aUni, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aExt, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, SUM(OpeMov.OpeMov_Iva) AS aIva, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) + SUM(OpeMov.OpeMov_Iva) AS aTot, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
GROUP BY OpeMov.OpeMov_Ins, OpeIns.OpeIns_Des, OpeIns.OpeIns_Uco, OpeIns.OpeIns_Gpo, OpeIns.OpeIns_Uem, OpeIns.OpeIns_Emp
ORDER BY aIns
GO

CREATE PROCEDURE sp_ComInsRes2 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Uco AS aUco, OpeIns.OpeIns_Gpo AS aGpo, SUM(OpeMov.OpeMov_Can) AS aCan, CASE WHEN SUM(OpeMov.OpeMov_Can) = 0 THEN 0 ELSE SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) / SUM(OpeMov.OpeMov_Can) END AS aUni, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aExt, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, SUM(OpeMov.OpeMov_Iva) AS aIva, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) + SUM(OpeMov.OpeMov_Iva) AS aTot, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
GROUP BY OpeMov.OpeMov_Ins, OpeIns.OpeIns_Des, OpeIns.OpeIns_Uco, OpeIns.OpeIns_Gpo, OpeIns.OpeIns_Uem, OpeIns.OpeIns_Emp
ORDER BY aDes
GO

CREATE PROCEDURE sp_ComInsRes3 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1), @Gpo as varchar(3) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Uco AS aUco, OpeIns.OpeIns_Gpo AS aGpo, SUM(OpeMov.OpeMov_Can) AS aCan, CASE WHEN SUM(OpeMov.OpeMov_Can) = 0 THEN 0 ELSE SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) / SUM(OpeMov.OpeMov_Can) END AS aUni, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aExt, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, SUM(OpeMov.OpeMov_Iva) AS aIva, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) + SUM(OpeMov.OpeMov_Iva) AS aTot, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2) AND (OpeIns.OpeIns_Gpo = @Gpo)
GROUP BY OpeMov.OpeMov_Ins, OpeIns.OpeIns_Des, OpeIns.OpeIns_Uco, OpeIns.OpeIns_Gpo, OpeIns.OpeIns_Uem, OpeIns.OpeIns_Emp
ORDER BY aIns
GO

CREATE PROCEDURE sp_ComInsRes4 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1), @Gpo as varchar(3) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Uco AS aUco, OpeIns.OpeIns_Gpo AS aGpo, SUM(OpeMov.OpeMov_Can) AS aCan, CASE WHEN SUM(OpeMov.OpeMov_Can) = 0 THEN 0 ELSE SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) / SUM(OpeMov.OpeMov_Can) END AS aUni, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aExt, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, SUM(OpeMov.OpeMov_Iva) AS aIva, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) + SUM(OpeMov.OpeMov_Iva) AS aTot, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2) AND (OpeIns.OpeIns_Gpo = @Gpo)
GROUP BY OpeMov.OpeMov_Ins, OpeIns.OpeIns_Des, OpeIns.OpeIns_Uco, OpeIns.OpeIns_Gpo, OpeIns.OpeIns_Uem, OpeIns.OpeIns_Emp
ORDER BY aDes
GO

-- proveedores por insumo (renglones) por clave; 2 por nombre; 3 y 4 con @Gpo
CREATE PROCEDURE sp_PrvPorIns @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeMov.OpeMov_Can AS aCan, OpeIns.OpeIns_Uco AS aUco, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aSub, OpeMov.OpeMov_Iva AS aIva, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni + OpeMov.OpeMov_Iva AS aTot, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Fac AS aFac, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
ORDER BY aIns, aNum, aFec, aFac
GO

CREATE PROCEDURE sp_PrvPorIns2 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeMov.OpeMov_Can AS aCan, OpeIns.OpeIns_Uco AS aUco, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aSub, OpeMov.OpeMov_Iva AS aIva, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni + OpeMov.OpeMov_Iva AS aTot, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Fac AS aFac, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
ORDER BY aDes, aNom, aFec, aFac
GO

CREATE PROCEDURE sp_PrvPorIns3 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1), @Gpo as varchar(3) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeMov.OpeMov_Can AS aCan, OpeIns.OpeIns_Uco AS aUco, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aSub, OpeMov.OpeMov_Iva AS aIva, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni + OpeMov.OpeMov_Iva AS aTot, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Fac AS aFac, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2) AND (OpeIns.OpeIns_Gpo = @Gpo)
ORDER BY aIns, aNum, aFec, aFac
GO

CREATE PROCEDURE sp_PrvPorIns4 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1), @Gpo as varchar(3) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeMov.OpeMov_Can AS aCan, OpeIns.OpeIns_Uco AS aUco, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aSub, OpeMov.OpeMov_Iva AS aIva, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni + OpeMov.OpeMov_Iva AS aTot, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Fac AS aFac, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2) AND (OpeIns.OpeIns_Gpo = @Gpo)
ORDER BY aDes, aNom, aFec, aFac
GO

-- insumos por proveedor (renglones) por clave; 2 por nombre; 3 y 4 con @Gpo
CREATE PROCEDURE sp_InsPorPrv @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeMov.OpeMov_Can AS aCan, OpeIns.OpeIns_Uco AS aUco, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aSub, OpeMov.OpeMov_Iva AS aIva, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni + OpeMov.OpeMov_Iva AS aTot, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Fac AS aFac, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
ORDER BY aNum, aIns, aFec, aFac
GO

CREATE PROCEDURE sp_InsPorPrv2 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeMov.OpeMov_Can AS aCan, OpeIns.OpeIns_Uco AS aUco, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aSub, OpeMov.OpeMov_Iva AS aIva, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni + OpeMov.OpeMov_Iva AS aTot, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Fac AS aFac, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
ORDER BY aNom, aDes, aFec, aFac
GO

CREATE PROCEDURE sp_InsPorPrv3 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1), @Gpo as varchar(3) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeMov.OpeMov_Can AS aCan, OpeIns.OpeIns_Uco AS aUco, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aSub, OpeMov.OpeMov_Iva AS aIva, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni + OpeMov.OpeMov_Iva AS aTot, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Fac AS aFac, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2) AND (OpeIns.OpeIns_Gpo = @Gpo)
ORDER BY aNum, aIns, aFec, aFac
GO

CREATE PROCEDURE sp_InsPorPrv4 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1), @Gpo as varchar(3) AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeMov.OpeMov_Can AS aCan, OpeIns.OpeIns_Uco AS aUco, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aSub, OpeMov.OpeMov_Iva AS aIva, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni + OpeMov.OpeMov_Iva AS aTot, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Fac AS aFac, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2) AND (OpeIns.OpeIns_Gpo = @Gpo)
ORDER BY aNom, aDes, aFec, aFac
GO

-- compras por grupo de insumo: por clave; 2 por nombre; 3 por importe
CREATE PROCEDURE sp_ComPorGpo @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeIns.OpeIns_Gpo AS aGpo, OpeGpo.OpeGpo_Desc AS aDes, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aTot
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve LEFT OUTER JOIN OpeGpo ON OpeIns.OpeIns_Gpo = OpeGpo.OpeGpo_Clave
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
GROUP BY OpeIns.OpeIns_Gpo, OpeGpo.OpeGpo_Desc
ORDER BY aGpo
GO

CREATE PROCEDURE sp_ComPorGpo2 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeIns.OpeIns_Gpo AS aGpo, OpeGpo.OpeGpo_Desc AS aDes, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aTot
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve LEFT OUTER JOIN OpeGpo ON OpeIns.OpeIns_Gpo = OpeGpo.OpeGpo_Clave
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
GROUP BY OpeIns.OpeIns_Gpo, OpeGpo.OpeGpo_Desc
ORDER BY aDes
GO

CREATE PROCEDURE sp_ComPorGpo3 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeIns.OpeIns_Gpo AS aGpo, OpeGpo.OpeGpo_Desc AS aDes, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aTot
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve LEFT OUTER JOIN OpeGpo ON OpeIns.OpeIns_Gpo = OpeGpo.OpeGpo_Clave
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
GROUP BY OpeIns.OpeIns_Gpo, OpeGpo.OpeGpo_Desc
ORDER BY aTot DESC
GO

-- compras por tipo de insumo: por clave; 2 por nombre; 3 por importe
CREATE PROCEDURE sp_ComPorTip @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeIns.OpeIns_Tip AS aTip, OpeTip.OpeTip_Des AS aDes, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aTot
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve LEFT OUTER JOIN OpeTip ON OpeIns.OpeIns_Tip = OpeTip.OpeTip_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
GROUP BY OpeIns.OpeIns_Tip, OpeTip.OpeTip_Des
ORDER BY aTip
GO

CREATE PROCEDURE sp_ComPorTip2 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeIns.OpeIns_Tip AS aTip, OpeTip.OpeTip_Des AS aDes, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aTot
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve LEFT OUTER JOIN OpeTip ON OpeIns.OpeIns_Tip = OpeTip.OpeTip_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
GROUP BY OpeIns.OpeIns_Tip, OpeTip.OpeTip_Des
ORDER BY aDes
GO

CREATE PROCEDURE sp_ComPorTip3 @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeIns.OpeIns_Tip AS aTip, OpeTip.OpeTip_Des AS aDes, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aTot
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve LEFT OUTER JOIN OpeTip ON OpeIns.OpeIns_Tip = OpeTip.OpeTip_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
GROUP BY OpeIns.OpeIns_Tip, OpeTip.OpeTip_Des
ORDER BY aTot DESC
GO

-- compras por tabla de iva del insumo
CREATE PROCEDURE sp_ComPorIva @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1) AS
SELECT OpeIns.OpeIns_Iva AS aTiv, OpeIva.OpeIva_Des AS aDes, OpeIva.OpeIva_Por AS aPor, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aTot, SUM(OpeMov.OpeMov_Iva) AS aIva
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve LEFT OUTER JOIN OpeIva ON OpeIns.OpeIns_Iva = OpeIva.OpeIva_Clave
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2)
GROUP BY OpeIns.OpeIns_Iva, OpeIva.OpeIva_Des, OpeIva.OpeIva_Por
ORDER BY aTiv
GO

-- renglones de compra de un insumo en un mes (el llamador suma aCan)
CREATE PROCEDURE sp_CompraMes @Tip as varchar(1), @Ins as varchar(6), @Mes as int AS
SELECT OpeMov.OpeMov_Ins AS aIns, OpeDoc.OpeDoc_Fec AS aFec, OpeMov.OpeMov_Can AS aCan, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aExt
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve
WHERE (OpeDoc.OpeDoc_Tip = @Tip) AND (OpeMov.OpeMov_Ins = @Ins) AND (MONTH(OpeDoc.OpeDoc_Fec) = @Mes)
GO

-- costo de la primera compra del insumo en el periodo (renglon 0: aTot aFec)
CREATE PROCEDURE sp_CamEnCtoMin @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1), @Ins as varchar(6) AS
SELECT TOP 1 OpeMov.OpeMov_Uni AS aTot, OpeDoc.OpeDoc_Fec AS aFec
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2) AND (OpeMov.OpeMov_Ins = @Ins)
ORDER BY OpeDoc.OpeDoc_Fec, OpeMov.OpeMov_Con
GO

-- costo de la ultima compra del insumo en el periodo
CREATE PROCEDURE sp_CamEnCtoMax @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1), @Ins as varchar(6) AS
SELECT TOP 1 OpeMov.OpeMov_Uni AS aTot, OpeDoc.OpeDoc_Fec AS aFec
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2) AND (OpeMov.OpeMov_Ins = @Ins)
ORDER BY OpeDoc.OpeDoc_Fec DESC, OpeMov.OpeMov_Con DESC
GO

-- ultimo cambio de costo: renglon 0 el costo vigente y renglon 1 el costo anterior distinto
CREATE PROCEDURE sp_UltCamEnCto @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Tip1 as varchar(1), @Tip2 as varchar(1), @Ins as varchar(6) AS
SELECT TOP 2 OpeMov.OpeMov_Uni AS aTot, MAX(OpeDoc.OpeDoc_Fec) AS aFec
FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve
WHERE (OpeDoc.OpeDoc_Fec >= @FechaInicio) AND (OpeDoc.OpeDoc_Fec <= @FechaFinal) AND (OpeDoc.OpeDoc_Tip = @Tip1 OR OpeDoc.OpeDoc_Tip = @Tip2) AND (OpeMov.OpeMov_Ins = @Ins)
GROUP BY OpeMov.OpeMov_Uni
ORDER BY MAX(OpeDoc.OpeDoc_Fec) DESC
GO

-- renglones iniciales
-- parametros: solo la clave el mes el tipo de cambio y los vectores; los demas quedan NULL y Leer_Parametros aplica sus valores por omision
INSERT INTO OpePrm (OpePrm_Cve, OpePrm_Per, OpePrm_Tca, OpePrm_VecCom, OpePrm_VecFac) VALUES ('0001', '01', 1, '0000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000', '0000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000')
GO

INSERT INTO OpeFol (OpeFol_Cve, OpeFol_FolOco, OpeFol_FolReq, OpeFol_FolPre, OpeFol_Fol04, OpeFol_Fol05, OpeFol_Fol06, OpeFol_Fol07, OpeFol_Fol08, OpeFol_Fol09, OpeFol_Fol10, OpeFol_Fol11, OpeFol_Fol12, OpeFol_Fol13, OpeFol_Fol14, OpeFol_Fol15, OpeFol_Fol16, OpeFol_FolEti) VALUES ('0001', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0)
GO

INSERT INTO OpeTip (OpeTip_Cve, OpeTip_Des) VALUES ('0', 'TIPO 0')
GO

INSERT INTO OpeTip (OpeTip_Cve, OpeTip_Des) VALUES ('1', 'TIPO 1')
GO

INSERT INTO OpeTip (OpeTip_Cve, OpeTip_Des) VALUES ('2', 'TIPO 2')
GO

INSERT INTO OpeTip (OpeTip_Cve, OpeTip_Des) VALUES ('3', 'TIPO 3')
GO

INSERT INTO OpeTip (OpeTip_Cve, OpeTip_Des) VALUES ('4', 'TIPO 4')
GO

