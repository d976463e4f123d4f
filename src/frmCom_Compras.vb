' Declares the Windows Forms class frmCom_Compras along with the state its members share: designer
' controls, a large set of SqlConnection objects, grouped ADO.NET objects and many scalar working
' fields. Controls are declared Friend WithEvents so event handlers can bind to them through
' Handles clauses. Most reference-type fields are created with New when the form is constructed.
' None is given a connection string, query or table here, so each must be configured before use.
' Value fields start at their type defaults: Decimal and Integer at zero, Boolean at False, Date
' at 1/1/0001, and String and object references at Nothing.
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports ControlTextBoxEntero.clase_TextBoxEntero
Imports ControlTextBoxString.clase_TextBoxString
Imports System.IO
Imports System.Diagnostics
Imports System.Collections.ObjectModel
Imports System.Data.SqlTypes
Imports System.Security.Cryptography
Imports System.Text.Encoding
Imports System.Net.Mail

Partial Public Class frmCom_Compras
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields are properties in VB, so assigning a new instance unhooks the
    ''' Handles-bound handlers from the old control and hooks them to the new one.
    ''' </summary>
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    ''' <summary>
    ''' An ErrorProvider shows an icon beside a control after SetError is called for that control,
    ''' and the icon stays until SetError is called again for it.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' dtpFec and dtpFei are separate DateTimePicker controls, and each Value is a full Date that
    ''' includes a time of day even when the displayed format hides it.
    ''' </summary>
    Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtIns As System.Windows.Forms.TextBox
    Friend WithEvents txtTipIns As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblUni As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtAlm As System.Windows.Forms.TextBox
    Friend WithEvents lblAlm As System.Windows.Forms.Label
    ''' <summary>
    ''' A ComboBox has SelectedIndex -1 while nothing is chosen, and reading SelectedItem in that
    ''' state returns Nothing.
    ''' </summary>
    Friend WithEvents cmbTip As System.Windows.Forms.ComboBox
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    ''' <summary>
    ''' If radD and radP share a container, checking one clears the other automatically with no code
    ''' needed.
    ''' </summary>
    Friend WithEvents radD As System.Windows.Forms.RadioButton
    Friend WithEvents radP As System.Windows.Forms.RadioButton
    Friend WithEvents lblPrv As System.Windows.Forms.Label
    Friend WithEvents dtpFei As System.Windows.Forms.DateTimePicker
    Friend WithEvents fraMon As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' TextBox.Text is always a String, so numeric use of txtCan or txtUni needs parsing, and
    ''' Decimal.Parse throws FormatException on text that is not a number.
    ''' </summary>
    Friend WithEvents txtCan As System.Windows.Forms.TextBox
    Friend WithEvents txtUni As System.Windows.Forms.TextBox
    ''' <summary>
    ''' cmnuAlm is a classic ContextMenu whose MenuItem entries mnuConAlm and mnuAltAlm each raise
    ''' Click when chosen; cmnuIva follows the same pattern with mnuConIva and mnuAltIva.
    ''' </summary>
    Friend WithEvents cmnuAlm As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConAlm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltAlm As System.Windows.Forms.MenuItem
    Friend WithEvents btnGrabar As System.Windows.Forms.Button
    ''' <summary>
    ''' txtTabIva and txtFac use the imported types clase_TextBoxEntero and clase_TextBoxString, so
    ''' their behaviour comes from those types rather than from System.Windows.Forms.TextBox.
    ''' </summary>
    Friend WithEvents txtTabIva As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents cmnuIva As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIva As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltIva As System.Windows.Forms.MenuItem
    Friend WithEvents txtFac As ControlTextBoxString.clase_TextBoxString

#End Region

    ''' <summary>
    ''' Only declared, not created, so this reference is Nothing until something assigns it.
    ''' </summary>
    Private claExhibeLogo As claseExhibeLogo

    ''' <summary>
    ''' Each SqlConnection here is a distinct, closed object with no connection string. Several
    ''' separate connections let more than one SqlDataReader stay open at a time, because one
    ''' connection carries only one open reader unless Multiple Active Result Sets is enabled.
    ''' Connections with identical connection strings share the ADO.NET pool, so the number of
    ''' objects does not equal the number of server connections.
    ''' </summary>
    Private cnnBDOpe As New SqlConnection
    Private cnnBDOpeIva As New SqlConnection
    Private cnnBDOpe3 As New SqlConnection
    Private cnnBDCnt3 As New SqlConnection
    Private cnnBDOpeUpc As New SqlConnection
    Private cnnBDDot As New SqlConnection
    Private cnnBDDotDoc As New SqlConnection
    Private cnnBDOpeSel As New SqlConnection
    Private cnnBDOpeTri As New SqlConnection
    Private cnnBDOpePre As New SqlConnection
    Private cnnBDOpeOc As New SqlConnection
    Private cnnBDOpeIns2 As New SqlConnection
    Private cnnBDOpePrv As New SqlConnection
    Private cnnBDOpePrvCorp As New SqlConnection
    Private cnnBDOpeMov As New SqlConnection
    Private cnnBDOpeAud As New SqlConnection
    Private cnnBDOpeIni As New SqlConnection
    Private cnnBDOpeCom As New SqlConnection
    Private cnnBDOpeDoc As New SqlConnection
    Private cnnBDCnt As New SqlConnection
    Private cnnBDCxp As New SqlConnection
    Private cnnBDOpeCiu As New SqlConnection
    Private cnnBDOpeCdx As New SqlConnection
    Private cnnBDOpeCdx3 As New SqlConnection
    Private cnnBDOpeCdxIns As New SqlConnection
    Private cnnBDOpePorIva As New SqlConnection
    Private cnnBDInsExp As New SqlConnection
    Private cnnBDOpe2 As New SqlConnection
    Private cnnBDOpeAlm As New SqlConnection
    Private cnnBDOpeZon As New SqlConnection
    Private cnnBDOpeS As New SqlConnection
    Private cnnBDTip As New SqlConnection

    ''' <summary>
    ''' claImpTxt is constructed together with the form, so it already exists the first time any
    ''' member uses it.
    ''' </summary>
    Private claImpTxt As New claseImporteAtexto

    ''' <summary>
    ''' Fields sharing a suffix form a set: a SqlDataAdapter to fill a DataSet, a SqlCommand and
    ''' SqlDataReader for forward-only reads, a DataView for filtering or sorting, and a String for
    ''' query text. The adapter has no SelectCommand yet and the view has no Table, so both need
    ''' setup before Fill or filtering.
    ''' </summary>
    Private dapCnt As New SqlDataAdapter
    Private dasCnt As New DataSet
    ''' <summary>
    ''' A SqlDataReader cannot be created with New; it stays Nothing until ExecuteReader returns
    ''' one, and while it is open its connection cannot run another command.
    ''' </summary>
    Private darCnt As SqlDataReader
    Private cmdCnt As New SqlCommand
    ''' <summary>
    ''' A DataView created with New has no Table, so RowFilter and Sort have no rows to act on until
    ''' Table is set.
    ''' </summary>
    Private davCnt As New DataView
    Private strCnt As String

    Private dapCnt5 As New SqlDataAdapter
    Private strCnt5 As String

    Private dapDot As New SqlDataAdapter
    Private dasDot As New DataSet
    Private darDot As SqlDataReader
    Private cmdDot As New SqlCommand
    Private davDot As New DataView
    Private strDot As String

    Private dapDoc2 As New SqlDataAdapter
    Private cmdDoc2 As New SqlCommand
    Private darDoc2 As SqlDataReader
    Private dasDoc2 As New DataSet
    Private davDoc2 As New DataView
    Private strDoc2 As String

    Private dapUpc As New SqlDataAdapter
    Private cmdUpc As New SqlCommand
    Private darUpc As SqlDataReader
    Private dasUpc As New DataSet
    Private strUpc As String

    ''' <summary>
    ''' davTri is declared apart from its adapter group but, like the other views, only exposes rows
    ''' once its Table is assigned.
    ''' </summary>
    Private davTri As New DataView

    Private dapTri As New SqlDataAdapter
    Private dasTri As New DataSet
    ''' <summary>
    ''' datTri is a standalone DataTable created empty with no columns, and it belongs to dasTri
    ''' only if it is added to that DataSet's Tables collection.
    ''' </summary>
    Private datTri As New DataTable
    Private strTri As String
    Private cmdTri As New SqlCommand
    Private darTri As SqlDataReader

    Private dapOc As New SqlDataAdapter
    Private cmdOc As New SqlCommand
    Private darOc As SqlDataReader
    Private dasOc As New DataSet
    Private davOc As New DataView
    Private datOc As New DataTable
    Private strOc As String

    Private dapZon As New SqlDataAdapter
    Private cmdZon As New SqlCommand
    Private darZon As SqlDataReader
    Private dasZon As New DataSet
    Private strZon As String

    Private davAud As New DataView

    Private dapAud As New SqlDataAdapter
    Private dasAud As New DataSet
    Private datAud As New DataTable
    Private strAud As String
    Private cmdAud As New SqlCommand
    Private darAud As SqlDataReader

    Private dapIns As New SqlDataAdapter
    Private cmdIns As New SqlCommand
    Private darIns As SqlDataReader
    Private dasIns As New DataSet
    Private strIns As String
    Private dapIns2 As New SqlDataAdapter
    Private cmdIns2 As New SqlCommand
    Private darIns2 As SqlDataReader
    Private dasIns2 As New DataSet
    Private strIns2 As String

    Private davCdx As New DataView

    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private datCdx As New DataTable
    Private strCdx As String
    Private cmdCdx As New SqlCommand
    Private darCdx As SqlDataReader
    ''' <summary>
    ''' davCdx2 and davCdx3 are separate views, so each keeps its own RowFilter and Sort even when
    ''' both point at the same table.
    ''' </summary>
    Private davCdx2 As New DataView

    Private dapCdx2 As New SqlDataAdapter
    Private dasCdx2 As New DataSet
    Private datCdx2 As New DataTable
    Private strCdx2 As String
    Private cmdCdx2 As New SqlCommand
    Private darCdx2 As SqlDataReader
    Private davCdx3 As New DataView
    Private dapCdx3 As New SqlDataAdapter
    Private dasCdx3 As New DataSet
    Private datCdx3 As New DataTable
    Private strCdx3 As String
    Private cmdCdx3 As New SqlCommand
    Private darCdx3 As SqlDataReader

    Private davCdxIns As New DataView

    Private dapCdxIns As New SqlDataAdapter
    Private dasCdxIns As New DataSet
    Private datCdxIns As New DataTable
    Private strCdxIns As String
    Private cmdCdxIns As New SqlCommand
    Private darCdxIns As SqlDataReader

    Private davPre As New DataView

    Private dapPre As New SqlDataAdapter
    Private dasPre As New DataSet
    Private datPre As New DataTable
    Private strPre As String
    Private cmdPre As New SqlCommand
    Private darPre As SqlDataReader

    Private davTip As New DataView

    Private dapTip As New SqlDataAdapter
    Private dasTip As New DataSet
    Private datTip As New DataTable
    ''' <summary>
    ''' The query string for this group is named strTipX; strTip, declared further down, is a
    ''' separate field and does not share its value.
    ''' </summary>
    Private strTipX As String
    Private cmdTip As New SqlCommand
    Private darTip As SqlDataReader

    Private dapAlm As New SqlDataAdapter
    Private cmdAlm As New SqlCommand
    Private darAlm As SqlDataReader
    Private dasAlm As New DataSet
    Private strAlm As String

    Private dapPed As New SqlDataAdapter
    Private strPed As String

    Private dapDoc As New SqlDataAdapter
    Private cmdDoc As New SqlCommand
    Private darDoc As SqlDataReader
    Private dasDoc As New DataSet
    Private strDoc As String

    Private dapCompras As New SqlDataAdapter
    Private cmdCompras As New SqlCommand
    Private darCompras As SqlDataReader
    Private dasCompras As New DataSet
    Private strCompras As String

    Private dapCiudades As New SqlDataAdapter
    Private darCiudades As SqlDataReader
    Private cmdCiudades As New SqlCommand
    Private strCiudades As String

    Private strDatos As String
    Private cmdDatos As New SqlCommand

    Private cmdIva As New SqlCommand
    Private darIva As SqlDataReader
    Private dasIva As New DataSet
    Private dapIva As New SqlDataAdapter
    Private strIva As String

    Private cmdPorIva As New SqlCommand
    Private darPorIva As SqlDataReader
    Private dasPorIva As New DataSet
    Private dapPorIva As New SqlDataAdapter
    Private strPorIva As String

    Private dapProveedores As New SqlDataAdapter
    Private cmdProveedores As New SqlCommand
    Private darProveedores As SqlDataReader
    Private dasProveedores As New DataSet
    Private strProveedores As String

    Private dapSel As New SqlDataAdapter
    Private cmdSel As New SqlCommand
    Private darSel As SqlDataReader
    Private dasSel As New DataSet
    Private datSel As New DataTable
    Private davSel As New DataView
    Private strSel As String

    Private dapGpo As New SqlDataAdapter
    Private cmdGpo As New SqlCommand
    Private darGpo As SqlDataReader
    Private dasGpo As New DataSet
    Private strGpo As String

    ''' <summary>
    ''' All six DataRow fields start as Nothing. A row stored here still belongs to its table, so it
    ''' reflects later edits to that table, and reading fields of a deleted row throws
    ''' DeletedRowInaccessibleException.
    ''' </summary>
    Private dr1 As DataRow, dr2 As DataRow, dr3 As DataRow, dr4 As DataRow, dr5 As DataRow, dr6 As DataRow
    Private strInsX As String, strDesX As String, strCanX As String, strUcoX As String
    Private strUniX As String, strExtX As String, strTivX As String
    Private strFac As String, strDes As String, strUni As String

    Private strCveCxp As String
    ''' <summary>
    ''' These Boolean flags start False at construction and keep whatever value the last operation
    ''' left, so a flag reused for a new check needs to be set first.
    ''' </summary>
    Private bolExisteDoc As Boolean, bolNuevoCdx As Boolean
    Private bolExisteGpo As Boolean
    Private bolExistePed As Boolean
    Private bolErrorPol As Boolean
    Private bolBan As Boolean
    Private bolFolFis As Boolean, bolError As Boolean
    Private bolExisteAlm As Boolean, bolExisteIva As Boolean
    Private bolExistePrv As Boolean, bolExisteIns As Boolean
    Private bolExisteCiu As Boolean, bolExisteZon As Boolean
    ''' <summary>
    ''' Respuesta has no As clause, so it is typed Object, starts as Nothing, and any use of a value
    ''' stored in it is late-bound.
    ''' </summary>
    Private intMensaje As Integer, Respuesta
    Private intI As Integer, intJ As Integer, intReg As Integer, intDoc As Integer, intZ As Integer
    Private strGrupo As String, strTemporal As String, strCiu As String, strTip As String, strMon As String
    Private strClave As String, strClaveIns As String, strClaveCxp As String
    Private staCnxCxp As String
    ''' <summary>
    ''' MsgErr(10) gives an upper bound, not a length, so it holds eleven strings at indexes 0
    ''' through 10, all Nothing at first.
    ''' </summary>
    Private strCvePol As String, MsgErr(10) As String, strZfac As String
    ''' <summary>
    ''' ctrlSel(10) likewise has eleven CheckBox slots, 0 through 10, each Nothing until a CheckBox
    ''' is stored in it.
    ''' </summary>
    Private ctrlSel(10) As CheckBox, intMax As Integer, strMax As String
    ''' <summary>
    ''' Decimal fields avoid binary rounding: 0.1D + 0.2D equals 0.3D exactly, while the same sum in
    ''' Double gives 0.30000000000000004.
    ''' </summary>
    Private decIva As Decimal, decPiv As Decimal, decTca As Decimal
    Private decCan As Decimal, decCanA As Decimal, decSur As Decimal, decUni As Decimal, decExt As Decimal
    Private decTotSub As Decimal, decTotIva As Decimal, decTotTot As Decimal
    Private decCto As Decimal

    Private strTabIva As String, strTiv As String
    Private strFechaG As String, strFechaG2 As String, strEdo As String
    Private strDescripcion As String
    Private strNomIns As String
    Private strInsCnt As String
    Private decPorIva As Decimal
    Private decTem As Decimal
    Private decIvaIns As Decimal

    Private decLimCre As Decimal
    Private strCtaAlm As String, strCtaIva As String, strCtaPrv As String, strCtaPrv2 As String
    Private strCta2 As String, strDesCta2 As String, strCtaPrv3 As String, strNomPrv3 As String

    Private strNomAlm As String, strNomIva As String, strNomPrv As String, strNomPrv2 As String
    Private strPrm As String
    Private strClaveSel As String
    Private strUem As String
    Private strUuid As String

    Private strCta As String
    Private strNom As String
    Private strRef As String
    Private strCon As String
    ''' <summary>
    ''' decDeb, decHab, decDebe and decHaber are four independent fields, so a value written to
    ''' decDeb is not seen through decDebe and the same holds for the other pair.
    ''' </summary>
    Private decDeb As Decimal, decHab As Decimal, decDebe As Decimal, decHaber As Decimal
    Private decDif As Decimal

    Private decPan As Decimal, decFco As Decimal, decEmp As Decimal, decPes As Decimal

    ''' <summary>
    ''' These four connections behave like the earlier group: created with the form, closed and
    ''' without a connection string.
    ''' </summary>
    Private cnnBDCnt2 As New SqlConnection
    Private cnnBDCntCdx As New SqlConnection
    Private cnnBDCntNomCta As New SqlConnection
    Private cnnBDCntfolio As New SqlConnection

    ''' <summary>
    ''' cmdNomCta holds a new SqlConnection, not a SqlCommand, so it exposes connection members such
    ''' as Open and ConnectionString and cannot execute SQL by itself.
    ''' </summary>
    Private cmdNomCta As New SqlConnection
    Private strNomCta As String

    Private strCtaM123 As String

    Private strCtaContab As String
    Private strDesc As String
    Private strDescX As String
    Private strCtaContabAnt As String
    Private strCtaContabX As String


    Private staCnx As String
    Private strMsgLog As String
    Private strClavePol As String
    Private strDescPol As String

    ''' <summary>
    ''' strClaveCnt is the only String given an initial value in this class. The initializer runs on
    ''' each construction, after the base Form constructor, so every new form instance starts with
    ''' it.
    ''' </summary>
    Private strClaveCnt As String = "0001"
    Private bolExisteNivInf As Boolean
    Private bolExisteCnt As Boolean
    Private bolExisteRegistro As Boolean
    Private bolAsig As Boolean

    Private bolPedPen As Boolean

    Private bolVez As Boolean
    Private strPathCfdCom As String
    Private strPathCfdVta As String
    Private strPathCfd As String
    Private strPF As String
    Private strDir As String
    Private strTxt As String
    Private strLinea As String
    Private strArch As String
    Private strFolX As String
    Private strArchX As String
    Private strFile As String

    Private dapCuenta As New SqlDataAdapter
    Private cmdCuenta As New SqlCommand
    Private darCuenta As SqlDataReader
    Private strCuenta As String

    Private cmdMov As New SqlCommand
    Private darMov As SqlDataReader
    Private dasMov As New DataSet
    Private dapMov As New SqlDataAdapter
    Private strMov As String
    Private davMov As New DataView
    Private datMov As New DataTable

    Private cmdIni As New SqlCommand
    Private darIni As SqlDataReader
    Private dasIni As New DataSet
    Private dapIni As New SqlDataAdapter
    Private strIni As String
    Private davIni As New DataView
    Private datIni As New DataTable

    Private dapPol As New SqlDataAdapter
    Private cmdPol As New SqlCommand
    Private darPol As SqlDataReader
    Private strPol As String

    Private dapTipPol As New SqlDataAdapter
    Private cmdTipPol As New SqlCommand
    Private darTipPol As SqlDataReader
    Private dasTipPol As New DataSet
    Private strTipPol As String

    Private dapNivInf As New SqlDataAdapter
    Private cmdNivInf As New SqlCommand
    Private darNivInf As SqlDataReader
    Private strNivInf As String

    Private strIncFolioCnt As String

    Private cmdFolio As New SqlCommand
    Private strFolio As String
    Private intFolio As Integer
    Private intFolioCheque As Integer

    Private strTipoMov As String
    Private intTipMov As Integer

    Private intAut As Integer

    ''' <summary>
    ''' intMaxOpc equals the upper bound of ctrlMenu, which holds seven MenuItem slots; For i = 0 To
    ''' intMaxOpc visits all seven, while For i = 1 To intMaxOpc visits six and skips slot 0.
    ''' </summary>
    Private intMaxOpc As Integer = 6
    ''' <summary>
    ''' If this bound and intMaxOpc stop matching, a loop bounded by intMaxOpc either misses slots
    ''' or runs past index 6 and throws IndexOutOfRangeException.
    ''' </summary>
    Private ctrlMenu(6) As MenuItem
    Private decIni As Decimal
    Private decEnt As Decimal

    Private decSal As Decimal
    Private decCanInvFisicoInicial As Decimal

    Private decExi As Decimal

    Private decDsc As Decimal

    Private decDescuento As Decimal
    Private decFletes As Decimal
    Private decTcaAnt As Decimal

    Private intSel As Integer
    Private intKont As Integer, intClaveSel As Integer
    Private intDias As Integer

    Private intCnx As Integer, intK As Integer
    Private strFiltro As String, strFilTip As String, strFilAlm As String, strFilIns As String

    Private strVecSel As String

    Private strCc As String, strSta As String

    Private strMesOpeAnt As String

    Private strLblInsAnt As String

    Private strNumPed As String, strFecPed As String, strAduPed As String, strTabIvaAnt As String
    Private strPedAnt As String, strAduAnt As String
    Private strRfc As String
    ''' <summary>
    ''' datFeiAnt starts as Date.MinValue, midnight on 1/1/0001, so comparing against that value
    ''' shows whether a date was ever stored.
    ''' </summary>
    Private datFeiAnt As Date

    Private bolExisteTipPol As Boolean

    Private bolDes As Boolean

    Private bolExisteUpc As Boolean

    Private bolPos As Boolean
    Private bolStaErr As Boolean
    Private bolRep As Boolean

    ''' <summary>
    ''' datVen also starts at Date.MinValue until assigned.
    ''' </summary>
    Private datVen As Date
    ''' <summary>
    ''' These Decimal fields start at zero and persist for the life of the form, so a total built by
    ''' adding into one keeps growing across operations unless it is set back to zero first.
    ''' </summary>
    Private decVa15 As Decimal, decVa10 As Decimal, decVa0 As Decimal, decVaEx As Decimal
    Private decIva15 As Decimal, decIva10 As Decimal, decIva0 As Decimal, decIvaEx As Decimal
    Private decIvaNa15 As Decimal, decIvaNa10 As Decimal, decIvaNa0 As Decimal, decIvaNaEx As Decimal
    Private decIvaDevDsc As Decimal, decVaTot As Decimal
    Private decIvaTot As Decimal, decIvaNaTot As Decimal

    Private decTotDoc As Decimal, decTot As Decimal
    Private decDed As Decimal, decIvaRet As Decimal, decIvaTra As Decimal, decOtrDed As Decimal, decDscPro As Decimal
    Private decSubFac As Decimal, decPorDsc As Decimal, decOtrRet As Decimal

    Private decVaIm15 As Decimal, decVaIm10 As Decimal, decVaIm0 As Decimal, decVaImEx As Decimal
    Private decIvaIm15 As Decimal, decIvaIm10 As Decimal, decIvaIm0 As Decimal, decIvaImEx As Decimal
    Private decIvaNaIm15 As Decimal, decIvaNaIm10 As Decimal, decIvaNaIm0 As Decimal, decIvaNaImEx As Decimal
    Private decVaImTot As Decimal
    Private decIvaImTot As Decimal, decIvaNaImTot As Decimal

    Private decVa15x As Decimal, decVa10x As Decimal, decIva15x As Decimal, decIva10x As Decimal
    Private decVa0x As Decimal, decVaExx As Decimal, decVaTotx As Decimal, decIvaTotx As Decimal

    Private decCtoDls As Decimal

    Private decTotFac As Decimal

    Private decSubx As Decimal, decIvax As Decimal

    Private strDiot As String

    Private strTipTer As String

    Private strIvaZon As String

    Private strUco As String

    Private strFilSta As String

    Private strCtaCntCom As String, strCtaCntVta As String
    Private strNomCtaCntCom As String, strNomCtaCntVta As String

    ''' <summary>
    ''' decSubDot(4) and decIvaDot(4) hold five Decimals each at indexes 0 to 4, and decSel(100)
    ''' holds 101 at indexes 0 to 100. All start at zero, and an index past the bound throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private decSubDot(4) As Decimal, decIvaDot(4) As Decimal, decSel(100) As Decimal
    Private decSub As Decimal

    Private decTotRetIsr As Decimal, decTotRetIva As Decimal

    Private decSubTotRecRes As Decimal, decRecRes As Decimal

    Private strVac As String

    Private strAnoCve As String, strAnoPre As String
    Private strFue As String, strFilNum As String
    Private strNalExt As String

    Private strStaUuid As String
    Private strUuidX As String, strRfcX As String

    Private strVec As String, strCsv As String

    Private datFecPre As Date

    Private strTem As String
    ''' <summary>
    ''' opfExplorador, stmRuta and proProc are only declared, so each is Nothing until assigned;
    ''' OpenFileDialog, Stream and Process all implement IDisposable and hold resources until they
    ''' are disposed.
    ''' </summary>
    Private opfExplorador As OpenFileDialog
    Private stmRuta As System.IO.Stream
    Private proProc As Process
    Private strDelim As String, strFolAr As String, strFecAr As String, strPrvAr As String
    Private strCliAr As String
    Private strInsAr As String, strPedAr As String, strFuente As String, strDestino As String, strUuidAr As String
    Private decCanAr As Decimal, decUniAr As Decimal, decFac As Decimal
    Private datFecAr As Date
    ''' <summary>
    ''' scKont is Nothing until assigned, and a ReadOnlyCollection offers no members to add or
    ''' remove items.
    ''' </summary>
    Private scKont As ReadOnlyCollection(Of String)

    Private strDirUti As String
    Private strPathDocs As String
    Private strIncFolio As String, strFolioCnt As String
    Private strcnnBDSvrCorpCxp As String
    Private strcnnBDSvrCorpOpe As String

    Private strNumPrvCorp As String, strNomPrvCorp As String

    Private strRep As String

    Private strNum As String, strDocFac As String
    Private intFolioCnt As Integer

    Private intCon As Integer, intTip2 As Integer
    ''' <summary>
    ''' proLoc is a second Process reference, independent of proProc and also Nothing at first.
    ''' </summary>
    Private proLoc As Process
    Private strNumFac As String
    Private strNumPrv As String, strAlmRem As String
    Private strcnnBDOpe As String
    Private strBDOpe As String, strSvrSql As String

    ''' <summary>
    ''' One Private statement declares all these String fields, continuing onto the following lines
    ''' after each comma, and each field starts as Nothing.
    ''' </summary>
    Private strFeCadOri As String,
    strSelDig As String, strFeDig As String, strFeFec As String, strFeSer As String, strFeSta As String,
    strFecCert As String, strQrc As String,
    strPrv As String, strAdu As String, strHoj As String, strOrd As String, strAge As String,
    strFecImp As String, strAlo As String, strAld As String, strFePed As String,
    strFeFei As String, strFeNumcer As String, strFeNumApr As String, strFeAnoApr As String,
    strTipFac As String,
    strCadOriCerSat As String, strSelloSat As String, strCertSat As String,
    strRegFis As String, strForPag As String, strMetPag As String, strCtaPag As String, strNumSuc As String,
    strStaRem As String, strStaPagRem As String, strFacPagRem As String, strPagRem As String
    ''' <summary>
    ''' Like datFeiAnt, every Date in this statement starts at Date.MinValue.
    ''' </summary>
    Private datFec As Date, datFecImp As Date, datFecCad As Date, datFecPed As Date, datFei As Date, datFeImp As Date,
        datFecCanc As Date, datFecPagRem As Date
    Private decIes As Decimal, decFeImp As Decimal, decSubTot As Decimal, decRetIsr As Decimal, decRetIva As Decimal,
        decCms As Decimal, decTotIeps As Decimal, decIeps As Decimal, decIvaIeps As Decimal
    Private strFecg As String, strFeig As String, strfecCancg As String, strFecPagRemg As String

    Private strCveIns As String, strDesIns As String,
        strTip2 As String
    Private strNumOrd As String

    ''' <summary>
    ''' vecTip is declared without bounds, so it is Nothing with no elements, and indexing it before
    ''' ReDim or an assignment throws NullReferenceException.
    ''' </summary>
    Private vecTip() As Decimal

    Private bolInter As Boolean, bolSsl As Boolean

    Private bolErrCnx As Boolean

    Private bolExisteAge As Boolean

    Private bolSonRem As Boolean
    Private bolScan As Boolean

    Private strPath1 As String

    Private strEmail1 As String, strEmaGrl As String, strEmaZon As String, strEmailX As String
    Private strEmail2 As String, strAsunto As String, strFec As String, strMensaje As String

    Private strRemisiones As String, strMsgId As String

    Private intSsl As Integer, intSta As Integer, intOcRem As Integer


    Private intPos As Integer

    Private decP As Decimal, decI As Decimal, decUniT As Decimal, decD As Decimal
    Private decFem As Decimal
    ''' <summary>
    ''' _ultimoUuidProcesado starts as Nothing and, being a field, keeps the last stored value
    ''' across calls for the life of the form.
    ''' </summary>
    Private _ultimoUuidProcesado As String

    ''' <summary>
    ''' claRegSeg is declared but not created, so it is Nothing until something assigns it.
    ''' </summary>
    Private claRegSeg As claseRegistraSeguridad

    Private bolCve As Boolean
    Private bolNom As Boolean
    Private bolHdr As Boolean

End Class
