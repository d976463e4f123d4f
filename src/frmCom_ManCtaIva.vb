Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data

Partial Public Class frmCom_ManCtaIva
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach here. Assigning a new instance to one of these fields
    ''' moves its handlers to the new object.
    ''' </summary>
    Friend WithEvents cmnuCatCta As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConCatCta As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuTip As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuConTipPol As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents fraCtaContab As System.Windows.Forms.GroupBox
    Friend WithEvents fraCta As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents fraCuenta As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The four boxes hold the segments of one account number. The other groups follow the same
    ''' pattern with suffixes x, y, a, b and c, each with its own description label and context
    ''' menu.
    ''' </summary>
    Friend WithEvents txtCc1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCc4 As System.Windows.Forms.TextBox
    Friend WithEvents txtCc3 As System.Windows.Forms.TextBox
    Friend WithEvents txtCc2 As System.Windows.Forms.TextBox
    Friend WithEvents lblMsgBD As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents fraCuentaX As System.Windows.Forms.GroupBox
    Friend WithEvents txtCc1x As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so txtcc4x and txtCc4x are the same identifier.
    ''' </summary>
    Friend WithEvents txtcc4x As System.Windows.Forms.TextBox
    Friend WithEvents txtcc3x As System.Windows.Forms.TextBox
    Friend WithEvents txtcc2x As System.Windows.Forms.TextBox
    Friend WithEvents lblDescX As System.Windows.Forms.Label
    Friend WithEvents cmnuCatCta2 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConCatCta2 As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCc1y As System.Windows.Forms.TextBox
    Friend WithEvents txtCc4y As System.Windows.Forms.TextBox
    Friend WithEvents txtCc3y As System.Windows.Forms.TextBox
    Friend WithEvents txtCc2y As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblDescY As System.Windows.Forms.Label
    Friend WithEvents cmnuCatCta3 As System.Windows.Forms.ContextMenu
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblDesb As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCc1b As System.Windows.Forms.TextBox
    Friend WithEvents txtCc4b As System.Windows.Forms.TextBox
    Friend WithEvents txtCc3b As System.Windows.Forms.TextBox
    Friend WithEvents txtCc2b As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDesa As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCc1a As System.Windows.Forms.TextBox
    Friend WithEvents txtCc4a As System.Windows.Forms.TextBox
    Friend WithEvents txtCc3a As System.Windows.Forms.TextBox
    Friend WithEvents txtCc2a As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These menus are ContextMenuStrip, unlike the older ContextMenu above. They attach through
    ''' the ContextMenuStrip property, not ContextMenu, and the two types cannot be swapped.
    ''' </summary>
    Friend WithEvents cmnuCatCta5 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConCatCta5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCatCta4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConCatCta4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblDesb2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCc1c As System.Windows.Forms.TextBox
    Friend WithEvents txtCc4c As System.Windows.Forms.TextBox
    Friend WithEvents txtCc3c As System.Windows.Forms.TextBox
    Friend WithEvents txtCc2c As System.Windows.Forms.TextBox
    Friend WithEvents cmnuCatCta6 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents panCnt As System.Windows.Forms.Panel
    Friend WithEvents lblBDCnt As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents mnuConCatCta3 As System.Windows.Forms.MenuItem

    'Clases para exhibir logo del cliente
    Private claExhibeLogo As New claseExhibeLogo
    'Crea una instancia del formulario para seleccionar subcta y/o mayor
    Dim frmSubCta As New frmCom_CatCtaDesMay

    'Se declaran las conexiones a bases de datos, adaptadores, datasets y dataviews requeridos
    Dim cnnBDCnt As New SqlConnection 'Conexión a la base de datos Contabilidad
    ''' <summary>
    ''' New SqlConnection starts with no connection string, so one must be assigned before Open or
    ''' Open throws.
    ''' </summary>
    Dim cnnBDOpe As New SqlConnection 'Conexión a la base de datos Operaciones
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy until it is closed, so separate connection
    ''' objects let several lookups read at the same time.
    ''' </summary>
    Dim cnnBDCntMay As New SqlConnection 'Conexión a la base de datos contabilidad para obtención de mayor
    Dim cnnBDCntSubCta As New SqlConnection 'Conexión a la base de datos contabilidad para obtención de subcuenta


    Dim dapOpe As New SqlDataAdapter 'módulo de transacción de datos
    Dim dasOpe As New DataSet 'módulo de almacenamiento de datos
    ''' <summary>
    ''' Stays Nothing until a command's ExecuteReader assigns it. It must be closed before its
    ''' connection runs another reader.
    ''' </summary>
    Dim darOpe As SqlDataReader 'contenedor de datos
    Dim cmdOpe As New SqlCommand 'módulo de ejecución de comandos

    ''' <summary>
    ''' A DataView shows nothing until its Table is set.
    ''' </summary>
    Dim davOpe As New DataView 'Para navegar entre tablas

    Dim strOpe As String 'Cadena para la conexión a la base de datos


    'Conexión dapCnt
    Dim dapCnt As New SqlDataAdapter 'Conexión a las tablas de la base de datos
    Dim darCnt As SqlDataReader 'contenedor de datos
    Dim cmdCnt As New SqlCommand 'módulo de ejecución de comandos


    'Objetos para mayor
    Dim dapMay As New SqlDataAdapter 'Conexión a las tablas de la base de datos
    Dim dasMay As New DataSet 'módulo de almacenamiento de datos
    Dim datMay As New DataTable
    Dim strMay As String


    Dim dapSubCta As New SqlDataAdapter 'Conexión a las tablas de la base de datos
    Dim cmdSubCta As New SqlCommand 'módulo de ejecución de comandos

    'Objetos para enlazar subcuenta
    Dim dasSubCta As New DataSet 'módulo de almacenamiento de datos
    Dim davSubCta As New DataView 'Para ordenar la tabla de subcuenta
    Dim datSubCta As New DataTable 'módulo de almacenamiento de datos

    Dim strSubCta As String 'Variable para cadena de conexión a la base de datos
    Dim cmdDatos As New SqlCommand 'módulo de ejecución de comandos
    Dim darDatos As SqlDataReader 'contenedor de datos
    Dim strDatos As String

    Dim strPrm As String ' Para la conexión a la base de datos de parametros
    ''' <summary>
    ''' Kept as strings so leading zeros survive; as a number "0001" would become 1.
    ''' </summary>
    Dim strClave As String = "0001"
    Dim strClaveCnt As String = "0001"

    Dim bolExisteRegistro As Boolean
    ''' <summary>
    ''' MsgErr(10) declares eleven slots, indices 0 through 10.
    ''' </summary>
    Dim MsgErr(10) As String 'Vector para alojar mensaje de error del campo Ident.
    Dim strClaveParametros As String 'Esta variable guarda la cadena del registro recibido 

    Dim intMensaje As Integer 'Esta variable guarda la respuesta del quien llamó a este formulario
    Dim intI As Integer
    ''' <summary>
    ''' Untyped under Option Strict Off, so this is Object and calls through it are late-bound.
    ''' </summary>
    Dim respuesta
    ''' <summary>
    ''' Boolean fields start as False until set.
    ''' </summary>
    Dim bolNuevoCdx As Boolean
    Dim strCtaContab As String 'Esta variable guarda la cuenta contable que está en proceso
    Dim strCtaContabX As String 'Esta variable guarda la cuenta contable que está en proceso
    Dim strCtaContabY As String 'Esta variable guarda la cuenta contable que está en proceso

    Dim bolExisteMay As Boolean 'Bandera para indicar que ya existe ésta cuenta en catálogo subcta
    Dim bolExisteSubCta As Boolean 'Bandera para indicar que ya existe ésta cuenta en catálogo subcta


    'Variables para la localización de 1er tercer y cuarto nivel (subcuenta, cuenta y control)
    Dim cnnBDCnt2 As New SqlConnection 'Conexión a la base de datos Contabilidad
    Dim cnnBDCntNomCta As New SqlConnection 'Conexión a la base de datos contabilidad para obtención del nombre de la cuenta contable
    Dim cmdNomCta As New SqlCommand 'módulo de ejecución de comandos
    Dim strNomCta As String

    Dim strCtaM123 As String

    Dim strDesc As String
    Dim strDescX As String

    Dim strCtaContabAnt As String
    Dim strNomCtaAnt As String

    Dim staCnx As String
    Dim strCtaContaba As String
    Dim strCtaContabb As String
    Dim strCtaContabc As String


    'Variables para verificar la existencia de una cuenta de nivel superior
    Dim bolExisteNivInf As Boolean 'Bandera para indicar que existe una cuenta de nivel inferior
    Dim bolExisteCnt As Boolean 'Bandera para indicar que ya existe ésta cuenta en catálogo subcta
    Dim dapCuenta As New SqlDataAdapter 'Conexión a las tablas de la base de datos
    Private cmdCuenta As New SqlCommand 'módulo de ejecución de comandos
    Private darCuenta As SqlDataReader 'contenedor de datos
    Private strCuenta As String

    Dim dapNivInf As New SqlDataAdapter 'Conexión a las tablas de la base de datos
    Dim cmdNivInf As New SqlCommand 'módulo de ejecución de comandos
    Dim darNivInf As SqlDataReader 'contenedor de datos
    Dim strNivInf As String

    'Variables utilizadas para obtener las descripciones de mayor y subcta
    Dim dr1 As DataRow
    ''' <summary>
    ''' Both rows are Nothing until a lookup assigns them.
    ''' </summary>
    Dim dr2 As DataRow
    Dim strNomMay As String
    Dim strNomSubCta As String

    'Llamada a la clase de seguridad.
    Dim claRegSeg As New claseRegistraSeguridad

    ''' <summary>
    ''' InitializeComponent must run before any WithEvents control field is used, since they are
    ''' Nothing until then. Field initializers run first, so frmSubCta and the connections already
    ''' exist here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only release designer components on an explicit Dispose; from the finalizer path
        ' (disposing False) other managed objects may already be gone. components stays Nothing
        ' when the designer created none, hence the check.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the window handle and child controls are always
        ' released.
        MyBase.Dispose(disposing)
    End Sub
End Class
