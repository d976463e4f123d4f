' Main window of the application: the constructor allocates the shared SQL objects and helper
' classes, and the Load handler runs a fixed startup sequence against them. Load reads the license
' data, resolves the SQL server and checks the version, then asks for a login, a working year and
' the parameters. It then builds connection strings for the Pdv, Cnt, Cxp and Dot databases,
' connects to them, fills the status bar and starts Timer2. State passes between steps through
' form fields and mod-prefixed variables declared elsewhere. Each step reads values the earlier
' steps leave behind, so the call order in Load matters.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmCom_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection-progress window; it is created only after a server name is known and is closed by
    ''' the last statement of a successful Load.
    ''' </summary>
    Dim frmMsgConecSql As frmCom_MsgConectSql

    ''' <summary>
    ''' Builds each SqlConnection, SqlDataAdapter and SqlCommand once per form instance; a
    ''' connection made with New SqlConnection has an empty ConnectionString until a later routine
    ''' assigns one.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' MainMenu1 está vacío (el menú es MenuStrip1); con él, bajo Mono, la forma truena si se cierra en su Load.
        Me.Menu = Nothing
        ' One connection object per database: SEG, Ope, Pdv, Dot, Cxp, Cnt and Aut.
        cnnBDSEG = New SqlConnection : cnnBDOpe = New SqlConnection : cnnBDPdv = New SqlConnection
        cnnBDDot = New SqlConnection : cnnBDCxp = New SqlConnection : cnnBDCnt = New SqlConnection
        cnnBDAut = New SqlConnection
        dapOpe = New SqlDataAdapter : dapCnt = New SqlDataAdapter : dapPdv = New SqlDataAdapter
        dapParametros = New SqlDataAdapter : dapVersion = New SqlDataAdapter : dapBco = New SqlDataAdapter
        dapLic = New SqlDataAdapter
        cmdDatos = New SqlCommand : cmdOpe = New SqlCommand : cmdCnt = New SqlCommand : cmdPdv = New SqlCommand
        cmdVersion = New SqlCommand : cmdLic = New SqlCommand : cmdParametros = New SqlCommand
        ' Licensing, MAC address, user manual and logo helpers; claLeerSSkey and the DLL updater
        ' fields below are not instantiated here.
        claLic = New claseLicenciamiento : claLicMacAdr = New claseMacAdr : claLicMacAdrVista = New claseMacAdrVista
        claManUsu = New claseManualUsuario : claExhibeLogo = New claseExhibeLogo
        ' mVecCnx is reset to a five-character string of zeros every time the form is constructed.
        mVecCnx = "00000"
    End Sub

    ''' <summary>
    ''' Statements run strictly in sequence. The license reads precede Define_conexion, the login
    ''' precedes option loading, and the year dialog precedes the parameter read and the building of
    ''' catalog names that include modAno.
    ''' </summary>
    Private Sub frmCom_MenuPrincipal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Licencia: sin servidor autorizado Define_conexion avisa y cierra la forma.
        Leer_LicenciaTemporal()
        Leer_Licencia_SSkey()
        Define_conexion()
        ' VB treats Nothing and "" as equal here, so an unset or empty server name both stop Load
        ' before any SQL work or progress window.
        If modSvrSql = vbNullString Then Exit Sub
        frmMsgConecSql = New frmCom_MsgConectSql
        ' Shown non-modally so it stays visible while the following version, folder, user and
        ' database steps run.
        frmMsgConecSql.Show("Conectando a servidor SQL")
        Verifica_Version()
        Validar_CarpetaDocTrf()

        ' Usuario
        Verifica_Usr()
        ' With intUsr left at 0 the login dialog runs modally; a refused login closes the main
        ' form, while an accepted one is recorded through Actualiza_Usr. A non-zero intUsr skips
        ' the dialog entirely.
        If intUsr = 0 Then
            frmAcceso = New frmCom_Acceso
            frmAcceso.ShowDialog()
            If Not modAccesoAutorizado Then
                Me.Close()
                Exit Sub
            End If
            Actualiza_Usr()
        End If
        ' Whatever user key is current after the login branch becomes strUsuarioSistema.
        strUsuarioSistema = modClaveUsuarioAcceso
        ' intMaxOpc is fixed at 100 immediately before the two option routines run.
        intMaxOpc = 100
        Leer_Opciones()
        Autoriza_Opciones()

        ' Año de operación
        strClaveAnos = modSistema
        Leer_VectorAnos()
        frmAnoOperacion = New frmCom_AnoOperacion
        ' Modal, so Load waits here until the year window closes; every statement below reads
        ' modAno only after that point.
        frmAnoOperacion.ShowDialog()

        ' Parámetros
        strClave = "0001"
        Leer_Parametros()
        Nombre_Mes()
        Calcular_UltDia()
        lblNomMes.Text = modNomMes

        ' Otras bases de datos
        modstrBDPdv = "BDPdv"
        ' The Pdv and Dot connection strings always target modSvrSql. POOLING=FALSE makes every
        ' Open create a new physical connection instead of reusing a pooled one.
        modstrcnnBDPdv = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDPdv & ";POOLING=FALSE"
        ' Runs before the Cnt and Cxp names are assembled, which read strLicCnt, strSvrCnt,
        ' strLicCxp and strSvrCxp.
        Leer_Instancias()
        ' The catalog name joins the license key and the year, for example strLicCnt "L1" with
        ' modAno "A" gives "BDCnt_L1_A".
        modstrBDCnt = "BDCnt_" & strLicCnt & "_" & modAno
        modstrcnnBDCnt = "Data Source=" & If(strSvrCnt = "", modSvrSql, strSvrCnt) & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDCnt & ";POOLING=FALSE"
        modstrBDCxp = "BDCxp_" & strLicCxp & "_" & modAno
        modstrcnnBDCxp = "Data Source=" & If(strSvrCxp = "", modSvrSql, strSvrCxp) & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDCxp & ";POOLING=FALSE"
        modstrBDDot = "BDDot"
        modstrcnnBDDot = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDDot & ";POOLING=FALSE"
        ' strClaveCnt must hold "0001" before Conexion_a_Contabilidad runs.
        strClaveCnt = "0001"
        ' Cnt, then Cxp, then Dot, each using the connection string built above.
        Conexion_a_Contabilidad()
        Conexion_a_Cxp()
        Conexion_a_Dot()

        ' Barra de estado y logo
        sbaPrincipal.Panels(0).Text = modClaveLicencia
        ' Panels are addressed by index: 0 to 3 get license, company, user key and user name, and
        ' 6 gets modLicPc. Indexes 4 and 5 are left unchanged here.
        sbaPrincipal.Panels(1).Text = modNombreEmpresa
        sbaPrincipal.Panels(2).Text = modClaveUsuarioAcceso
        sbaPrincipal.Panels(3).Text = modNombreUsuarioAcceso
        sbaPrincipal.Panels(6).Text = modLicPc
        ' The counters and the 30-second value are set immediately before Timer2 is enabled.
        intIr = 1 : intJr = 1 : intSegundos = 30
        Timer2.Enabled = True
        ' Reached only when Load completes every step above.
        frmMsgConecSql.Close()
    End Sub

    Dim claExhibeLogo As claseExhibeLogo
    Dim claLicMacAdr As claseMacAdr

    Dim claLicMacAdrVista As claseMacAdrVista

    Dim claLeerSSkey As claseLeerSSkey

    Dim frmAcceso As frmCom_Acceso
    Dim frmAnoOperacion As frmCom_AnoOperacion
    Dim claValFormatoFecha As claseValidarFormatoFecha
    Dim claLicsServidor As claseLicsServidor
    Dim InstalaLicencia As claseInstalaLicencia
    ''' <summary>
    ''' Updater and installer classes from external DLLs, one per database or component.
    ''' </summary>
    Dim ActualizaBDCnt As dllActualizaBDCnt.claActBDCnt
    Dim ActualizaBDope As dllActualizaBDOpe.claActBDOpe
    Dim ActualizaBDDot As dllActualizaBDDiot.claActBDDiot
    Dim ActualizaSsDat As dllActualizaSsDat.claActSsDat
    Dim ActualizaSskey As dllActualizaSsKey.claActSsKey
    Dim InstServSierra As dllInstServSierra.claInstServSierra
    Dim claVersionAut As claseVersionAutorizada
    '''''''''''''''''''''''''''' Se declaran  los objetos

    Dim cnnBDOpe As SqlConnection
    Dim cnnBDPdv As SqlConnection
    Dim cnnBDDot As SqlConnection
    Dim cnnBDCxp As SqlConnection
    Dim cnnBDCnt As SqlConnection
    Dim strcnnBDOpe As String
    Dim cnnBDOpeCdx As SqlConnection

    Dim dapCiudades As SqlDataAdapter
    Dim dasCiudades As DataSet
    Dim cmdCiudades As SqlCommand
    Dim strCiudades As String
    Dim windir As String
    Dim strBDOpe As String
    Dim strDir As String
    Dim dapCnt As SqlClient.SqlDataAdapter
    Dim darCnt As SqlClient.SqlDataReader
    Dim cmdCnt As SqlClient.SqlCommand
    Dim dapPdv As SqlDataAdapter
    Dim cmdPdv As SqlCommand
    Dim darPdv As SqlDataReader
    Dim dasPdv As DataSet
    Dim davPdv As DataView
    Dim datPdv As DataTable
    Dim strPdv As String

    Dim dapOpe As SqlDataAdapter
    Dim dasOpe As DataSet
    Dim darOpe As SqlDataReader
    Dim cmdOpe As SqlCommand
    Dim davOpe As DataView
    Dim strOpe As String

    Dim dapCdx As SqlDataAdapter
    Dim dasCdx As DataSet
    Dim cmdCdx As SqlCommand
    Dim strCdx As String
    Dim davCdx As DataView
    Dim datCdx As DataTable

    Dim dapBco As SqlDataAdapter
    Dim dasBco As DataSet
    Dim cmdBco As SqlCommand
    Dim strBcoX As String
    Dim davBco As DataView
    Dim datBco As DataTable

    Dim dapRec As SqlDataAdapter
    Dim dasRec As DataSet
    Dim cmdRec As SqlCommand
    Dim strRec As String
    Dim davRec As DataView
    Dim datRec As DataTable
    Dim darRec As SqlDataReader

    Dim dapBas As SqlDataAdapter
    Dim dasBas As DataSet
    Dim cmdBas As SqlCommand
    Dim darBas As SqlDataReader
    Dim strBas As String
    Dim davBas As DataView
    Dim datBas As DataTable

    Dim dapIns As SqlDataAdapter
    Dim dasIns As DataSet
    Dim cmdIns As SqlCommand
    Dim darIns As SqlDataReader
    Dim strIns As String
    Dim davIns As DataView
    Dim datIns As DataTable

    Dim dapPlu As SqlDataAdapter
    Dim dasPlu As DataSet
    Dim cmdPlu As SqlCommand
    Dim darPlu As SqlDataReader
    Dim strPlu As String
    Dim davPlu As DataView
    Dim datPlu As DataTable

    Dim dapParametros As SqlDataAdapter
    Dim dasParametros As DataSet
    Dim darParametros As SqlDataReader
    Dim cmdParametros As SqlCommand
    Dim strParametros As String

    Dim dapPrm As SqlDataAdapter
    Dim dasPrm As DataSet
    Dim darPrm As SqlDataReader
    Dim cmdPrm As SqlCommand
    Dim strPrm As String
    Dim strPrmReg As String
    Dim dapOpciones As SqlDataAdapter
    Dim dasOpciones As DataSet
    Dim strOpciones As String
    Dim strNombre As String
    Dim strVectorOpciones As String
    ''' <summary>
    ''' Created in the constructor together with the other connections, even though it is declared
    ''' down here.
    ''' </summary>
    Dim cnnBDSEG As SqlConnection

    Dim dapAnos As SqlDataAdapter
    Dim dasAnos As DataSet
    Dim darTemp As SqlDataReader 'DECLARACION DE UN DATAREADER C/OBJETIVO DE SACAR PARAMETROS DE LAS BDS
    Dim strAnos As String
    Dim cmdAnos As SqlCommand
    Dim strClaveAnos As String

    Dim dapVersion As SqlDataAdapter
    Dim dasVersion As DataSet
    Dim cmdVersion As SqlCommand
    Dim darVersion As SqlDataReader
    Dim strVersion As String
    Dim strVector As String
    Dim strVectorZero As String
    Dim intVer As Integer
    Dim intKont As Integer
    Dim strDatos As String
    Dim cmdDatos As SqlCommand
    ''' <summary>
    ''' intIr, intJr and intSegundos are all initialized in Load just before Timer2 starts.
    ''' </summary>
    Dim intIr As Integer
    '''''''''''''''''esta variable sustituyo a ir que esta en k
    Dim intJr As Integer
    Dim intSegundos As Integer
    Dim strRota As String
    Dim bolExisteRegistro As Boolean
    Dim bolAutorizaLicencia As Boolean
    Dim bolAutorizafecha As Boolean
    Dim bolErrLicPc As Boolean
    Dim strClaveLicencia As String
    Dim strVectorAnos As String
    Dim strUsuarioSistema As String
    Dim strManual As String

    ''' <summary>
    ''' Structure-typed fields holding license records; despite the str prefix they are not strings.
    ''' </summary>
    Dim strRegistroLicencia As RegistroLicencia
    Dim strLicenciaTemporal As LicenciaTemporal

    Dim strLicencia As String
    Dim strLicenciaSS As String
    Dim strNombreFiscalSS As String
    Dim strCodigoSS As String
    Dim strClaveSS As String
    Dim strAutorizacionesSS As String
    Dim strStatusPruebaSS As String
    Dim strFechaPruebaSS As String
    Dim strSft As String
    Dim strNumeroAutSS As String
    Dim strNumeroStaSS As String
    Dim dr1 As DataRow
    Dim dr2 As DataRow

    Dim strClaveRec As String  'Clave de recepciones la debo pasar a este form para que cuando finalicen
    Dim strClaveBas As String  'Clave de las facturas de compra la debo pasar a este form para que cuando finalicen
    '                             aca se graben.....
    Dim strFiltro As String
    Dim strFilRad As String

    '''''Estas son las llamadas al form filtro de fechas ,  las 6 decimal en pesos y 4 en dolares
    Dim decPmi As Decimal
    Dim decPreVta As Decimal
    Dim decPorCto1 As Decimal
    Dim decPorCto2 As Decimal
    Dim decCtoRec As Decimal
    Dim decPde As Decimal
    Dim decCtoBas As Decimal
    Dim decCto As Decimal
    Dim decFr As Decimal
    Dim decCtoMap As Decimal
    Dim decCtoMao As Decimal
    Dim decCtoEqu As Decimal
    Dim decCtoDir As Decimal
    Dim decManInt As Decimal
    Dim decUsoHer As Decimal
    Dim decCtoInd As Decimal
    Dim decCtoUni As Decimal
    Dim intJ As Integer
    Dim intI As Integer
    Dim intOpc As Integer
    Dim intMaxOpc As Integer
    ''' <summary>
    ''' An array of MenuStrip controls.
    ''' </summary>
    Dim ctrlMenu() As MenuStrip
    Dim strClave As String
    Dim strClaveCnt As String 'Esta es para codificar cuentas contables de poliza de cheques y egresos (originales)
    Dim intAA As Integer 'esta variable valdrá 4 o 2 dependiendo si ano es aaaa o aa
    Dim Respuesta
    Dim proLoc As Process
    Dim strUrl As String
    Dim strPathFs As String
    Dim strDirSie As String
    Dim strPF As String
    Dim strPathWget As String
    Dim str1, str2, strPathCalc As String
    Dim strRegistro As String
    Dim strServidor As String
    Dim strFue As String
    Dim RegSvr As RegistroServidor
    Dim bolExisteLicPc As Boolean
    Dim strSelCarp As String   'seleccion de carpeta como lo hace access
    Dim strPathPos As String
    Dim strPathTrfOpe As String
    Dim strPathBdriveZBack As String
    Dim strPathBdriveZBack2 As String
    Dim strClaveInt As String 'Clave de la Base Pdv, se pasará de este form a todas las demás
    Dim proProc As System.Diagnostics.Process
    Dim intRec As Integer
    Dim bolExisteRec As Boolean
    Dim bolError As Boolean
    Dim intK As Integer
    Dim intLinea As Integer
    Dim intReg As Integer
    Dim intMax As Integer
    Dim intVerCnt As Integer
    Dim strSupT() As String
    Dim strPathOrder As String
    Dim strAscb As String
    Dim strOrder1 As String
    Dim strNumPlu As String
    Dim strNomPlu As String
    Dim strNcoPlu As String
    Dim staCnx As String
    Dim staCnxCxp As String
    Dim decPr1Plu As Decimal
    Dim decPr2Plu As Decimal
    Dim decPr3Plu As Decimal
    Dim strSistema As String
    Dim strArchivo As String
    Dim strMensaje As String
    Dim strArch As String
    Dim strTem As String
    Dim strVectorCnt As String
    Dim strDum As String
    Dim strRegTem As RegistroTem
    Dim strTip2 As String
    Dim strTipDat As String
    Dim RegCarpeta As CARPETA
    Dim strPathDocs As String
    Dim intSel As Integer
    ''' <summary>
    ''' Tested in Load; a value of 0 sends the user through the login dialog.
    ''' </summary>
    Dim intUsr As Integer
    Dim strVerSO As String
    Dim strPath As String
    Dim strBd As String
    Dim strCarp As String
    Dim ExisteCarpeta As Boolean
    Dim strAnoCve As String
    Dim strAnoPre As String
    Dim atFecPre As Date
    Dim claLeerLicmacAdr As claseLeerLicMacAdr
    Dim strPathLicSie As String
    Dim strLinea As String
    Dim strLinea2 As String
    Dim strCnx As String

    Dim strManualSis As String
    Dim strPathManOpe As String
    Dim strDirUtiSs As String
    Dim strDirUti As String
    Dim claValUtiKeyDoc As claseValidaUtiKeyDoc
    Dim FuncCls As EncDecMD5 'Librería actualización semanal.
    Dim strNomSvr As String
    Dim strPathSsDat As String
    Dim objStreamReader As StreamReader
    Dim objStreamWriter As StreamWriter
    Dim cnnBDAut As SqlConnection

    Dim strCnnBDAut As String
    Dim claManUsu As claseManualUsuario 'Clase para poder abrir el manual de usuario correspondiente
    Dim claLic As claseLicenciamiento  'clase para saber cuantos sist cxp y cnt hay en servidor

    Dim dapLic As SqlDataAdapter
    Dim cmdLic As SqlCommand
    Dim darLic As SqlDataReader
    Dim strLic As String
    Dim strAutSs As String
    Dim strActSft As String
    Dim strDoc As String
    Dim strDes As String
    Dim strVecVarios As String
    Dim strCve As String
    Dim strRfcBco As String
    Dim strcnnBDSvrCorpCxp As String
    Dim strcnnBDSvrCorpOpe As String
    Dim strSiNo As String
    Dim strKey As String
    Dim strVerSft As String
    Dim strSvrSqlCnx As String
    Dim strCveBcoSat As String
    Dim strRfcBcoSat As String
    Dim strInsCxp As String
    Dim strInsCnt As String
    ''' <summary>
    ''' The license keys and servers for Cxp and Cnt are read in Load to build BDCxp_ and BDCnt_
    ''' catalog names and to pick their servers.
    ''' </summary>
    Dim strLicCxp As String
    Dim strLicCnt As String
    Dim strSvrCxp As String
    Dim strSvrCnt As String
    Dim strSvrSql As String
    Dim strTxt As String
    Dim datFecCon1 As Date
    Dim datFecCon2 As Date
    Dim datFecUsr As Date
    Dim bolErrCatSat As Boolean
    'Para definir si usuario tiene opcion verPrecioCosto encriptada o no encriptada
    Dim strVecAutPdvEnc As String
    Dim strVecAutPdvNoEnc As String
    Dim mVecAutPdvEnc As String
    Dim strSis As String
    Dim bolexisteUso As Boolean
    'Las instancias para conectar validar su existencia se a¤adieron al frmDefParamSis
    'Se programo la residencia de los datos de conexion de las diferentes bases de datos
    'ahora residen en la tabla seg_tbParamSis de la bd Bdseg

    Private components As System.ComponentModel.IContainer
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Detached from the form in the constructor by setting Me.Menu to Nothing.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Status bar whose panels are filled by index at the end of Load.
    ''' </summary>
    Friend WithEvents sbaPrincipal As System.Windows.Forms.StatusBar
    Friend WithEvents sbpNumeroEmpresa As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpNombreEmpresa As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpNumeroUsuario As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpNombreUsuario As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Conexion As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpServidorAutorizado As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpLicenciaPc As System.Windows.Forms.StatusBarPanel
    Friend WithEvents PicSierra As System.Windows.Forms.PictureBox
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents PicLogoF As System.Windows.Forms.PictureBox
    Friend WithEvents picNet As System.Windows.Forms.PictureBox
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents lblMsgBD As System.Windows.Forms.Label
    Friend WithEvents lblMsgBDCxp As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
End Class
