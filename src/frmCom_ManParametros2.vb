' A Windows Forms dialog that declares its on-screen controls and a large set of SQL Server
' objects and working values shared by the whole form. It holds separate connections, commands,
' adapters, readers and datasets for several data sets, plus strings, decimals and existence flags
' that carry state between calls. The constructor builds the controls through InitializeComponent.
' Dispose releases the designer's component container when the form is closed.
Partial Public Class frmCom_ManParametros2
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets handlers be attached with Handles clauses, and assigning
    ''' a new instance to one of these fields moves those handlers to it.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents fraMon As System.Windows.Forms.GroupBox
    Friend WithEvents radD As System.Windows.Forms.RadioButton
    Friend WithEvents radP As System.Windows.Forms.RadioButton
#End Region

    Private claExhibeLogo As New claseExhibeLogo()
    ''' <summary>
    ''' Each connection is created without a connection string and stays closed until one is
    ''' assigned and Open is called. Without MARS, a SqlConnection can have only one open
    ''' SqlDataReader at a time, so a reader on one connection must be closed before another command
    ''' runs on that same connection.
    ''' </summary>
    Private cnnBDOpe As New System.Data.SqlClient.SqlConnection()
    Private cnnBDOpeIns As New System.Data.SqlClient.SqlConnection()
    Private cnnBDOpeCli As New System.Data.SqlClient.SqlConnection()
    Private cnnBDOpePrv As New System.Data.SqlClient.SqlConnection()
    Private cnnBDCnt As New System.Data.SqlClient.SqlConnection()
    Private cnnBDDot As New System.Data.SqlClient.SqlConnection()
    Private dapOpe As New System.Data.SqlClient.SqlDataAdapter()
    ''' <summary>
    ''' Readers have no New because a SqlDataReader comes only from ExecuteReader, so these stay
    ''' Nothing until a command has been executed.
    ''' </summary>
    Private darOpe As System.Data.SqlClient.SqlDataReader
    Private cmdOpe As New System.Data.SqlClient.SqlCommand()
    Private dapCnt As New System.Data.SqlClient.SqlDataAdapter()
    Private darCnt As System.Data.SqlClient.SqlDataReader
    Private cmdCnt As New System.Data.SqlClient.SqlCommand()
    Private dapAlm As New System.Data.SqlClient.SqlDataAdapter()
    Private cmdAlm As New System.Data.SqlClient.SqlCommand()
    Private darAlm As System.Data.SqlClient.SqlDataReader
    Private dasAlm As New System.Data.DataSet()
    Private strAlm As String
    Private dapIns As New System.Data.SqlClient.SqlDataAdapter()
    Private cmdIns As New System.Data.SqlClient.SqlCommand()
    Private darIns As System.Data.SqlClient.SqlDataReader
    Private dasIns As New System.Data.DataSet()
    Private strIns As String
    Private dapCli As New System.Data.SqlClient.SqlDataAdapter()
    Private cmdCli As New System.Data.SqlClient.SqlCommand()
    Private darCli As System.Data.SqlClient.SqlDataReader
    Private dasCli As New System.Data.DataSet()
    Private strCli As String
    Private dapPrv As New System.Data.SqlClient.SqlDataAdapter()
    Private cmdPrv As New System.Data.SqlClient.SqlCommand()
    Private darPrv As System.Data.SqlClient.SqlDataReader
    Private dasPrv As New System.Data.DataSet()
    Private strPrv As String
    Private cmdIva As New System.Data.SqlClient.SqlCommand()
    Private darIva As System.Data.SqlClient.SqlDataReader
    Private dasIva As New System.Data.DataSet()
    Private dapIva As New System.Data.SqlClient.SqlDataAdapter()
    Private strIva As String
    Private dapTipPol As New System.Data.SqlClient.SqlDataAdapter()
    Private cmdTipPol As New System.Data.SqlClient.SqlCommand()
    Private darTipPol As System.Data.SqlClient.SqlDataReader
    Private dasTipPol As New System.Data.DataSet()
    Private strTipPol As String
    Private strPrm As String
    Private cmdDatos As New System.Data.SqlClient.SqlCommand()
    Private strDatos As String
    Private intColor As Integer
    Private strTip As String
    Private strVecRep As String
    Private strVecSup As String
    Private decIva As Decimal
    Private strCon As String
    Private strDep As String
    Private strDes As String
    Private strAlmacen As String
    Private strDum As String
    Private decUsoher As Decimal
    Private decInd As Decimal
    ''' <summary>
    ''' These two keys start at "0001", while every other String field here starts as Nothing.
    ''' </summary>
    Private strClave As String = "0001"
    Private strClaveCnt As String = "0001"
    Private bolExisteRegistro As Boolean
    Private bolExisteAlm As Boolean
    Private bolExisteIva As Boolean
    Private bolExisteTipPol As Boolean
    Private bolExistePrv As Boolean
    Private bolExisteCli As Boolean
    Private intI As Integer
    Private intJ As Integer
    Private strLbl As String
    Private staCnx As String
    Private strMsg As String
    Private strVecVarios As String
    Private strClaveIns As String
    Private strVecSeg As String
    ''' <summary>
    ''' bLoad is the only Boolean given an initial value (True); all the existence flags start as
    ''' False.
    ''' </summary>
    Private bLoad As Boolean = True
    Private bolExisteIns As Boolean

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because the controls are
    ''' Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Owned components are released only when disposing is True, meaning Dispose was called from
    ''' code. During finalization they are skipped, because they may already have been collected.
    ''' The base class is disposed in both cases.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
