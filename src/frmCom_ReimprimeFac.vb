' Declares the controls and form-level state of a Windows Forms window. The controls are display
' labels, two DataGrid controls with their table styles and column objects, context menus, a name
' text box and a pair of date pickers. A large block of private fields follows, mostly a SQL
' command string paired with a SqlDataReader for each lookup, along with flags, counters, decimal
' amounts, dates and file handles. Every field lives as long as the form instance, so a value set
' by one method of the class stays visible to every other method of the class.
Imports CrystalDecisions.CrystalReports.Engine

Imports ToolBar
Imports System.Data.SqlClient
Imports System.IO
Imports System.Management


Partial Public Class frmCom_ReimprimeFac
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Holds non-visual components such as the tooltip and image list; Windows Forms designer code
    ''' adds them here so they are disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' An ErrorProvider shows an icon beside a control once SetError is given non-empty text, and
    ''' passing an empty string clears that icon.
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
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblAlm As System.Windows.Forms.Label
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents radD As System.Windows.Forms.RadioButton
    Friend WithEvents radP As System.Windows.Forms.RadioButton
    Friend WithEvents lblPrv As System.Windows.Forms.Label
    Friend WithEvents fraMon As System.Windows.Forms.GroupBox
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Friend WithEvents lblSub As System.Windows.Forms.Label
    Friend WithEvents cmnuAlm As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConAlm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltAlm As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuIva As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIva As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltIva As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuPrv As System.Windows.Forms.ContextMenu
    Friend WithEvents mncPrv As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltPrv As System.Windows.Forms.MenuItem
    Friend WithEvents lblDom As System.Windows.Forms.Label
    Friend WithEvents lblCiu As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' A DataGrid applies a DataGridTableStyle only when the style's MappingName matches the name
    ''' of the bound table; otherwise it generates default columns.
    ''' </summary>
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' DataGridTextBoxColumnNoActiveCell resolves to AlviLio because this class sits inside
    ''' Namespace AlviLio, which is why Ieps further down needs no prefix.
    ''' </summary>
    Friend WithEvents Insumo As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cantidad As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unidad As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitario As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Extension As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmnuIns As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIns As System.Windows.Forms.MenuItem
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents TablaIva As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents cmnuCom As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConCom As System.Windows.Forms.MenuItem
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Despite the txt, cmb and dtp prefixes, these fields are Label controls, so the user cannot
    ''' edit the values they show. Among the declared controls, only txtNombre, the two
    ''' DateTimePicker fields, chkIva and the radio buttons are input types.
    ''' </summary>
    Friend WithEvents txtAlm As System.Windows.Forms.Label
    Friend WithEvents txtFac As System.Windows.Forms.Label
    Friend WithEvents txtPrv As System.Windows.Forms.Label
    Friend WithEvents txtTabIva As System.Windows.Forms.Label
    Friend WithEvents txtTca As System.Windows.Forms.Label
    Friend WithEvents cmbTip As System.Windows.Forms.Label
    Friend WithEvents txtPed As System.Windows.Forms.Label
    Friend WithEvents txtAdu As System.Windows.Forms.Label
    Friend WithEvents dtpFec As System.Windows.Forms.Label
    Friend WithEvents dtpFei As System.Windows.Forms.Label
    Friend WithEvents txtIva As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdDoc As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' A DateTimePicker's Value carries a time of day as well as the date.
    ''' </summary>
    Friend WithEvents dtpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Fecha As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Factura As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Numero As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombreProveedor As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Subtotal As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Iva As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Total As AlviLio.DataGridTextBoxColumnNoActiveCell
#End Region


