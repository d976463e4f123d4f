' Brings the operations database schema to the shape the rest of this form's code expects. It does
' this by passing a fixed series of SQL Server statements, one at a time, through the shared
' strVersion field to Actualiza_BDOpe. Views are rebuilt by dropping and recreating them, settings
' columns are added to OpePrm, two tables are created, and several reporting procedures are
' redefined with ALTER PROCEDURE. Order matters: each summary view is recreated after the view it
' selects from, and vwTab after its table OpeTab. Nothing here inspects results, so every
' statement is handed to Actualiza_BDOpe on every call, whatever the database's current state.
Partial Public Class frmCom_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works as a fixed script: strVersion is overwritten with the next statement and
    ''' Actualiza_BDOpe is called before the following assignment, so a statement assigned without a
    ''' call after it would never reach Actualiza_BDOpe. There is no branching and no version check,
    ''' so statements such as ALTER TABLE ADD or CREATE TABLE meet objects that already exist when
    ''' the method runs a second time; how that outcome is handled is left to Actualiza_BDOpe.
    ''' </summary>
    Private Sub Verifica_Version()
        ' The view is dropped first because CREATE VIEW fails when a view of that name already
        ' exists; on a database without vwDoc it is this DROP that fails instead.
        strVersion = "DROP VIEW vwDoc"
        Actualiza_BDOpe()
        ' Each row is one OpeDoc document. The INNER JOIN to OpeAlm keeps only documents whose
        ' OpeDoc_Alo matches a warehouse key, while the LEFT joins keep documents with no matching
        ' agent or provider, leaving aNag, aGpo, aSel, aCta and aNoc NULL. Columns such as aSub,
        ' aTot, aSubFac, aIvaDif, aNumPag and aSalPag are literal zeros, so the view never fills
        ' them; 0.00 gives them a decimal type and 0 gives aNumPag an integer type.
        strVersion = "CREATE VIEW vwDoc AS " & _
                    "SELECT OpeDoc.OpeDoc_Cve AS aCve, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Fac AS aFac, OpeDoc.OpeDoc_Nom AS aNom, OpeDoc.OpeDoc_Alo AS aAlo, OpeDoc.OpeDoc_Ald AS aAld, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Dsc AS aDsc, OpeDoc.OpeDoc_Tca AS aTca, OpeDoc.OpeDoc_Ies AS aIes, OpeDoc.OpeDoc_Iva AS aIva, OpeDoc.OpeDoc_Mon AS aMon, OpeDoc.OpeDoc_Ped AS aPed, OpeDoc.OpeDoc_Fei AS aFei, OpeDoc.OpeDoc_Adu AS aAdu, 0.00 AS aSub, 0.00 AS aTot, OpeDoc.OpeDoc_Tiv AS aTiv, OpePrv.OpePrv_Gpo AS aGpo, OpePrv.OpePrv_Sel AS aSel, OpeDoc.OpeDoc_Pol AS aPol, OpePrv.OpePrv_Cta AS aCta, OpePrv.OpePrv_CtaNom AS aNoc, OpeDoc.OpeDoc_Hoj AS aHoj, OpeDoc.OpeDoc_Ord AS aOrd, OpeDoc.OpeDoc_Age AS aAge, OpeDoc.OpeDoc_Cc AS aCc, OpeAge.OpeAge_Nom AS aNag, OpeAlm.OpeAlm_Desc AS aNalm, OpeDoc.OpeDoc_FePed AS aFePed, OpeDoc.OpeDoc_FeFei AS aFeFei, OpeDoc.OpeDoc_FeAdu AS aFeAdu, OpeDoc.OpeDoc_FeCadOri AS aCadOri, OpeDoc.OpeDoc_FeSelDig AS aSelDig, OpeDoc.OpeDoc_FeFec AS aFeFec, OpeDoc.OpeDoc_FeNumCer AS aFeNumCer, OpeDoc.OpeDoc_FeNumApr AS aFeNumApr, OpeDoc.OpeDoc_FeAnoApr AS aFeAnoApr, OpeDoc.OpeDoc_FeSer AS aFeSer, OpeDoc.OpeDoc_FeImp AS aFeImp, OpeDoc.OpeDoc_FeSta AS aFeSta, OpeDoc.OpeDoc_FeCanc AS aFeCanc, OpeDoc.OpeDoc_Uuid AS aUuid, OpeDoc.OpeDoc_FecCert AS aFecCert, OpeDoc.OpeDoc_Qrc AS aQrc, OpeDoc.OpeDoc_CadOriCerSat AS aCadOriCerSat, OpeDoc.OpeDoc_SelloSat AS aSelloSat, OpeDoc.OpeDoc_CertSat AS aCertSat, 0.00 AS aSubFac, 0.00 AS aSubNc, 0.00 AS aIvaDif, 0.00 AS aTotFacNc, OpeDoc.OpeDoc_RegFis AS aRegFis, OpeDoc.OpeDoc_ForPag AS aForPag, OpeDoc.OpeDoc_MetPag AS aMetPag, OpeDoc.OpeDoc_CtaPag AS aCtaPag, OpeDoc.OpeDoc_NumSuc AS aNumSuc, OpeDoc.OpeDoc_StaRem AS aStaRem, OpeDoc.OpeDoc_StaPagRem AS aStaPagRem, OpeDoc.OpeDoc_FacPagRem AS aFacPagRem, OpeDoc.OpeDoc_FecPagRem AS aFecPagRem, OpeDoc.OpeDoc_SubTot AS aSubTot, OpeDoc.OpeDoc_RetIsr AS aRetIsr, OpeDoc.OpeDoc_RetIva AS aRetIva, OpeDoc.OpeDoc_TipFac AS aTipFac, OpeDoc.OpeDoc_Cms AS aCms, 0 AS aNumPag, 0.00 AS aSumPag, 0.00 AS aSalPag FROM     OpeDoc INNER JOIN OpeAlm ON OpeDoc.OpeDoc_Alo = OpeAlm.OpeAlm_Clave LEFT OUTER JOIN OpeAge ON OpeDoc.OpeDoc_Age = OpeAge.OpeAge_Cve LEFT OUTER JOIN OpePrv ON OpeDoc.OpeDoc_Num = OpePrv.OpePrv_Cve"
        Actualiza_BDOpe()
        ' Runs after vwDoc has been rebuilt and before the OpePrm columns are added; strVersion
        ' still holds the vwDoc definition at this point.
        Actualizar_BcoSat()
        ' Columns added without NOT NULL or a default are nullable, so rows already in OpePrm get
        ' NULL here rather than blanks; char columns are fixed width, so a value such as 'AB'
        ' stored in char(3) comes back padded as 'AB '.
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_CveBcoSat char(3)"
        Actualiza_BDOpe()
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_CtaBcoSat char(20)"
        Actualiza_BDOpe()
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_CtaIvaPorPag char(19)"
        Actualiza_BDOpe()
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_NomCtaIvaPorPag char(100)"
        Actualiza_BDOpe()
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_InsPdv char(80)"
        Actualiza_BDOpe()
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_CtaIvaRetOut char(19)"
        Actualiza_BDOpe()
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_NomCtaIvaRetOut char(100)"
        Actualiza_BDOpe()
        ' decimal(18, 6) keeps six digits after the point and twelve before it, so a rate of 0.16
        ' is stored as 0.160000 and values of a trillion or more overflow.
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_PorOut decimal(18, 6)"
        Actualiza_BDOpe()
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_PorRetIsr decimal(18, 6) "
        Actualiza_BDOpe()
        strVersion = "DROP VIEW vwClaTip"
        Actualiza_BDOpe()
        ' One row per movement line joined to its document and item; both joins are inner, so a
        ' line whose OpeMov_Ins has no OpeIns row disappears. aTot is quantity times unit price,
        ' e.g. 3 at 12.50 gives 37.50.
        strVersion = "CREATE VIEW vwClaTip AS " & _
                    "SELECT OpeDoc.OpeDoc_Cve AS aCve, OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Tip AS aTip, OpeMov.OpeMov_Can AS aCan, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aTot FROM OpeDoc INNER JOIN OpeMov ON OpeDoc.OpeDoc_Cve = OpeMov.OpeMov_Cve INNER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve"
        Actualiza_BDOpe()
        ' OpeTab_Con is an IDENTITY key, so SQL Server numbers new rows itself (starting at 1,
        ' step 1 by default) and inserts must leave that column out. CREATE TABLE fails once the
        ' table exists, so later runs do not reset its data.
        strVersion = "CREATE TABLE OpeTab (OpeTab_Con int PRIMARY KEY IDENTITY, OpeTab_Rfc char(15), OpeTab_Cve char(20), OpeTab_Ins char(6))"
        Actualiza_BDOpe()
        strVersion = "DROP VIEW vwTab"
        Actualiza_BDOpe()
        ' Comes after the CREATE TABLE above because a view can only be created over a table that
        ' already exists; the columns are renamed to the a-prefixed style the other views use.
        strVersion = "CREATE VIEW vwTab AS " & _
                    "SELECT OpeTab_Con AS aCon, OpeTab_Rfc AS aRfc, OpeTab_Cve AS aCve, OpeTab_Ins AS aIns FROM  OpeTab "
        Actualiza_BDOpe()
        ' The account column is char(19) and its name column char(100), the same widths used for
        ' the other account and name pairs added above.
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_CtaIeps char(19)"
        Actualiza_BDOpe()
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_NomCtaIeps char(100)"
        Actualiza_BDOpe()
        ' OpeMov2 has no key or constraint, so several rows with the same OpeMov2_Cve and
        ' OpeMov2_Ins are accepted; OpeMov2_Ieps keeps four decimals, e.g. 1.5 is stored as
        ' 1.5000.
        strVersion = "CREATE TABLE OpeMov2 (OpeMov2_Cve char(18), OpeMov2_Ins char(6), OpeMov2_Ieps decimal (18, 4), OpeMov2_Fec datetime)"
        Actualiza_BDOpe()
        strVersion = "DROP VIEW vwFacR"
        Actualiza_BDOpe()
        ' One row per distinct combination of invoice number, date, provider number, name and
        ' type, built from movement lines: aIns counts lines with a non-null item and aSub sums
        ' quantity times price. The HAVING filter tests a grouped column, so it keeps the same
        ' rows a WHERE on OpeDoc_Tip would, limiting output to types C and E. Documents with no
        ' movement lines do not appear because the join is inner.
        strVersion = "CREATE VIEW vwFacR AS " & _
                    "SELECT OpeDoc.OpeDoc_Fac AS aFac, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, COUNT(OpeMov.OpeMov_Ins) AS aIns, OpeDoc.OpeDoc_Tip AS aTip, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, SUM(OpeMov.OpeMov_Iva) AS aIva, SUM(OpeDoc.OpeDoc_Ies) AS aIes FROM  OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve GROUP BY OpeDoc.OpeDoc_Nom, OpeDoc.OpeDoc_Tip, OpeDoc.OpeDoc_Fac, OpeDoc.OpeDoc_Num, OpeDoc.OpeDoc_Fec HAVING (OpeDoc.OpeDoc_Tip = 'C') OR (OpeDoc.OpeDoc_Tip = 'E')"
        Actualiza_BDOpe()
        strVersion = "DROP VIEW vwFacRes"
        Actualiza_BDOpe()
        ' Must be recreated after vwFacR because it selects from it. aTot adds only subtotal and
        ' IVA, leaving aIes outside the total: aSub 100 and aIva 16 give aTot 116. If either sum
        ' is NULL, aTot is NULL too.
        strVersion = "CREATE VIEW vwFacRes AS " & _
                    "SELECT aFac, aFec, aNum, aNom, aIns, aSub, aIva, aSub + aIva AS aTot, aIes FROM vwFacR"
        Actualiza_BDOpe()
        strVersion = "DROP VIEW vwFecR"
        Actualiza_BDOpe()
        ' Groups by date, type and OpeDoc_RetIsr, so one date yields a separate row for each
        ' distinct retention value; aFac counts distinct invoice numbers within that row, not
        ' documents.
        strVersion = "CREATE VIEW vwFecR AS " & _
                    "SELECT OpeDoc.OpeDoc_Fec AS aFec, COUNT(DISTINCT OpeDoc.OpeDoc_Fac) AS aFac, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, SUM(OpeMov.OpeMov_Iva) AS aIva, OpeDoc.OpeDoc_Tip AS aTip, SUM(OpeDoc.OpeDoc_Ies) AS aIes, OpeDoc.OpeDoc_RetIsr AS aIsr FROM   OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve GROUP BY OpeDoc.OpeDoc_Fec, OpeDoc.OpeDoc_Tip, OpeDoc.OpeDoc_RetIsr HAVING  (OpeDoc.OpeDoc_Tip = 'C') OR (OpeDoc.OpeDoc_Tip = 'E')"
        Actualiza_BDOpe()
        strVersion = "DROP VIEW vwFecRes"
        Actualiza_BDOpe()
        ' aIsr here is the single grouped retention value rather than a sum, and it is subtracted:
        ' aSub 100, aIva 16, aIes 4 and aIsr 10 give aTot 110. A NULL in any term makes aTot NULL.
        strVersion = "CREATE VIEW vwFecRes AS " & _
                    "SELECT aFec, aFac, aSub, aIva, aSub + aIva + aIes - aIsr AS aTot, aIes, aIsr FROM vwFecR"
        Actualiza_BDOpe()
        strVersion = "DROP VIEW vwPrvR"
        Actualiza_BDOpe()
        ' Per provider number, name, type, provider group and agent: aFec counts distinct dates
        ' and aFac counts distinct movement keys, that is, distinct documents that have lines. The
        ' LEFT joins keep documents whose provider or agent is missing, grouping them under a NULL
        ' aGpo or aNag.
        strVersion = "CREATE VIEW vwPrvR AS " & _
                    "SELECT OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, COUNT(DISTINCT OpeDoc.OpeDoc_Fec) AS aFec, COUNT(DISTINCT OpeMov.OpeMov_Cve) AS aFac, OpeDoc.OpeDoc_Tip AS aTip, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, SUM(OpeMov.OpeMov_Iva) AS aIva, OpePrv.OpePrv_Gpo AS aGpo, OpeDoc.OpeDoc_Age AS aAge, OpeAge.OpeAge_Nom AS aNag, SUM(OpeDoc.OpeDoc_Ies) AS aIes FROM      OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN OpePrv ON OpeDoc.OpeDoc_Num = OpePrv.OpePrv_Cve LEFT OUTER JOIN OpeAge ON OpeDoc.OpeDoc_Age = OpeAge.OpeAge_Cve GROUP BY OpeDoc.OpeDoc_Num, OpeDoc.OpeDoc_Nom, OpeDoc.OpeDoc_Tip, OpePrv.OpePrv_Gpo, OpeDoc.OpeDoc_Age, OpeAge.OpeAge_Nom HAVING (OpeDoc.OpeDoc_Tip = 'C') OR (OpeDoc.OpeDoc_Tip = 'E')"
        Actualiza_BDOpe()
        strVersion = "DROP VIEW vwPrvRes"
        Actualiza_BDOpe()
        ' Collapses the type and group split of vwPrvR by summing its rows, so the C and E rows of
        ' one provider merge when aNum, aNom, aAge, aNag and aIes all match. For example, rows
        ' with aSub 100, aIva 16 and aSub 50, aIva 8, both with aIes 0, give aSub 150, aIva 24 and
        ' aTot 174. Because aIes is a grouping column, rows that differ only in aIes stay
        ' separate.
        strVersion = "CREATE VIEW vwPrvRes AS " & _
                    "SELECT aNum, aNom, SUM(aFac) AS aFac, SUM(aSub) AS aSub, SUM(aIva) AS aIva, SUM(aSub + aIva + aIes) AS aTot, aAge, aNag, aIes FROM vwPrvR GROUP BY aNum, aNom, aAge, aNag, aIes"
        Actualiza_BDOpe()
        ' ALTER PROCEDURE only changes an existing procedure, so it fails if sp_ComFecRes has not
        ' been created. The date bounds are inclusive and arrive as varchar(8), so SQL Server
        ' silently cuts longer arguments to eight characters. Results are staged in the temporary
        ' table #vwResFec, which belongs to this execution and is dropped when the procedure ends.
        ' They are then returned one row per date and type, with aTot as subtotal plus IVA plus
        ' IEPS, ordered by date. Passing the same letter for @Tip1 and @Tip2 selects a single
        ' type.
        strVersion = "ALTER PROCEDURE [dbo].[sp_ComFecRes]" & _
                " @FechaInicio as varchar(8)," & _
                " @FechaFinal as varchar(8)," & _
                " @Tip1 as varchar(1)," & _
                " @Tip2 as varchar(1)" & _
                " AS" & _
                " SELECT     " & _
                "dbo.OpeDoc.OpeDoc_Fec AS aFec, " & _
                "COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fac) AS aFac, " & _
                "SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, " & _
                "SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, " & _
                "dbo.OpeDoc.OpeDoc_Tip, " & _
                "SUM(dbo.Opedoc.Opedoc_Ies) AS aIes " & _
                "INTO          #vwResFec " & _
                "FROM         dbo.OpeMov INNER JOIN" & _
                " dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve" & _
                " WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal)" & _
                " GROUP BY dbo.OpeDoc.OpeDoc_Fec, dbo.OpeDoc.OpeDoc_Tip" & _
                " HAVING (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip =@Tip2)" & _
                " SELECT     " & _
                "#vwResFec.aFec, " & _
                "#vwResFec.aFac, " & _
                "#vwResFec.aSub, " & _
                "#vwResFec.aIva, " & _
                "#vwResFec.aIes, " & _
                "#vwResFec.aSub + #vwResFec.aIva + #vwResFec.aIes AS aTot " & _
                "FROM         #vwResFec" & _
                " ORDER BY #vwResFec.aFec"
        Actualiza_BDOpe()

        ' Same two-step shape as sp_ComFecRes, with an extra @Alm filter on OpeDoc_Alo applied in
        ' the WHERE, before grouping, so only that warehouse's documents are summed. OpeDoc_Alo is
        ' also grouped, which adds no extra rows because the filter fixes its value. A warehouse
        ' key longer than three characters is truncated by the varchar(3) parameter.
        strVersion = "ALTER PROCEDURE [dbo].[sp_ComFecResAlm]" & _
                " @FechaInicio as varchar(8)," & _
                " @FechaFinal as varchar(8)," & _
                " @Alm as varchar(3)," & _
                " @Tip1 as varchar(1)," & _
                " @Tip2 as varchar(1)" & _
                " AS" & _
                " SELECT    " & _
                "dbo.OpeDoc.OpeDoc_Fec AS aFec, " & _
                "COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fac) AS aFac, " & _
                "SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, " & _
                "SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, " & _
                "dbo.OpeDoc.OpeDoc_Tip, " & _
                "dbo.OpeDoc.OpeDoc_Alo, " & _
                "SUM(dbo.Opedoc.Opedoc_Ies) AS aIes " & _
                "INTO      #vwResFec " & _
                "FROM      dbo.OpeMov INNER JOIN " & _
                "dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve" & _
                " WHERE    (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal) " & _
                "and dbo.OpeDoc.OpeDoc_Alo = @Alm" & _
                " GROUP BY  dbo.OpeDoc.OpeDoc_Fec, dbo.OpeDoc.OpeDoc_Tip, dbo.OpeDoc.OpeDoc_Alo" & _
                " HAVING   (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip =@Tip2)" & _
                " SELECT   " & _
                "#vwResFec.aFec, " & _
                "#vwResFec.aFac, " & _
                "#vwResFec.aSub, " & _
                "#vwResFec.aIva, " & _
                "#vwResFec.aIes, " & _
                "#vwResFec.aSub + #vwResFec.aIva + #vwResFec.aIes AS aTot " & _
                "FROM     #vwResFec" & _
                " ORDER BY #vwResFec.aFec "
        Actualiza_BDOpe()

        ' The first stage sums per provider and type within the inclusive date range. The second
        ' stage sums those rows again per provider number and name, so a provider with both
        ' selected types comes out as one row: aFac 2 from one type and 3 from the other give aFac
        ' 5. Output is ordered by provider number.
        strVersion = "ALTER PROCEDURE [dbo].[sp_ComPrvRes]" & _
                " @FechaInicio as varchar(8)," & _
                " @FechaFinal as varchar(8)," & _
                " @Tip1 as varchar(1)," & _
                " @Tip2 as varchar(1)" & _
                " AS" & _
                " SELECT     " & _
                "dbo.OpeDoc.OpeDoc_Num AS aNum, " & _
                "dbo.OpeDoc.OpeDoc_Nom AS aNom, " & _
                "COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fec) AS aFec, " & _
                "COUNT(DISTINCT dbo.OpeMov.OpeMov_Cve) AS aFac, " & _
                "dbo.OpeDoc.OpeDoc_Tip AS aTip, " & _
                "SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, " & _
                "SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, " & _
                "SUM(dbo.Opedoc.Opedoc_Ies) AS aIes " & _
                "INTO      #vwResPrv " & _
                "FROM      dbo.OpeMov INNER JOIN " & _
                "dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve" & _
                " WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal)" & _
                " GROUP BY dbo.OpeDoc.OpeDoc_Num, dbo.OpeDoc.OpeDoc_Nom, dbo.OpeDoc.OpeDoc_Tip" & _
                " HAVING (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip = @Tip2)" & _
                " SELECT     " & _
                "#vwResPrv.aNum, " & _
                "aNom, " & _
                "SUM(#vwResPrv.aFac) AS aFac, " & _
                "SUM(#vwResPrv.aSub) AS aSub, " & _
                "SUM(#vwResPrv.aIva) AS aIva, " & _
                "SUM(#vwResPrv.aIes) AS aIes, " & _
                "SUM(#vwResPrv.aSub + #vwResPrv.aIva + #vwResPrv.aIes) AS aTot " & _
                "FROM       #vwResPrv" & _
                " GROUP BY #vwResPrv.aNum, #vwResPrv.aNom" & _
                " ORDER BY #vwResprv.aNum"
        Actualiza_BDOpe()
        ' Its text matches sp_ComPrvRes except for the final ORDER BY, which sorts by provider
        ' name instead of number.
        strVersion = "ALTER PROCEDURE [dbo].[sp_ComPrvRes2]" & _
                " @FechaInicio as varchar(8)," & _
                " @FechaFinal as varchar(8)," & _
                " @Tip1 as varchar(1)," & _
                " @Tip2 as varchar(1)" & _
                " AS" & _
                " SELECT     " & _
                "dbo.OpeDoc.OpeDoc_Num AS aNum, " & _
                "dbo.OpeDoc.OpeDoc_Nom AS aNom, " & _
                "COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fec) AS aFec, " & _
                "COUNT(DISTINCT dbo.OpeMov.OpeMov_Cve) AS aFac, " & _
                "dbo.OpeDoc.OpeDoc_Tip AS aTip, " & _
                "SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, " & _
                "SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, " & _
                "SUM(dbo.Opedoc.Opedoc_Ies) AS aIes " & _
                "INTO      #vwResPrv " & _
                "FROM      dbo.OpeMov INNER JOIN " & _
                "dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve" & _
                " WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal)" & _
                " GROUP BY dbo.OpeDoc.OpeDoc_Num, dbo.OpeDoc.OpeDoc_Nom, dbo.OpeDoc.OpeDoc_Tip" & _
                " HAVING (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip = @Tip2)" & _
                " SELECT     " & _
                "#vwResPrv.aNum, " & _
                "aNom, " & _
                "SUM(#vwResPrv.aFac) AS aFac, " & _
                "SUM(#vwResPrv.aSub) AS aSub, " & _
                "SUM(#vwResPrv.aIva) AS aIva, " & _
                "SUM(#vwResPrv.aIes) AS aIes, " & _
                "SUM(#vwResPrv.aSub + #vwResPrv.aIva + #vwResPrv.aIes) AS aTot " & _
                "FROM       #vwResPrv" & _
                " GROUP BY #vwResPrv.aNum, #vwResPrv.aNom" & _
                " ORDER BY #vwResprv.aNom"
        Actualiza_BDOpe()
        ' Adds the provider group filter. The joins are written as LEFT joins, but the WHERE on
        ' OpeDoc_Fec drops lines with no document, because a NULL date fails both comparisons. The
        ' HAVING test OpePrv_Gpo = @Gpo drops documents with no provider row, because a comparison
        ' with NULL is never true. The second stage then merges types per provider number and
        ' name, ordered by number.
        strVersion = "ALTER PROCEDURE [dbo].[sp_ComPrvRes3]" & _
                " @FechaInicio as varchar(8)," & _
                " @FechaFinal as varchar(8)," & _
                " @Tip1 as varchar(1)," & _
                " @Tip2 as varchar(1)," & _
                " @Gpo as varchar(3)" & _
                " AS" & _
                " SELECT    " & _
                "dbo.OpeDoc.OpeDoc_Num AS aNum, " & _
                "dbo.OpeDoc.OpeDoc_Nom AS aNom, " & _
                "COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fec) AS aFec, " & _
                "COUNT(DISTINCT dbo.OpeMov.OpeMov_Cve) AS aFac, " & _
                "dbo.OpeDoc.OpeDoc_Tip AS aTip, " & _
                "SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, " & _
                "SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, " & _
                "SUM(dbo.OpeDoc.OpeDoc_Ies) AS aIes, " & _
                "dbo.OpePrv.OpePrv_Gpo " & _
                "INTO      #vwResPrv " & _
                "FROM      dbo.OpeMov LEFT JOIN " & _
                "dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve LEFT JOIN " & _
                "dbo.OpePrv ON dbo.OpeDoc.OpeDoc_Num = dbo.OpePrv.OpePrv_Cve" & _
                " WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal)" & _
                " GROUP BY dbo.OpeDoc.OpeDoc_Num, dbo.OpeDoc.OpeDoc_Nom, dbo.OpeDoc.OpeDoc_Tip, dbo.OpePrv.OpePrv_Gpo" & _
                " HAVING ((dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip = @Tip2))" & _
                " and (dbo.OpePrv.OpePrv_Gpo  = @Gpo)" & _
                " SELECT    " & _
                "#vwResPrv.aNum, " & _
                "aNom, " & _
                "SUM(#vwResPrv.aFac) AS aFac, " & _
                "SUM(#vwResPrv.aSub) AS aSub, " & _
                "SUM(#vwResPrv.aIva) AS aIva, " & _
                "SUM(#vwResPrv.aIes) AS aIes, " & _
                "SUM(#vwResPrv.aIes) AS aIes, " & _
                "SUM(#vwResPrv.aSub + #vwResPrv.aIva + #vwResPrv.aIes) AS aTot " & _
                "FROM      #vwResPrv" & _
                " GROUP BY #vwResPrv.aNum, #vwResPrv.aNom" & _
                " ORDER BY #vwResprv.aNum"
        Actualiza_BDOpe()
        ' Same statement as sp_ComPrvRes3, apart from ordering the result by provider name.
        strVersion = "ALTER PROCEDURE [dbo].[sp_ComPrvRes4]" & _
                " @FechaInicio as varchar(8)," & _
                " @FechaFinal as varchar(8)," & _
                " @Tip1 as varchar(1)," & _
                " @Tip2 as varchar(1)," & _
                " @Gpo as varchar(3)" & _
                " AS" & _
                " SELECT    " & _
                "dbo.OpeDoc.OpeDoc_Num AS aNum, " & _
                "dbo.OpeDoc.OpeDoc_Nom AS aNom, " & _
                "COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fec) AS aFec, " & _
                "COUNT(DISTINCT dbo.OpeMov.OpeMov_Cve) AS aFac, " & _
                "dbo.OpeDoc.OpeDoc_Tip AS aTip, " & _
                "SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, " & _
                "SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, " & _
                "SUM(dbo.OpeDoc.OpeDoc_Ies) AS aIes, " & _
                "dbo.OpePrv.OpePrv_Gpo " & _
                "INTO      #vwResPrv " & _
                "FROM      dbo.OpeMov LEFT JOIN " & _
                "dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve LEFT JOIN " & _
                "dbo.OpePrv ON dbo.OpeDoc.OpeDoc_Num = dbo.OpePrv.OpePrv_Cve" & _
                " WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal)" & _
                " GROUP BY dbo.OpeDoc.OpeDoc_Num, dbo.OpeDoc.OpeDoc_Nom, dbo.OpeDoc.OpeDoc_Tip, dbo.OpePrv.OpePrv_Gpo" & _
                " HAVING ((dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip = @Tip2))" & _
                " and (dbo.OpePrv.OpePrv_Gpo  = @Gpo)" & _
                " SELECT    " & _
                "#vwResPrv.aNum, " & _
                "aNom, " & _
                "SUM(#vwResPrv.aFac) AS aFac, " & _
                "SUM(#vwResPrv.aSub) AS aSub, " & _
                "SUM(#vwResPrv.aIva) AS aIva, " & _
                "SUM(#vwResPrv.aIes) AS aIes, " & _
                "SUM(#vwResPrv.aIes) AS aIes, " & _
                "SUM(#vwResPrv.aSub + #vwResPrv.aIva + #vwResPrv.aIes) AS aTot " & _
                "FROM      #vwResPrv" & _
                " GROUP BY #vwResPrv.aNum, #vwResPrv.aNom" & _
                " ORDER BY #vwResprv.aNom"
        Actualiza_BDOpe()
        ' The body is the same text as sp_ComFecRes, so for the same arguments both procedures
        ' return the same per-date rows.
        strVersion = "ALTER PROCEDURE [dbo].[sp_ComFacRes]" & _
                " @FechaInicio as varchar(8)," & _
                " @FechaFinal as varchar(8)," & _
                " @Tip1 as varchar(1)," & _
                " @Tip2 as varchar(1)" & _
                " AS" & _
                " SELECT     " & _
                "dbo.OpeDoc.OpeDoc_Fec AS aFec, " & _
                "COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fac) AS aFac, " & _
                "SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, " & _
                "SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, " & _
                "dbo.OpeDoc.OpeDoc_Tip, " & _
                "SUM(dbo.Opedoc.Opedoc_Ies) AS aIes " & _
                "INTO          #vwResFec " & _
                "FROM         dbo.OpeMov INNER JOIN" & _
                " dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve" & _
                " WHERE     (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal)" & _
                " GROUP BY dbo.OpeDoc.OpeDoc_Fec, dbo.OpeDoc.OpeDoc_Tip" & _
                " HAVING (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip =@Tip2)" & _
                " SELECT     " & _
                "#vwResFec.aFec, " & _
                "#vwResFec.aFac, " & _
                "#vwResFec.aSub, " & _
                "#vwResFec.aIva, " & _
                "#vwResFec.aIes, " & _
                "#vwResFec.aSub + #vwResFec.aIva + #vwResFec.aIes AS aTot " & _
                "FROM         #vwResFec" & _
                " ORDER BY #vwResFec.aFec"
        Actualiza_BDOpe()

        strVersion = "DROP VIEW vwMov"
        Actualiza_BDOpe()
        ' The nested join clauses resolve outward from OpeMov: every movement line is kept, and
        ' its item, customs record, document, cost centre, provider and city are all optional,
        ' giving NULL columns when no match exists. aExt and aExc are quantity times price and
        ' quantity times cost, e.g. 3 units at 10 with cost 7 give 30 and 21. aMes is the month
        ' number of the document date. aJpg is an empty image value, and the '-' and zero columns
        ' are constants the view never computes.
        strVersion = "CREATE VIEW vwMov AS SELECT " & _
                    "OpeMov.OpeMov_Con AS aCon, OpeMov.OpeMov_Cve AS aCve, OpeMov.OpeMov_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeMov.OpeMov_Can AS aCan, OpeIns.OpeIns_Uco AS aUco, OpeMov.OpeMov_Uni AS aUni, OpeMov.OpeMov_Cto AS aCto, OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aExt, OpeMov.OpeMov_Can * OpeMov.OpeMov_Cto AS aExc, OpeIns.OpeIns_Iva AS aTiv, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Tca AS aTca, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Fac AS aFac, OpeDoc.OpeDoc_Alo AS aAlo, OpeDoc.OpeDoc_Ald AS aAld, OpeMov.OpeMov_Iva AS aIva, OpePrv.OpePrv_Rfc AS aRfc, OpePrv.OpePrv_Dom AS aDom, OpePrv.OpePrv_Col AS aCol, OpeCiu.OpeCiu_Ciu AS aCiu, OpePrv.OpePrv_Cp AS aCp, OpePrv.OpePrv_Fol AS aFol, OpePrv.OpePrv_Cur AS aCur, OpeDoc.OpeDoc_Mon AS aMon, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Sel AS aSel, MONTH(OpeDoc.OpeDoc_Fec) AS aMes, OpeIns.OpeIns_Tip AS aTii, OpeIns.OpeIns_Pco AS aPco, OpeMov.OpeMov_Pes AS aPes, 0.0000 AS aPun, OpeDoc.OpeDoc_Hoj AS aHoj, OpeDoc.OpeDoc_Ord AS aOrd, OpeDoc.OpeDoc_Age AS aAge, OpeCc.OpeCc_Nom AS aCc, OpeDoc.OpeDoc_Ped AS aDPed, OpeDoc.OpeDoc_Fei AS aDFei, OpeDoc.OpeDoc_Adu AS aDAdu, OpeIns.OpeIns_Ped AS aIPed, OpePed.OpePed_Fec AS aIFec, OpePed.OpePed_Adu AS aIAdu, OpeMov.OpeMov_Txt AS aTxt, OpeDoc.OpeDoc_FeCadOri AS aCadOri, OpeDoc.OpeDoc_FeSelDig AS aSelDig, OpeDoc.OpeDoc_FeFec AS aFeFec, OpeDoc.OpeDoc_FeNumCer AS aFeNumCer, OpeDoc.OpeDoc_FeNumApr AS aFeNumApr, OpeDoc.OpeDoc_FeAnoApr AS aFeAnoApr, CAST('' AS Image) AS aJpg, OpeDoc.OpeDoc_Uuid AS aUuid, OpeDoc.OpeDoc_FecCert AS aFecCert, OpeDoc.OpeDoc_Qrc AS aQrc, OpeDoc.OpeDoc_CadOriCerSat AS aCadOriCerSat, OpeDoc.OpeDoc_SelloSat AS aSelloSat, OpeDoc.OpeDoc_CertSat AS aCertSat, OpeDoc.OpeDoc_Iva AS aIvaDoc, OpeIns.OpeIns_CatSat AS aCveSat, OpeIns.OpeIns_UniSat AS aUniSat, '-' AS aDesCveSat, '-' AS aDesUniSat, '-' AS aTraslados, '-' AS aBase, '-' AS aImpuesto, '-' AS aTipoFactor, '-' AS aTasaOcuota, '-' AS aImporte, 0.000000 AS aIsrTasaCuota, 0.000000 AS aIvaTasaCuota, 0.00 AS aIsrRet, 0.00 AS aIvaRet, OpeIns.OpeIns_CtaPredial AS aCtaPred, OpeDoc.OpeDoc_RetIsr AS aRetIsr, OpeDoc.OpeDoc_RetIva AS aRetIva, 0.0000 AS aIeps, OpeDoc.OpeDoc_Ies AS aIepsDoc, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem FROM   OpePrv RIGHT OUTER JOIN OpeMov LEFT OUTER JOIN OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve LEFT OUTER JOIN OpePed ON OpeIns.OpeIns_Ped = OpePed.OpePed_Ped LEFT OUTER JOIN OpeCc RIGHT OUTER JOIN OpeDoc ON OpeCc.OpeCc_Cve = OpeDoc.OpeDoc_Cc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve ON OpePrv.OpePrv_Cve = OpeDoc.OpeDoc_Num LEFT OUTER JOIN OpeCiu ON OpePrv.OpePrv_Ciu = OpeCiu.OpeCiu_Cve"
        Actualiza_BDOpe()

        strVersion = "DROP VIEW vwMoc"
        Actualiza_BDOpe()
        ' Unlike vwMov, every join here is inner, so a line appears only when its item, its OpeOco
        ' header, that header's provider and the provider's city all exist. aAno takes the first
        ' four characters of OpeOco_Cve and aOco the six starting at position 5, so a key
        ' 'AAAABBBBBB' yields 'AAAA' and 'BBBBBB'. aConc cuts OpeOco_Conc the same way, and a
        ' shorter or NULL source gives a shorter string or NULL instead of an error.
        strVersion = "CREATE VIEW vwMoc AS SELECT " & _
                    "OpeMoc.OpeMoc_Con AS aCon, OpeMoc.OpeMoc_Cve AS aCve, OpeMoc.OpeMoc_Ins AS aIns, " & _
                    "OpeIns.OpeIns_Des AS aDes, OpeMoc.OpeMoc_Can AS aCan, OpeMoc.OpeMoc_Sur AS aSur, " & _
                    "OpeIns.OpeIns_Uco AS aUco, OpeMoc.OpeMoc_Uni AS aUni, OpeMoc.OpeMoc_Can * OpeMoc.OpeMoc_Uni AS aExt, " & _
                    "OpeIns.OpeIns_Iva AS aTiv, OpeMoc.OpeMoc_Iva AS aIva, OpeOco.OpeOco_Num AS aNum, " & _
                    "OpePrv.OpePrv_Rfc AS aRfc, OpePrv.OpePrv_Nom AS aNom, " & _
                    "OpePrv.OpePrv_Dom AS aDom, OpePrv.OpePrv_Col AS aCol, " & _
                    "OpeCiu.OpeCiu_Ciu AS aCiu, OpePrv.OpePrv_Cp AS aCp, " & _
                    "OpePrv.OpePrv_Fol AS aFol, OpePrv.OpePrv_Cur AS aCur, " & _
                    "OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Sel AS aSel, " & _
                    "OpeIns.OpeIns_Tip AS aTii, OpeOco.OpeOco_Fec AS aFec, " & _
                    "OpeOco.OpeOco_Tca AS aTca, OpeOco.OpeOco_Mon AS aMon, " & _
                    "SUBSTRING(OpeOco.OpeOco_Cve, 1, 4) AS aAno, " & _
                    "SUBSTRING(OpeOco.OpeOco_Cve, 5, 6) AS aOco, " & _
                    "OpeOco.OpeOco_Sta AS aSta, " & _
                    "SUBSTRING(OpeOco.OpeOco_Conc, 5, 6) AS aConc, " & _
                    "OpeOco.OpeOco_FecConc AS aFecConc, " & _
                    "OpeOco.OpeOco_Sfa AS aSfa, " & _
                    "OpeMoc.OpeMoc_Txt AS aTxt, OpeOco.OpeOco_Alm AS aAlm, " & _
                    "OpeOco.OpeOco_Age AS aAge, OpeIns.OpeIns_Uem AS aUem, " & _
                    "OpeIns.OpeIns_Emp AS aFem " & _
                    "FROM    OpeMoc INNER JOIN " & _
                    "OpeIns ON OpeMoc.OpeMoc_Ins = OpeIns.OpeIns_Cve " & _
                    "INNER JOIN OpeOco ON OpeMoc.OpeMoc_Cve = OpeOco.OpeOco_Cve" & _
                    " INNER JOIN OpeCiu INNER JOIN " & _
                    "OpePrv ON OpeCiu.OpeCiu_Cve = OpePrv.OpePrv_Ciu ON OpeOco.OpeOco_Num = OpePrv.OpePrv_Cve "
        Actualiza_BDOpe()

        ' The last two OpePrm columns are added after every view and procedure, so none of the
        ' definitions above refers to them; like the earlier additions, they start as NULL in
        ' existing rows.
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_TelRem char(30)"
        Actualiza_BDOpe()
        strVersion = "ALTER TABLE OpePrm ADD OpePrm_EmaRem char(100)"
        Actualiza_BDOpe()

    End Sub

End Class
