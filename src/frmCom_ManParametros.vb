' Declares the form's constructor, its disposal and its designer controls, and holds the shared
' state the form's code works with. That state is ADO.NET objects grouped by suffix (Ope, Cnt,
' Alm, Ins, Cli, Prv, Iva, TipPol): each group has a data adapter, a command, a reader, usually a
' DataSet and a string. Six connections are also kept. Every object lives at form level, so each
' one lasts as long as the form does.
Imports System.Data.SqlClient
Partial Public Class frmCom_ManParametros
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' The base constructor runs first, then InitializeComponent; the WithEvents control fields
    ''' stay Nothing until InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposes the designer container only when disposing is True, then lets the base class
    ''' release the rest.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components can be Nothing when the designer has added nothing to it, so the check avoids
        ' a NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents fraMon As System.Windows.Forms.GroupBox
    Friend WithEvents radD As System.Windows.Forms.RadioButton
    Friend WithEvents radP As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTca As ControlTextBoxDecimal.clase_TextBoxDecimal
#End Region
    ''' <summary>
    ''' The six connections are created here but not opened. Separate connection objects let a
    ''' reader stay open on one while commands run on another, because a SqlConnection without MARS
    ''' allows only one open reader at a time.
    ''' </summary>
    Dim cnnBDOpe As New System.Data.SqlClient.SqlConnection
    Dim cnnBDOpeIns As New System.Data.SqlClient.SqlConnection
    Dim cnnBDOpeCli As New System.Data.SqlClient.SqlConnection
    Dim cnnBDOpePrv As New System.Data.SqlClient.SqlConnection
    Dim cnnBDCnt As New System.Data.SqlClient.SqlConnection
    Dim cnnBDDot As New System.Data.SqlClient.SqlConnection

    Dim dapOpe As New System.Data.SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Readers are declared without New and stay Nothing until an ExecuteReader call assigns them.
    ''' </summary>
    Dim darOpe As SqlDataReader
    Dim cmdOpe As New System.Data.SqlClient.SqlCommand

    Dim dapCnt As New System.Data.SqlClient.SqlDataAdapter
    Dim darCnt As SqlDataReader
    Dim cmdCnt As New System.Data.SqlClient.SqlCommand

    Dim dapAlm As New System.Data.SqlClient.SqlDataAdapter
    Dim cmdAlm As New System.Data.SqlClient.SqlCommand
    Dim darAlm As SqlDataReader
    Dim dasAlm As New DataSet
    Dim strAlm As String

    Dim dapIns As New System.Data.SqlClient.SqlDataAdapter
    Dim cmdIns As New System.Data.SqlClient.SqlCommand
    Dim darIns As SqlDataReader
    Dim dasIns As New DataSet
    Dim strIns As String

    Dim dapCli As New System.Data.SqlClient.SqlDataAdapter
    Dim cmdCli As New System.Data.SqlClient.SqlCommand
    Dim darCli As SqlDataReader
    Dim dasCli As New DataSet
    Dim strCli As String

    Dim dapPrv As New System.Data.SqlClient.SqlDataAdapter
    Dim cmdPrv As New System.Data.SqlClient.SqlCommand
    Dim darPrv As SqlDataReader
    Dim dasPrv As New DataSet
    Dim strPrv As String

    Dim cmdIva As New System.Data.SqlClient.SqlCommand
    Dim darIva As SqlDataReader
    Dim dasIva As New DataSet
    Dim dapIva As New System.Data.SqlClient.SqlDataAdapter
    Dim strIva As String

    Dim dapTipPol As New System.Data.SqlClient.SqlDataAdapter
    Dim cmdTipPol As New System.Data.SqlClient.SqlCommand
    Dim darTipPol As SqlDataReader
    Dim dasTipPol As New DataSet
    Dim strTipPol As String

    Dim strPrm As String
    Dim cmdDatos As New System.Data.SqlClient.SqlCommand
    Dim strDatos As String
    Dim intColor As Integer
    Dim strTip As String
    Dim strVecRep As String
    Dim strVecSup As String
    Dim decIva As Decimal
    Dim strCon As String
    Dim strDep As String
    Dim strDes As String
    Dim strAlmacen As String
    Dim strDum As String
    Dim decUsoher As Decimal
    Dim decInd As Decimal
    ''' <summary>
    ''' Both key strings start as "0001"; the other String fields start as Nothing.
    ''' </summary>
    Dim strClave As String = "0001"
    Dim strClaveCnt As String = "0001"
    ''' <summary>
    ''' These existence flags start as False by default.
    ''' </summary>
    Dim bolExisteRegistro As Boolean
    Dim bolExisteAlm As Boolean
    Dim bolExisteIva As Boolean
    Dim bolExisteTipPol As Boolean
    Dim bolExistePrv As Boolean
    Dim bolExisteCli As Boolean
    Dim intI As Integer
    Dim intJ As Integer
    Dim strLbl As String
    Dim staCnx As String
    Dim strMsg As String
    Dim strVecVarios As String

    Dim strClaveIns As String
    Dim bolExisteIns As Boolean

    Dim strVecSeg As String

    ''' <summary>
    ''' bLoad starts as True, unlike the other Boolean fields, which default to False.
    ''' </summary>
    Private bLoad As Boolean = True
End Class