#Region ""

    ''' <summary>
    ''' Class-level Dim makes every field in this region Private to the class. Each field keeps its
    ''' value between method calls and starts as Nothing, False, 0 or the default Date.
    ''' </summary>
    Dim strFec As String
    Dim strSum As String
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until it is closed. Unless multiple active result
    ''' sets are enabled, a second reader cannot be opened on the same connection while one of these
    ''' readers is still open.
    ''' </summary>
    Dim darIns As SqlDataReader
    Dim strIns As String
    Dim darFol As SqlDataReader
    Dim strCdx As String
    Dim darCdx As SqlDataReader
    Dim strEti As String
    Dim darEti As SqlDataReader
    Dim strTipX As String
    Dim darTip As SqlDataReader
    Dim strCdxIns As String
    Dim darCdxIns As SqlDataReader
    Dim darAlm As SqlDataReader
    Dim strAlm As String
    Dim strDoc As String
    Dim darDoc As SqlDataReader
    Dim darCompras As SqlDataReader
    Dim strCompras As String
    Dim darCiudades As SqlDataReader
    Dim strCiudades As String
    Dim strAud As String
    Dim darAud As SqlDataReader
    Dim strDatos As String
    Dim darIva As SqlDataReader
    Dim strIva As String
    Dim darPorIva As SqlDataReader
    Dim strPorIva As String
    Dim strProveedores As String
    Dim darProveedores As SqlDataReader
    Dim darSel As SqlDataReader
    Dim strSel As String
    Dim darGpo As SqlDataReader
    Dim strGpo As String
    ''' <summary>
    ''' In VB a single As clause applies to every name listed before it, so all six flags are
    ''' Boolean and start as False.
    ''' </summary>
    Dim bolExisteDoc, bolNuevoCdx, bolError, bolExisteAlm, bolExisteIva, bolExistePrv As Boolean
    Dim bolExisteIns, bolExisteCiu, bLoad, bolErrCnx As Boolean
    Dim intMensaje, intFol2 As Integer
    ''' <summary>
    ''' Because this field is declared As Object, member calls on it are late bound and resolved at
    ''' run time.
    ''' </summary>
    Dim Respuesta As Object
    Dim intI, intReg, intDoc As Integer
    Dim strGrupo, strTemporal As String
    Dim strCiu As String
    Dim strTip As String
    Dim strMon As String
    Dim strClave As String
    Dim strClaveIns As String
    ''' <summary>
    ''' Decimal keeps exact base-10 amounts, so 0.1 plus 0.2 equals exactly 0.3, which Double does
    ''' not guarantee. Because these are fields, a total such as decTotSub keeps accumulating across
    ''' calls unless it is set back to 0 before a new run.
    ''' </summary>
    Dim decIva, decPiv, decTca, decCan, decUni, decExt, decTotSub As Decimal
    Dim decTotIva, decTotTot, decCto, decTotIeps, decHoj As Decimal
    ''' <summary>
    ''' The As clauses split this list: strTabIva and strTiv are String, while intHoj is Integer.
    ''' </summary>
    Dim strTabIva, strTiv As String, intHoj As Integer
    ''' <summary>
    ''' decPorIva, decTem, decSub and DecTipCam share the first As Decimal, and decTotal is declared
    ''' Decimal separately.
    ''' </summary>
    Dim decPorIva, decTem, decSub, DecTipCam As Decimal, decTotal As Decimal
    Dim dr1, dr2 As DataRow
    Dim strFilNombre, strFilTipo, strFilFecha, strFilFac, strFiltro As String
    Dim strFecha1, strFecha2, strFechaIni, strFechaFin As String
    Dim strEdo As String, strVec As String
    ''' <summary>
    ''' Until they are assigned, both Date fields hold Date.MinValue and not an empty value, so
    ''' comparing them against real dates never produces Nothing.
    ''' </summary>
    Dim datFecha1, datFecha2 As Date
    Dim decTotRetIsr, decTotRetIva, decSubTotRecRes, decRecRes As Decimal
    Dim intAut As Integer
    Dim intJ As Integer
    Dim intSel As Integer
    Dim strEmp1 As String
    Dim strCom1 As String
    Dim strFac1 As String
    Dim strFec1 As String
    Dim strIns1 As String
    Dim strDes1 As String
    Dim strFol1 As String
    ''' <summary>
    ''' strFol2, strFol, strLinea and strPF are String, like the six names before them.
    ''' </summary>
    Dim strEmp2, strCom2, strFac2, strFec2, strIns2, strDes2 As String, strFol2 As String, strFol, strLinea, strPF As String
    ''' <summary>
    ''' strDirTxt is String, while intFol, intCan and intLin share the trailing As Integer.
    ''' </summary>
    Dim strDirTxt As String, intFol, intCan, intLin As Integer
    ''' <summary>
    ''' Closing a BinaryReader also closes the stream it wraps, so when br is built over fs, closing
    ''' br releases the file as well.
    ''' </summary>
    Dim fs As FileStream, br As BinaryReader
    Dim strcnnBDSvrCorpCxp As String
    Dim strcnnBDSvrCorpOpe As String, strNumPrvCorp, strNomPrvCorp As String
    Dim strRep, strNum, strCveIns, strTip2, strNumFac, strNumPrv, strRfc As String
    Dim strClaveCxp, strFechaG, strFechaG2, strDescripcion, strFecCad1, strFecCad2 As String
    Dim strUpc, strUpc1, strUpc2 As String
    Dim decLimCre, decFem As Decimal
    ''' <summary>
    ''' All three counters are Integer and start at 0.
    ''' </summary>
    Dim intDias, intCon, intTip2 As Integer
    Dim datVen, datFecFac As Date

#End Region

End Class
