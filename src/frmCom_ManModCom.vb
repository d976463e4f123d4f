Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Imports System.IO

Imports System.Drawing.Printing
Imports dllMensajeria

Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds designer-created components that need disposal along with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region "declaracion de objetos de captura"

    ''' <summary>
    ''' WithEvents is required for any Handles clause that names this field. Assigning a new object
    ''' to a WithEvents field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtIns As System.Windows.Forms.TextBox
    Friend WithEvents txtTipIns As System.Windows.Forms.TextBox
    Friend WithEvents lblIns As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblUni As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtAlm As System.Windows.Forms.TextBox
    Friend WithEvents lblAlm As System.Windows.Forms.Label
    Friend WithEvents cmbTip As System.Windows.Forms.ComboBox
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents radD As System.Windows.Forms.RadioButton
    Friend WithEvents radP As System.Windows.Forms.RadioButton
    Friend WithEvents lblPrv As System.Windows.Forms.Label
    Friend WithEvents dtpFei As System.Windows.Forms.DateTimePicker
    Friend WithEvents fraMon As System.Windows.Forms.GroupBox
    Friend WithEvents txtCan As System.Windows.Forms.TextBox
    Friend WithEvents txtUni As System.Windows.Forms.TextBox
    Friend WithEvents txtIva As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This is a ContextMenu, which attaches through a control's ContextMenu property. The
    ''' ContextMenuStrip declared further down attaches through the separate ContextMenuStrip
    ''' property.
    ''' </summary>
    Friend WithEvents cmnuAlm As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConAlm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltAlm As System.Windows.Forms.MenuItem
    Friend WithEvents btnGrabar As System.Windows.Forms.Button
    Friend WithEvents txtTabIva As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents cmnuIva As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIva As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltIva As System.Windows.Forms.MenuItem
    Friend WithEvents txtFac As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtPrv As ControlTextBoxEntero.clase_TextBoxEntero
    Friend WithEvents cmnuPrv As System.Windows.Forms.ContextMenu
    Friend WithEvents mncPrv As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltPrv As System.Windows.Forms.MenuItem
    Friend WithEvents txtPed As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtAdu As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents lblDom As System.Windows.Forms.Label
    Friend WithEvents lblCiu As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' In a DataGrid, a DataGridTableStyle only applies when its MappingName matches the name of
    ''' the bound table. The columns of that style only apply when their MappingName matches a
    ''' column name in that table.
    ''' </summary>
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents cmnuIns As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIns As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltIns As System.Windows.Forms.MenuItem
    Friend WithEvents btnLimpiar As System.Windows.Forms.Button
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents cmnuCom As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConCom As System.Windows.Forms.MenuItem
    Friend WithEvents lblImporteTexto As System.Windows.Forms.Label
    Friend WithEvents lblMsgBD As System.Windows.Forms.Label

    Friend WithEvents Cuenta As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Descripcion As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Concepto As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Debe As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Haber As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents grdCdx2 As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' The MappingName of this table style must equal the name of the table bound to its grid, or
    ''' the grid falls back to default columns.
    ''' </summary>
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' The MappingName of this table style must equal the name of the table bound to its grid, or
    ''' the grid falls back to default columns.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Insumo As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Desc As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Can As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unid As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unit As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ext As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Iva As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblReg2 As System.Windows.Forms.Label
    Friend WithEvents lblHaber As System.Windows.Forms.Label
    Friend WithEvents lblDebe As System.Windows.Forms.Label
    Friend WithEvents fraPoliza As System.Windows.Forms.GroupBox
    Friend WithEvents fraPoliza2 As System.Windows.Forms.GroupBox
    Friend WithEvents fraPedimento As System.Windows.Forms.GroupBox
    Friend WithEvents fraTabIva As System.Windows.Forms.GroupBox
    Friend WithEvents fraTipo As System.Windows.Forms.GroupBox
    Friend WithEvents fraIva As System.Windows.Forms.GroupBox
    Friend WithEvents fraTipCam As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Text converted implicitly to Decimal throws InvalidCastException when the text is empty or
    ''' not numeric. A rate read as 0 gives 0 for any amount multiplied by it.
    ''' </summary>
    Friend WithEvents txtTca As System.Windows.Forms.TextBox
    Friend WithEvents mnuConFacDet As System.Windows.Forms.MenuItem
    Friend WithEvents mnuConFacRes As System.Windows.Forms.MenuItem
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents lblPol As System.Windows.Forms.Label
    Friend WithEvents fra1 As System.Windows.Forms.GroupBox
    Friend WithEvents fra2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblExiTit As System.Windows.Forms.Label
    Friend WithEvents lblExi As System.Windows.Forms.Label
    Friend WithEvents fraDesc As System.Windows.Forms.GroupBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtDescuento As System.Windows.Forms.TextBox
    Friend WithEvents fraDls As System.Windows.Forms.GroupBox
    Friend WithEvents lblDls As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtDsc As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDls As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblZn As System.Windows.Forms.Label
    Friend WithEvents lblZon As System.Windows.Forms.Label
    Friend WithEvents lblDescZon As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuConAgr As System.Windows.Forms.MenuItem
    Friend WithEvents lblMsgBDCxp As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip


    Friend WithEvents txtDes As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents btnDes As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUuid As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is a ContextMenuStrip, which attaches through the ContextMenuStrip property, not
    ''' through the ContextMenu property used by the older menus above.
    ''' </summary>
    Friend WithEvents cmsConsFolFis As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarFolioFiscalUUIDCFDIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents radE As System.Windows.Forms.RadioButton
    Friend WithEvents lblTotalTit As System.Windows.Forms.Label
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Friend WithEvents LblIvaTit As System.Windows.Forms.Label
    Friend WithEvents SubTotal As System.Windows.Forms.Label
    Friend WithEvents lblSub As System.Windows.Forms.Label
    Friend WithEvents lblRetIvaTit As System.Windows.Forms.Label
    Friend WithEvents lblRetIsrTit As System.Windows.Forms.Label
    Friend WithEvents lblMon As System.Windows.Forms.Label
    Friend WithEvents lblPorIva As System.Windows.Forms.Label
    Friend WithEvents fraTipFac As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cmbTipoFac As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ResumenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ConceptoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FacturasToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents panCnt As System.Windows.Forms.Panel
    Friend WithEvents lblBDCnt As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PanCxp As System.Windows.Forms.Panel
    Friend WithEvents lblBDCxp As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
