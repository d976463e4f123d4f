' Declares the state for a Windows Forms form: the designer-held controls plus a large set of
' data-access objects, flags, totals and text values kept as fields so that every method of the
' partial class can share them between calls. The constructor builds the controls, and Dispose
' releases the component container before the base form tears itself down. Data-access fields come
' in groups that share a suffix, each pairing a connection, adapter, command, reader, dataset,
' view and SQL text. All of this state is created when the form is constructed and lives as long
' as the form does.
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class frmCom_ManBorFac
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Calls MyBase.New first so the base Form is ready before InitializeComponent creates the
    ''' controls; any code that touches those controls must run after InitializeComponent.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The disposing flag is True only on an explicit Dispose call, so the component container is
    ''' released only then. Calling MyBase.Dispose last lets the base form finish its own teardown
    ''' after the child components are gone.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Holds the components that Dispose releases; it stays Nothing unless something assigns it,
    ''' which is why Dispose checks for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls through Handles clauses. Friend makes them
    ''' reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
#End Region

    Private claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' Each SqlConnection is created without a connection string, so one must be assigned before
    ''' Open. Keeping separate connections lets several data readers stay open at once, because a
    ''' single connection normally allows only one open reader.
    ''' </summary>
    Private cnnBDOpe As New SqlConnection
    Private cnnBDDot As New SqlConnection
    Private cnnBDCxp As New SqlConnection
    Private cnnBDCxpPag As New SqlConnection
    Private cnnBDCnt As New SqlConnection
    Private cnnBDOpePrv As New SqlConnection
    Private cnnBDOpeCom As New SqlConnection
    Private cnnBDOpeDoc As New SqlConnection
    Private cnnBDOpeCdx As New SqlConnection
    Private cnnBDOpeCdxIns As New SqlConnection
    Private cnnBDOpePorIva As New SqlConnection
    Private cnnBDOpeIva As New SqlConnection
    Private cnnBDOpeAlm As New SqlConnection
    Private cnnBDOpeCiu As New SqlConnection
    Private cnnBDOpeFec As New SqlConnection
    Private claImpTxt As New claseImporteAtexto
    ''' <summary>
    ''' The fields sharing the suffix Cnt, and each later suffix group, work together: the command
    ''' runs the text held in the string field, and the adapter fills the dataset that the view can
    ''' filter.
    ''' </summary>
    Private dapCnt As New SqlDataAdapter
    Private dasCnt As New DataSet
    ''' <summary>
    ''' Reader fields are declared without New because SqlDataReader has no public constructor. They
    ''' stay Nothing until ExecuteReader assigns them.
    ''' </summary>
    Private darCnt As SqlDataReader
    Private cmdCnt As New SqlCommand
    Private davCnt As New DataView
    Private strCnt As String
    Private dapOpe As New SqlDataAdapter
    Private dasOpe As New DataSet
    Private darOpe As SqlDataReader
    Private cmdOpe As New SqlCommand
    Private davOpe As New DataView
    Private strOpe As String
    Private dapFec As New SqlDataAdapter
    Private dasFec As New DataSet
    Private cmdFec As New SqlCommand
    Private strFec As String
    Private davFec As New DataView
    Private datFec As New DataTable
    Private cmdSum As New SqlCommand
    Private strSum As String
    Private dapIns As New SqlDataAdapter
    Private cmdIns As New SqlCommand
    Private darIns As SqlDataReader
    Private dasIns As New DataSet
    Private strIns As String
    Private dapPag As New SqlDataAdapter
    Private cmdPag As New SqlCommand
    Private darPag As SqlDataReader
    Private dasPag As New DataSet
    Private strPag As String
    Private strCxp As String
    Private dapCxp As New SqlDataAdapter
    Private davCdx As New DataView
    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private datCdx As New DataTable
    Private strCdx As String
    Private cmdCdx As New SqlCommand
    Private darCdx As SqlDataReader
    Private davCdxIns As New DataView
    Private dapCdxIns As New SqlDataAdapter
    Private dasCdxIns As New DataSet
    Private datCdxIns As New DataTable
    Private strCdxIns As String
    Private cmdCdxIns As New SqlCommand
    Private darCdxIns As SqlDataReader
    Private dapAlm As New SqlDataAdapter
    Private cmdAlm As New SqlCommand
    Private darAlm As SqlDataReader
    Private dasAlm As New DataSet
    Private strAlm As String
    Private davDoc As New DataView
    Private dapDoc As New SqlDataAdapter
    Private dasDoc As New DataSet
    Private datDoc As New DataTable
    Private strDoc As String
    Private cmdDoc As New SqlCommand
    Private darDoc As SqlDataReader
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
    ''' These flags start as False when the form is created, and they keep their last value from one
    ''' call to the next.
    ''' </summary>
    Private bolExisteDoc As Boolean
    Private bolNuevoCdx As Boolean
    Private bolPagos As Boolean
    Private bolExisteRegistro As Boolean
    Private bolError As Boolean
    Private bolExisteAlm As Boolean
    Private bolExisteIva As Boolean
    Private bolExistePrv As Boolean
    Private bolExisteIns As Boolean
    Private bolExisteCiu As Boolean
    Private intMensaje As Integer
    Private Respuesta As Object
    Private intI As Integer
    Private intReg As Integer
    Private intDoc As Integer
    Private strGrupo As String
    Private strTemporal As String
    Private strCiu As String
    Private strTip As String
    Private strMon As String
    Private strClave As String
    Private strClaveIns As String
    ''' <summary>
    ''' A VB array declared with bound 10 has 11 elements, indexed 0 through 10.
    ''' </summary>
    Private MsgErr(10) As String
    ''' <summary>
    ''' These initial values are ordinary fields, not constants, so any method of the class can
    ''' overwrite them.
    ''' </summary>
    Private strZfac As String = "ZFACTURA"
    Private strClaveCnt As String = "0001"
    ''' <summary>
    ''' ctrlSel has 11 slots, all Nothing until filled. intMax equals its upper bound 10, and strMax
    ''' gives the same number as three-digit text, "010"; if the array size changes, both values
    ''' must change with it.
    ''' </summary>
    Private ctrlSel(10) As System.Windows.Forms.CheckBox
    Private intMax As Integer = 10
    Private strMax As String = "010"
    ''' <summary>
    ''' Decimal fields start at 0 and do base-10 arithmetic without binary rounding, so sums held in
    ''' the total fields add up exactly.
    ''' </summary>
    Private decIva As Decimal
    Private decPiv As Decimal
    Private decTca As Decimal
    Private decCan As Decimal
    Private decUni As Decimal
    Private decExt As Decimal
    Private decTotSub As Decimal
    Private decTotIva As Decimal
    Private decTotTot As Decimal
    Private decCto As Decimal
    Private strTabIva As String
    Private strTiv As String
    Private decPorIva As Decimal
    Private decTem As Decimal
    Private decSub As Decimal
    Private DecTipCam As Decimal
    Private decTotal As Decimal
    Private decFem As Decimal
    ''' <summary>
    ''' These rows stay Nothing until a method assigns one, so they must be checked before their
    ''' columns are read.
    ''' </summary>
    Private dr1 As DataRow
    Private dr2 As DataRow
    Private strFilNombre As String
    Private strFilTipo As String
    Private strFilFecha As String
    Private strFilFac As String
    Private strFiltro As String
    Private strPol As String
    Private strFecha1 As String
    Private strFecha2 As String
    Private strFechaIni As String
    Private strFechaFin As String
    Private strEdo As String
    Private strFactura As String
    Private staCnx As String
    Private strPrm As String
    Private strPeriodo As String
    Private strAno As String
    Private strNomMes As String
    ''' <summary>
    ''' Date is a value type, so these fields are never Nothing and hold the default Date value
    ''' until a method assigns them.
    ''' </summary>
    Private datFecha1 As Date
    Private datFecha2 As Date
    Private dtpFecha As Date
    Private intAut As Integer
    Private intJ As Integer
    Private intCnx As Integer
    Private intMes As Integer
    ''' <summary>
    ''' intMaxOpc is 3, and ctrlMenu is declared with bound 3, which gives 4 slots indexed 0 through
    ''' 3.
    ''' </summary>
    Private intMaxOpc As Integer = 3
    Private ctrlMenu(3) As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' bLoad starts False when the form is constructed.
    ''' </summary>
    Private bLoad As Boolean
    Private strNumPrvCorp As String
    Private strNomPrvCorp As String
    Private strRfc As String
    Private strClaveCxp As String
    Private strNumFac As String
    Private strcnnBDSvrCorpOpe As String
    Private strcnnBDSvrCorpCxp As String
    ''' <summary>
    ''' Created together with the form, so it is ready before any event handler runs.
    ''' </summary>
    Private claRegSeg As New claseRegistraSeguridad

End Class
