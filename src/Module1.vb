''' <summary>
''' Holds the application's process-wide state as Public fields of a module, so any code in the
''' project reads and writes one shared copy. That state includes connection strings, folder paths,
''' user and license values, amounts and selection values. Fields with initializers get their values
''' once, when the module is first touched. The rest start as Nothing, 0, False or Date.MinValue
''' until some caller assigns them, and nothing in the module resets them afterwards.
''' Registra_seguridad is the only procedure: it copies the access-user fields and the strTipo and
''' strActividad pair into the shared claRegSeg object and asks it to record them. Those four fields
''' must therefore be set before it is called. The structures only group String fields and carry no
''' behaviour.
''' </summary>
Module Module1

    ''' <summary>
    ''' Declared with upper bound 10, so the array has eleven slots, indices 0 through 10, each
    ''' Nothing until assigned; a loop that must reach every slot should run to
    ''' UBound(modLicMacAdr), not stop at a count of ten.
    ''' </summary>
    Public modLicMacAdr(10) As String
    Public modSa As String = "sa"
    Public modPswSqlNew As String = "CHANGE_ME"

    Public modSvrSql As String
    Public modNomSvrSql As String
    Public modPswSql As String
    Public modAccBD As String
    Public modAccBD2 As String

    Public modCnx As String
    Public mLicPc As String
    Public mLicAutPc As String
    ''' <summary>
    ''' Created once when the module initializes and shared by every caller; Registra_seguridad
    ''' overwrites its four properties on each call instead of making a new instance, so the values
    ''' from one call stay on the object until the next call replaces them.
    ''' </summary>
    Public claRegSeg As New AlviLio.claseRegistraSeguridad
    ''' <summary>
    ''' Not a constant: it starts at 1024, but any code can change it, and every later reader then
    ''' sees the new value.
    ''' </summary>
    Public intLongReg As Integer = 1024

    Public modstrBDSEG As String
    Public modstrCnnBDSEG As String
    Public modstrBDOpe As String
    Public modstrcnnBDOpe As String
    Public modstrcnnBDOpe2 As String
    Public modstrBDCxp As String
    Public modstrcnnBDCxp As String
    Public modstrBDPdv As String
    Public modstrcnnBDPdv As String
    Public modstrBDCnt As String
    Public modstrcnnBDCnt As String
    Public modstrBDDot As String
    Public modstrcnnBDDot As String

    Public modPathSvrSieSqlHtp As String
    Public modPathCarpPcHtp As String
    Public modPathCarpSvrSieHtp As String
    Public modArchHtp As String

    Public modTitHtp As String

    ''' <summary>
    ''' An Image stored here stays in memory until the field is replaced or cleared; assigning a new
    ''' Image does not call Dispose on the old one.
    ''' </summary>
    Public modImagen As System.Drawing.Image
    Public modstrImagen As String

    Public modConVta As String

    ''' <summary>
    ''' Boolean fields without an initializer, like this one, start as False and keep that value
    ''' until some code sets them.
    ''' </summary>
    Public modAccesoAutorizado As Boolean
    Public mMsgLic As String
    Public modNombreEmpresa As String
    Public modNombreUsuario As String
    Public mSup As String
    Public mCat As String
    Public mSub As String
    Public mPlu As String

    Public modLogoSierra As String
    Public modLogoGrande As String
    Public modLogoChico As String
    Public modLogoSolo As String
    Public modSierraNet As String

    Public modCc As String
    Public modZon As String
    Public modClaveLicencia As String

    Public modCodigo As String

    Public modClaveIns As String
    Public modClaveNom As String

    Public modClaveUco As String
    Public modClaveBas As String
    Public modClaveRec As String

    Public modGpoSel As String
    Public modMarTip As String
    Public modPorc As String
    Public modClaveUpc As String

    Public modCanImp As String
    Public modConcContab As String

    Public modAudCxp As String
    Public modAudCnt As String
    Public modFacturar As String

    Public modPassword As String
    Public modPasswordAcceso As String
    Public modClaveUsuario As String
    Public modClavePais As String
    Public modForFac As String
    Public modClaveUsuarioAcceso As String
    Public modNombreUsuarioAcceso As String
    Public modTipo As String
    Public modAloDes As String
    Public modTipCxp As String
    Public modAutorizaciones As String

    Public modAno As String
    Public modOpciones As String
    Public modFecImp As String
    Public modFecSta As String
    Public modPolCheck As String
    Public mClave As String
    Public modVectorAnos As String
    Public modVecSel As String
    Public modClaveGpo As String
    Public modClaveSel As String


    Public modStrSort As String
    Public modStrFiltro As String
    Public modClave As String
    Public modNol As String
    Public modNoc As String
    ''' <summary>
    ''' Integer fields in this group start at 0; because they are shared, a value left by one screen
    ''' is still there when another reads it, so set them before use instead of relying on the
    ''' default.
    ''' </summary>
    Public modRep As Integer
    Public modRepAnt As Integer
    Public modRepBas As Integer
    Public modRepRec As Integer
    Public modStaRep As Integer
    Public modTip As Integer
    Public modRecVer As Integer
    Public modRecPv As Integer
    Public modRecMc As Integer
    Public modTotRec As Integer
    Public modInsMp As Integer
    Public modInsMo As Integer
    Public modInsEq As Integer
    Public modBas As Integer
    Public modIns As Integer
    Public modAli As Integer
    Public modBeb As Integer
    Public modTotPlus As Integer
    Public modPlus As Integer
    Public modTipCom As Integer

    Public modInsTot As String
    Public modDes As String
    Public modClaveIva As String
    Public modTip2 As String
    Public modGrupo As String
    Public modNombreGrupo As String
    Public modClaveCiudad As String
    Public modClavePol As String
    Public modClaveAlm As String
    Public modClaveCnt As String
    Public modNomCta As String
    Public modVecCC As String
    Public modCtaContab As String
    Public modCtaIva As String
    Public modNomCtaIva As String
    Public modClavePedimento As String
    Public modCtaComPrv As String
    Public modNomComPrv As String
    Public modClaveTip As String
    Public modClaveZon As String
    Public modClaveTri As String
    Public modFecPol As String
    Public modCtaFle As String
    Public modNomCtaFle As String

    Public modRepIns As Integer
    Public modBan As Integer
    Public modTipIns As Integer
    Public modIntCnx As Integer
    Public modFac As Integer
    Public modAut As Integer
    Public modAc As Integer
    Public mIntCnt As Integer
    Public mRepEsp As Integer
    Public mTipRep As Integer
    Public mRep As Integer

    ''' <summary>
    ''' Declared Decimal despite the dbl in its name, so it keeps exact decimal digits; like the
    ''' other Decimal fields it starts at 0.
    ''' </summary>
    Public mdblLic As Decimal
    Public modMac As String
    Public modAutorizaLicencia As Boolean
    Public modBalRes As String

    Public modCtaRes As String
    Public modCtaAju As String
    Public modStaExhRep As String
    Public modTit As String
    Public modSalPrm As String
    Public modSalPrmDia As String
    Public modVecSup As String
    Public modVecPrm As String
    Public modVecRep As String

    Public modIva As String
    Public modIvaInc As String
    Public modFechas As String
    Public modTitRep As String
    Public modTitRep2 As String
    Public modTitRep3 As String
    ''' <summary>
    ''' Decimal fields hold exact base-10 values, so 0.1 + 0.2 gives exactly 0.3 here, which Single
    ''' or Double would not.
    ''' </summary>
    Public modDecIva As Decimal
    Public modDecUsoHer As Decimal
    Public modDecInd As Decimal
    Public modPctoMin As Decimal
    Public modPctoMax As Decimal
    Public modRecMin As Decimal
    Public modRecMax As Decimal
    Public modDecTca As Decimal
    Public modNomMes As String
    Public modDia As String
    Public modMesOpe As String
    Public modVecAud As String
    Public modExhPol As String
    Public modClavePrv As String

    Public modDias As String
    Public modDom As String
    Public modCol As String
    Public modCiu As String
    Public modRfc As String
    Public modFol As String

    Public modFolDg As String
    Public modFolMa As String

    Public modRepPer As String
    Public modNomRepPer As String

    Public modGpo As String
    Public modNomGpo As String

    Public modSel As String
    Public modNomSel As String

    Public modImptxt As String
    Public modVecCom As String
    Public modVecFac As String

    Public modAud As String
    Public modTca As Decimal
    Public modDecTot As Decimal
    Public modDecPorcIva As Decimal
    Public modAlmCom As String
    Public modAlmVta As String
    Public modAdu As String
    Public modMoneda As String
    Public modFiltros As String

    Public modCtaAlm As String
    Public mCveIesp As String
    Public modStaRei As String
    Public modClaveTipPol As String
    Public modStaCnxDot As String
    Public modNomTipPolPro As String
    Public modStaCnx As String
    Public modStaCnxCxp As String

    Public modMsgTra As String
    ''' <summary>
    ''' Starts as an empty string, unlike the String fields around it without an initializer, which
    ''' start as Nothing; methods such as Trim work on this one at once but throw
    ''' NullReferenceException on those others until they are assigned.
    ''' </summary>
    Public modPathUrl As String = ""
    Public mNumSuc As String
    Public mNOmSuc As String


    Public modClaveCec As String
    Public modClaveCen As String


    '********************RETENCION*******************************
    Public mIva0 As Decimal
    Public mIva1 As Decimal
    Public mIva2 As Decimal
    Public mIva3 As Decimal
    Public mdecTot As Decimal


    Public mT01 As String
    Public mT02 As String
    Public mT03 As String
    Public mT04 As String
    Public mT05 As String
    Public mT06 As String
    Public mT07 As String
    Public mT08 As String
    Public mT09 As String
    Public mT10 As String
    Public mT11 As String
    Public mT12 As String
    Public mT13 As String
    Public mT14 As String
    Public mT15 As String
    Public mT16 As String
    Public mDes As String
    Public mUuid As String
    Public mCodAgr As String
    Public modCta As String
    Public modClaveConc As String
    Public modClaveCat As String
    Public mCveSat As String
    Public modNomCec As String

    Public mFile As String
    Public mFol As String
    Public mRfc As String
    Public mNombreComercial As String


    Public mintTipRep As Integer

    Public mReq As Integer
    Public mSuperv As Integer
    Public mStaReq As Integer

    Public mCtaIsrRetC As String
    Public mNomCtaIsrRetC As String

    Public mCtaIvaRetC As String
    Public mNomCtaIvaRetC As String
    Public mPathDocTrf As String
    Public mPathExp As String
    Public mTipFac As String
    Public mTipFacRep As String

    Public mdecPorRetIsr As Decimal
    Public mdecPorRetIva As Decimal
    Public mdecRetIva As Decimal
    Public mdecRetIsr As Decimal
    Public mdecAnt As Decimal
    Public mdecSub As Decimal

    Public modCveCiu As String
    Public modEdo As String
    Public modPai As String
    Public modNum As String
    Public modCodPos As String
    Public modMun As String
    Public modComent As String

    Public mAlm As String
    Public modAge As String

    Public mDesEsp As String
    Public mDesLey As String

    Public FecEnt As String
    Public mFecEnt As String
    Public mHorEnt As String
    Public mLicSvrCorp As String
    Public mMail As String
    Public mPrv As String
    Public mUrlSvrCorp As String
    Public mAgente As String
    Public mCli As String
    Public mCopia As String
    Public mDeEmi As String
    Public mFac As String
    Public mFec As String

    Public modClaveAge As String
    Public modStaConc As String

    Public mPswEmi As String
    Public mPtoSmtp As String
    Public mSegSmtp As String
    Public mSvrSmtp As String
    Public mAsuEmi As String
    Public mPathOrdCom As String
    Public mCveSmtp As String
    Public mMsgEmi As String
    Public mstrIdSuc As String
    Public mstrLicSvrCorpCxp As String
    Public mstrUrlSvrCorpCxp As String

    Public mT1 As String
    Public mT2 As String
    Public mT3 As String
    Public mT4 As String
    Public mT5 As String
    Public strTipo As String
    Public strActividad As String
    Public mPswUsr As String
    Public mPswDoc As String
    Public mPswSft As String

    Public mPswUti As String
    Public mPswSql As String
    Public mPswBd As String
    Public mPswSrv As String
    Public mPswLic As String
    Public mPathUrl As String
    Public mstrUrl As String
    Public mstrPathSvrSqlSft As String

    Public modLicPc As String
    Public mBolErrorSS As String
    Public mErrorLeerSvr As Boolean
    Public modCnr As String
    Public modAutorizacionesDemo As String
    Public modManualSis As String
    Public modPathMan As String

    Public mFecVal As String
    Public mCod As String
    Public mCve As String
    Public mExisteLicSs As Boolean
    Public mBolXml As Boolean
    Public mBolValUtiKeyDoc As Boolean
    Public mbolError As Boolean

    Public mSta As String
    Public mCveIdeCli As String
    Public mCveIdePrv As String
    Public modClaveCli As String
    Public modNomZon As String
    Public modFiltro As String
    Public modAlmRem As String

    Public mdecPorDes As Decimal
    Public mdecPorRecRes As Decimal
    Public mdecPorFle As Decimal
    Public mdecPorOut As Decimal
    Public mdecSal As Decimal
    Public modDecPorIva As Decimal

    Public mdecPorRetIsrResico As Decimal
    Public mdecIva As Decimal
    Public mdecIsrRet As Decimal
    Public mdecIvaTot As Decimal
    Public mdecDsc As Decimal
    Public mPorDsc As Decimal
    Public mCtaIsrRet As String
    Public mNomCtaIsrRet As String

    Public mCtaIvaRet As String
    Public mNomCtaIvaRet As String
    Public mCtaFle As String

    Public mCtaRecRes As String
    Public mClaveDes As String
    Public mQRCode As String
    ''' <summary>
    ''' Date is a value type, so these start at Date.MinValue rather than Nothing; a test for an
    ''' unset date has to compare against Date.MinValue.
    ''' </summary>
    Public mdatConFec1 As Date
    Public mdatConFec2 As Date

    Public mEti As Integer
    Public mInsert As Integer
    Public mMulRem As Integer
    Public mCtaIvaRetOut As String

    Public mNomCtaIvaRetOut As String
    Public modCp As String
    Public mTelCli As String
    Public mMailRem As String
    Public modCurp As String
    Public modCtaIvaF As String
    Public mDocF As String
    Public mHoj As String
    Public modNomCtaIvaF As String


    '***************************************************************auditoria************************
    Public mInfo As String
    Public mMesAud As String
    Public mTipPre As Integer

    '***********************Ordenes de compra*************************
    Public banOc As Integer

    Public intTip As Integer
    Public mRem As Integer

    '********************************Informes********************
    Public mInf As Integer
    Public mCerSes As Integer

    Public mCtaIsptAcr As String
    Public mNomCtaIsptAcr As String
    Public MIeps As String
    Public mCtaIeps As String
    Public mNomCtaIeps As String
    Public mVecLic As String
    Public mIdOrdCom As String
    Public mcnnBDSvrCorpCxp As String
    Public mNumPrv As String
    Public mdecIeps As Decimal
    Public mdecIepsXml As Decimal

    Public mCnxPdv As String
    Public mCnxOpe As String
    Public mCnxCxp As String
    Public mCnxCnt As String

    Public mCnxDot As String
    Public mNomSvr As String
    Public mTipCnx As String
    Public mVecCnx As String

    Public mDeEmiAlt As String
    Public mPswEmiAlt As String

    Public mTel As String
    Public mTelRem As String
    Public mEmaRem As String
    Public mVecAutPdv As String
    Public modForPre As String
    Public modMensaje2 As String
    Public modLugExp As String

    Private bolError As Boolean

    'Para Facturas
    Public modDataView As New DataView
    Public modPathVenta As String = "C:\BDrive\ZBack"
    ''' <summary>
    ''' The backslash form and the forward-slash form of the same folder are separate fields.
    ''' modPathVenta2 has no trailing slash, while modPathVentaStd2 and modPathVentaRes2 end in one,
    ''' so code that appends a file name must add the separator only for the first.
    ''' </summary>
    Public modPathVenta2 As String = "/BDrive/ZBack"
    

    ''' <summary>
    ''' Starts equal to modPathVenta but is an independent String; changing one field leaves the
    ''' other unchanged.
    ''' </summary>
    Public modPathVentaStd As String = "C:\BDrive\ZBack"

    Public modPathVentaStd2 As String = "/BDrive/ZBack/"
    Public modPathVentaRes As String = "C:\BDrive\ZBack2"

    Public modPathVentaRes2 As String = "/BDrive/ZBack2/"
    Public mSvr As String = "svrcorp.example"

    ''' <summary>
    ''' The QR image is written and read at mPathBmp &amp; "\" &amp; mQrCodeJpg, the same file whether or
    ''' not the path ends in a backslash: "C:\SierraDocs\BitMaps\QRCode.jpg" for this one.
    ''' </summary>
    Public mPathBmp As String = "C:\SierraDocs\BitMaps\"
    ''' <summary>
    ''' These three names share one base name and differ only by extension; they carry no folder, so
    ''' the folder in mPathBmp and the names can be changed separately.
    ''' </summary>
    Public mQrCodeTxt As String = "QRCode.txt"
    Public mQrCodeBmp As String = "QRCode.bmp"
    Public mQrCodeJpg As String = "QRCode.jpg"

    Public mResolucion As String
    Public mRes As Integer
    ''' <summary>
    ''' A grid control stored here stays reachable, and is not collected, until the field is set
    ''' back to Nothing or replaced.
    ''' </summary>
    Public mGrd As DataGrid
    Public mGrdView As DataGridView

    Public mTimeOut As Integer = 160

    ''' <summary>
    ''' They start at 1024 by 768; both are ordinary Integers that any code can overwrite for all
    ''' later readers.
    ''' </summary>
    Public mWidht As Integer = 1024
    Public mHeight As Integer = 768

    'Paths de directorios 

    Public modPathDirSie As String = "\Sistemas SIERRA"
    Public modPathDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"
    Public modPathDirIns As String = "\Costos\Insumos"
    Public modPathDirRec As String = "\Costos\Recetas"

    Public modPathSierraDocs As String = "\SierraDocs"
    ''' <summary>
    ''' Each New DataView in this module is a separate, empty view with no Table; it shows no rows
    ''' until code assigns a Table, and assigning a different view to the field changes it for every
    ''' reader.
    ''' </summary>
    Public mdavFacs As New DataView

    Public modPathSierraDocsBitMaps As String = "\SierraDocs\BitMaps"
    Public modPathInsumos As String = "\SierraDocs\BitMaps\Insumos"
    Public modPathRecetas As String = "\SierraDocs\BitMaps\Recetas"


    ''' <summary>
    ''' Mid(CurDir(), 1, 2) keeps the first two characters of the working folder, its drive, at
    ''' module initialization: with CurDir() = "D:\Apps" this becomes "D:\SierraDocs\Imag". It is
    ''' evaluated once, so a later change of working folder does not move these paths.
    ''' </summary>
    Public modPathImag As String = Mid(CurDir(), 1, 2) & "\SierraDocs\Imag"
    Public mdavIns As New DataView
    Public mdavDoc As New DataView

    ''' <summary>
    ''' Uses the same drive prefix as modPathImag, taken at the same moment, so all these folders
    ''' sit on one drive.
    ''' </summary>
    Public modPathPdf As String = Mid(CurDir(), 1, 2) & "\SierraDocs\Pdf"
    Public modPathLics As String = Mid(CurDir(), 1, 2) & "\SierraLics"


    Public modPathBD As String = Mid(CurDir(), 1, 2) & "\SierraBD"
    Public modVersionSoftware As String = "Feb-2009"
    Public modSistema As String = "12"
    Public modMaxSistemas As Integer = 50


    ''' <summary>
    ''' Copies the access user's number and name, strTipo and strActividad into claRegSeg, then
    ''' calls its Registra_Seguridad, which works from the properties just set. The name and the
    ''' activity are trimmed, so both must be assigned first: if either is Nothing, Trim throws
    ''' NullReferenceException before anything is recorded. The number and the type are passed as
    ''' they are.
    ''' </summary>
    Public Sub Registra_seguridad()
        'se va a empezar a guardar la bitácora de seguridad

        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso.Trim
        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad.Trim
        claRegSeg.Registra_Seguridad()

    End Sub

    ''' <summary>
    ''' These structures are value types: assigning one to another variable copies all of its String
    ''' fields, so changes made to the copy do not reach the original; every field starts as
    ''' Nothing.
    ''' </summary>
    Public Structure RegistroServidor
        Public RegistroSql As String
    End Structure

    Public Structure RegistroTem
        Public RegTem As String
    End Structure

    Public Structure RegEmpresa
        Public strNombreEmpresa As String
    End Structure

    Public Structure RegistroLicPc
        Public RegLicPc As String
    End Structure

    Public Structure RegistroCnt
        Public Registro As String
    End Structure


    ''' <summary>
    ''' Its three fields have the same names as the first three of RegistroLicencia, but the two
    ''' structures are distinct types and cannot be assigned to each other directly.
    ''' </summary>
    Public Structure LicenciaTemporal
        Public Licencia As String
        Public NombreFiscal As String
        Public Codigo As String
    End Structure

    ''' <summary>
    ''' Thirteen String fields, all Nothing in a new instance and copied as a whole on assignment,
    ''' like the smaller structures above.
    ''' </summary>
    Public Structure RegistroLicencia
        Public Licencia As String
        Public NombreFiscal As String
        Public Codigo As String
        Public Clave As String
        Public Autorizaciones As String
        Public StatusPrueba As String
        Public FechaPrueba As String
        Public NumeroAut As String
        Public NumeroSta As String
        Public NumRemAut As String
        Public LicPc As String
        Public Cnx As String
        Public ValidBin As String

    End Structure

End Module