#End Region
    ''' <summary>
    ''' With Option Strict Off, assigning this text to a Decimal converts implicitly. Empty or
    ''' non-numeric text throws InvalidCastException when the code runs.
    ''' </summary>
    Friend WithEvents txtIeps As System.Windows.Forms.TextBox
    Friend WithEvents lblIepsTit As System.Windows.Forms.Label
    ''' <summary>
    ''' Text converted implicitly to a number throws InvalidCastException when the text is empty or
    ''' not numeric.
    ''' </summary>
    Friend WithEvents txtRetIsr As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Text converted implicitly to a number throws InvalidCastException when the text is empty or
    ''' not numeric.
    ''' </summary>
    Friend WithEvents txtRetIva As System.Windows.Forms.TextBox
    Friend WithEvents chkCre As System.Windows.Forms.CheckBox

#Region "Otra declaracion de variables"
    '''''''''''''''''''''''''''''''''''''
    '   conexiones de bases de datos     ''

    'Conexion de la base de operaciones

    'Conexion de la base de datos del catalogo de insumos
    'Conexion de la base de datos del catalogo de procetaj del iva

    'Conexion de las bases de datos de contabilidad

    'Conexion de la base de datos del catalogo de tipos


    'Conexion de la base de datos del catalogo de tipos

    '    declaracion de variables 

    '    declaraciones para la base de datos de Contabilidad
    ''' <summary>
    ''' An SqlDataReader keeps its connection busy until it is closed. Unless MARS is enabled in the
    ''' connection string, another command on that same connection throws InvalidOperationException
    ''' while the reader is open. This applies to every reader field in this class.
    ''' </summary>
    Private darCnt As SqlDataReader
    Private strCnt As String

    '    declaraciones para la base de datos de Almacen
    Private darAlm As SqlDataReader
    Private strAlmt As String

    '    declaraciones para la base de datos de Facturas
    Private strCxp As String

    '    declaraciones para la base de datos de Insumos
    Private darIns As SqlDataReader
    Private strIns As String

    '    declaraciones para la base de datos de Triangulos
    Private strTri As String
    Private darTri As SqlDataReader

    '    declaraciones para la base de datos de Insumos para 
    Private darIns2 As SqlDataReader
    Private strIns2 As String

    '    declaraciones para la base de datos de Movimientos
    Private darMov As SqlDataReader
    Private strMov As String

    '    declaraciones para la base de datos de Iniciales
    Private darIni As SqlDataReader
    Private strIni As String

    '    declaraciones para la base de datos de conceptos documentos
    Private strCdx As String
    Private darCdx As SqlDataReader

    '    declaraciones para la base de datos de Compras
    Private strCdx2 As String
    Private darCdx2 As SqlDataReader

    '    declaraciones para la base de datos de Partes
    Private strCdx3 As String
    Private darCdx3 As SqlDataReader

    Private darZon As SqlDataReader

    Private strZon As String

    Private strCdxIns As String

    Private darCdxIns As SqlDataReader

    Private strAlm As String

    Private darDoc As SqlDataReader
    Private strDoc As String

    Private strTipX As String
    Private darTip As SqlDataReader

    Private darPag As SqlDataReader
    Private strPag As String

    Private darDot As SqlDataReader
    Private strDot As String


    Private darCompras As SqlDataReader
    Private strCompras As String

    Private darCiudades As SqlDataReader
    Private strCiudades As String

    Private strDatos As String


    Private darIva As SqlDataReader
    Private strIva As String
    'Declaraciones para la tabla de Porcentaje del IVA
    Private darPorIva As SqlDataReader
    Private strPorIva As String

    'Declaraciones para la tabla de proveedores
    Private darProveedores As SqlDataReader
    Private strProveedores As String

    'variables para abrir la tabla de insumos seleccionados
    Private darSel As SqlDataReader
    Private strSel As String

    Private darGpo As SqlDataReader
    Private strGpo As String


    'Para dar de alta una cuenta de balance
    Private darCuenta As SqlDataReader
    Private strCuenta As String

    'Para traer los tipos de polizasa
    Private darTipPol As SqlDataReader
    Private strTipPol As String

    'para traer los datos de la poliza
    Private darPol As SqlDataReader
    Private strPol As String

    'Para saber si existe nuevo nivel inferior
    Private darNivInf As SqlDataReader
    Private strNivInf As String

    'Para cargar el folio de las facturas
    Private strFolio As String
    ''' <summary>
    ''' Integer overflow is checked by default in VB.NET. A folio that passes 2,147,483,647 throws
    ''' OverflowException instead of wrapping to a negative number.
    ''' </summary>
    Private intFolio As Integer 'Para el folio del numero del documento
    ''' <summary>
    ''' Integer overflow is checked by default, as it is for intFolio above.
    ''' </summary>
    Private intFolioCheque As Integer 'Para el folio de los cheques

    'Para saber si ya existe un documento
    Private bolExisteDoc As Boolean
    Private bolNuevoCdx As Boolean
    Private bolPag As Boolean
    Private bolPagos As Boolean
    Private bolCalcIva As Boolean
    Private bolErrorPol As Boolean 'variable para saber si hubo un error al grabar la poliza contable
    Private bolError As Boolean
    Private bolExisteAlm As Boolean 'para saber si existe el almacen
    Private bolExisteIva As Boolean
    Private bolExistePrv As Boolean 'para saber si existe el proveedor
    Private bolExisteIns As Boolean
    Private bolExisteCiu As Boolean
    Private bolPol As Boolean
    Private intMensaje As Integer
    ''' <summary>
    ''' Declared As Object under Option Strict Off, so assigning it to a typed variable converts at
    ''' run time. A value that cannot be converted fails with an exception when the code runs, not
    ''' when it compiles.
    ''' </summary>
    Private Respuesta As Object
    ''' <summary>
    ''' In VB.NET one As clause covers every name before it, so all four of these are Integer, not
    ''' only the last one as in VB6. The same rule applies to every comma list in this class.
    ''' </summary>
    Private intI, intReg, intDoc, intKont As Integer
    Private strGrupo As String
    ''' <summary>
    ''' Both strTemporal and strCiu are String.
    ''' </summary>
    Private strTemporal, strCiu As String
    Private strTip As String
    Private strMon As String
    Private strClave As String
    Private strClaveIns As String
    Private staCnxCxp As String
    Private strCc As String
    ''' <summary>
    ''' All three are Decimal. Decimal stores base-10 values exactly, so amounts such as 0.1 add
    ''' without binary rounding error. Each one starts at 0 until it is assigned.
    ''' </summary>
    Private decIva, decPiv, decTca As Decimal
    ''' <summary>
    ''' All six are Decimal and start at 0. A zero left here from an earlier calculation and one
    ''' that was never set cannot be told apart.
    ''' </summary>
    Private decCan, decUni, decExt, decTotSub, decTotIva, decTotTot As Decimal
    Private decCto As Decimal
    Private strTabIva As String
    Private strTiv As String
    Private strFechaG As String
    Private strFechaG2 As String
    Private strMesOpe As String
    Private decPorIva As Decimal
    Private decTem As Decimal
    Private decIvaIns As Decimal
    Private decPan As Decimal
    Private decFco As Decimal    'valor para la fraccion de Ieps

     
    '    Declaracion de variables para saber los tipos de cat_cmctb
    '    declaraciones para el detalle de la poliza 
    Private dr1, dr2, dr3, dr4, dr5, dr6 As DataRow
    ''' <summary>
    ''' Every name in this list is String. Each starts as Nothing, not as an empty string. The &amp;
    ''' operator treats Nothing as empty, but calling .Length or .Trim on it throws
    ''' NullReferenceException.
    ''' </summary>
    Private strCtaAlm, strCtaIva, strCtaPrv, strCtaPrv2, strCtaPrv3, strNomAlm, strNomIva, strNomPrv, strNomPrv2, strNomPrv3 As String  'cuenta y nombre del almacen, proveedor e Iva
    Private strPrm As String 'cuenta para buscar partida de Gastos
    Private strNalExt As String  'para insertar la cuenta de prv. nacional, extranjera o global de conceptos 
    ''' <summary>
    ''' Both are String and start as Nothing.
    ''' </summary>
    Private strCta, strNom As String
    ''' <summary>
    ''' Both are String and start as Nothing.
    ''' </summary>
    Private strRef, strCon As String
    ''' <summary>
    ''' All seven are Decimal, and each starts at 0 until it is assigned.
    ''' </summary>
    Private decDeb, decHab, decDebe, decHaber, decDif, decSur, decSub As Decimal
    Private strNomCta As String
    Private strCtaM123 As String
    Private strCtaContab As String
    Private strDesc As String
    Private strDescX As String
    Private strCtaContabAnt As String
    Private strCtaContabX As String

    Private staCnx As String
    Private strClavePol As String
    Private strFue As String
    Private bolExisteNivInf As Boolean  'para saber si existe un nuevo nivel inferior
    Private bolExisteCnt As Boolean  'para saber si existe la cuenta nueva en contabilidad 
    Private bolExisteRegistro As Boolean  'para saber si existe la poliza y el tipo de poliza
    Private bolExisteZon As Boolean
    Private bolExisteGpo As Boolean  ' Para saber si exsiste el grupo  
    Private bolExisteTipPol As Boolean

    'Hacer que cargue todos los xml en la base de datos local
    Private strPathCfdCom As String  ' path de los xmls de compra 
    Private strPathCfdVta As String   'path de los xmls de venta
    Private strPathCfd As String  ' path para traer los xml y cargarlos en la base de datos
    Private strPF As String  ' para obtener de que unidad fue seleccionada
    Private strDir As String  'para almacenar el nombre y ruta del archivo xml
    Private strTxt As String 'establece la ruta del archivo txt que almacena los nombres de los archivos xml
    Private strLinea As String 'linea de texto que se obtiene del archivo txt 
    Private strArch As String 'Archivo xml que se va abrir una unica vez
    Private strFolX As String 'Folio que se quiere dar de alta 
    Private strArchX As String 'Archivo de la factura que se requiere buscar 
    Private strFile As String

    Private intAut As Integer ' Auxiliar para determinar el aumento
    Private intJ As Integer ' Auxiliar para el ciclo
    Private intClaveSel As Integer  'Para determinar la clave seleccionada

    Private intSel As Integer
    ''' <summary>
    ''' Each name has its own As clause here, so all four are Integer and start at 0.
    ''' </summary>
    Private intDias As Integer, intMes As Integer, intAno As Integer, UltDia As Integer
    ''' <summary>
    ''' All four are Decimal and start at 0.
    ''' </summary>
    Private decIni, decEnt, decSal, decCanInvFisicoInicial As Decimal
    ''' <summary>
    ''' All four are Decimal and start at 0.
    ''' </summary>
    Private decExi, decDsc, decDescuento, decFletes As Decimal
    Private decLimCre As Decimal
    Private strFiltro As String 'aqui asignamos a la cadena de filtrado una filtro
    Private strFilTip As String 'aqui asignamos a la cadena de filtrado una filtro
    Private strFilAlm As String 'aqui asignamos a la cadena de filtrado una filtro
    Private strFilIns As String 'aqui asignamos a la cadena de filtrado una filtro
    Private strCta2 As String 'para sacar la cuenta contable de los insumos
    Private strDesCta2 As String 'para la descripcion de la cuenta contable
    ''' <summary>
    ''' All three are String and start as Nothing.
    ''' </summary>
    Private strDes, strUni, strEdo As String
    Private strVecSel As String ' Cadena para almacenar los ID de los conceptos seleccionado
    Private strClaveSel As String ' Cadena para almacenar las claves
    Private strClaveCxp As String ' Cadena para almacenar las claves
    Private strDescripcion As String
    Private strDescPol As String
    ''' <summary>
    ''' A DateTime is a value type, so it is never Nothing. Until it is assigned it holds
    ''' DateTime.MinValue.
    ''' </summary>
    Private datVen As DateTime  'para almacenar la fecha de vencimiento
    ''' <summary>
    ''' All six are Boolean and start as False.
    ''' </summary>
    Private bolDes As Boolean
    Private bolRad As Boolean
    Private bolFolFis As Boolean
    Private bolAsig As Boolean
    Private bolUuid As Boolean
    'Variables para saber lo que se abono de Isr
    Private decVa15, decVa10, decVa0, decVaEx As Decimal
    ''' <summary>
    ''' All four are Decimal and start at 0.
    ''' </summary>
    Private decIva15, decIva10, decIva0, decIvaEx As Decimal
    Private decIvaNa15, decIvaNa10, decIvaNa0, decIvaNaEx As Decimal
    Private decIvaDevDsc As Decimal
    Private decVaTot, decIvaTot, decIvaNaTot As Decimal
    ''' <summary>
    ''' All eight are Decimal and start at 0. Totals built up with += keep their old value unless
    ''' they are reset to 0 before each new calculation.
    ''' </summary>
    Private decTotDoc, decTot, decDed, decIvaRet, decIsrRet, decIvaTra, decOtrDed, decOtrRet As Decimal

    ''' <summary>
    ''' All four are Decimal and start at 0.
    ''' </summary>
    Private decVaIm15, decVaIm10, decVaIm0, decVaImEx As Decimal
    Private decIvaIm15, decIvaIm10, decIvaIm0, decIvaImEx As Decimal
    Private decIvaNaIm15, decIvaNaIm10, decIvaNaIm0, decIvaNaImEx As Decimal
    Private decVaImTot, decIvaImTot, decIvaNaImTot As Decimal

    ''' <summary>
    ''' All ten are Decimal and start at 0.
    ''' </summary>
    Private decVa15x, decVa10x, decIva15x, decIva10x, decVa0x, decVaExx, decVaTotx, decIvaTotx, decSubx, decIvax As Decimal
    ''' <summary>
    ''' Both are String and start as Nothing.
    ''' </summary>
    Private strDiot, strTipTer As String
    Private strIvaZon As String 'Para saber si alguna zona paga iva 

    Private strUuid As String 'Almacena el Uuid
    Private strCvePol As String
    Private strUuidAnt As String 'Almacena el Uuid Anterior
    Private strRfc As String

    Private strStaUuid As String 'Para saber el estatus del comprobante filtrado por el Uuid 

    Private decTotFac As Decimal  'Para multiplicar el facturado contra el total de regreso

    '==========================' Declaracion de variables para el abono de las facturas ==================================
    Private decTotRetIsr As Decimal  'total de la retencion de ISR
    Private decTotRetIva As Decimal  'total de la retencion de IVA
    Private decSubTotRecRes As Decimal 'Subtotal de Recticaciones 
    Private decRecRes As Decimal 'recticaciones 
    Private strVec As String 'para sacar los registros seleccionados
    Private strCveIns As String 'para sacar el concepto de insumo  
    ''' <summary>
    ''' At class level Dim gives Private access, so this field is as private as the ones declared
    ''' with Private around it.
    ''' </summary>
    Dim strTip2 As String 'Define cuando es un tipo hijo o encabezado 
    Private strUco As String 'Para el filtrado de los comprobeates sin codigo de zona 
    Private intCon As Integer 'Para el filtrado de los comprobeates sin codigo de zona 
    ''' <summary>
    ''' intTip2 is an Integer and vecTip is a Decimal array, which stays Nothing until it is sized
    ''' with ReDim.
    ''' </summary>
    Private intTip2 As Integer

    Private decIeps As Decimal  'Para el restar o sumar El ieps
    Private decTotIeps As Decimal  'Para el trstal del ieps
    Private decFem As Decimal 'Para el llenado de la forma de registrar entrada

#End Region

End Class
