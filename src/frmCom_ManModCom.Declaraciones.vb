' Holds the declarations for the form: a constructor that builds its designer controls, disposal
' of the designer's component container, and the fields that the other partial files of the class
' share. Fields declared with Dim at class level are private to the class but visible to every
' partial file of it. They fall into groups: a name string and a SqlConnection for each database
' target, sets of adapter, dataset, command, view and table objects grouped by the same suffix,
' and form-level flags, counters and fixed-size arrays. Every field initializer here runs before
' the constructor body, so these objects already exist when InitializeComponent runs.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms
Imports System.Drawing.Printing

#Region "Declaraciones"
Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent builds the controls declared in the designer part, so it must run before
    ''' any code touches those controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only a call from Dispose() passes True; a call from the finalizer passes False, and then
        ' the component container is left alone because it may already have been finalized.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Form is always released, whichever path was taken, so its window handle and
        ' resources are freed even when the component container is Nothing.
        MyBase.Dispose(disposing)
    End Sub

#Region "Variables de Base de Datos: Instancia: ( Usuario, BD, NomSer ) "
    ''' <summary>
    ''' None of these strings gets an initializer, so each stays Nothing, not an empty string, until
    ''' other code of the form assigns it; intUsr starts at 0.
    ''' </summary>
    Dim intUsr As Integer
    Dim strBDOpe As String
    Dim strBDCnt3 As String
    Dim strBDDot As String
    Dim strBDOpeCto As String
    Dim strBDOpeTri As String
    Dim strBDOpeGpo As String
    Dim strBDOpeInsSel As String
    Dim strBDOpeIva As String
    Dim strBDOpeZon As String
    Dim strBDOpeCiu As String
    Dim strBDDotDoc As String
    Dim strBDCxp As String
    Dim strBDCxpPag As String
    Dim strBDOpeAlm As String
    Dim strBDOpeCdx3 As String
    Dim strBDOpeIns2 As String
    Dim strBDOpePrv As String
    Dim strBDOpeMov As String
    Dim strBDOpeSel As String
    Dim strBDOpeIni As String
    Dim strBDOpeCom As String
    Dim strBDOpeDoc As String
    Dim strBDOpeCdx As String
    Dim strBDOpeCdxIns As String
    Dim strBDOpePorIva As String
    Dim strBDCnt As String
    Dim strBDCnt2 As String
    Dim strBDCntCdx As String
    Dim strBDCntNomCta As String
    Dim strBDCntfolio As String
    Dim strBDTip As String
    Dim strBDOpe2 As String
    Dim strNomSer As String
#End Region

#Region "Variables de Connection a Base de Datos"
    ''' <summary>
    ''' Each connection is created without a connection string, so ConnectionString must be set
    ''' before Open is called; Open on an empty connection raises an exception.
    ''' </summary>
    Dim cnnBDOpe As SqlConnection = New SqlConnection
    Dim cnnBDCnt3 As SqlConnection = New SqlConnection
    Dim cnnBDDot As SqlConnection = New SqlConnection
    Dim cnnBDOpeCto As SqlConnection = New SqlConnection
    Dim cnnBDOpeTri As SqlConnection = New SqlConnection
    Dim cnnBDOpeGpo As SqlConnection = New SqlConnection
    Dim cnnBDOpeInsSel As SqlConnection = New SqlConnection
    Dim cnnBDOpeIva As SqlConnection = New SqlConnection
    Dim cnnBDOpeZon As SqlConnection = New SqlConnection
    Dim cnnBDOpeCiu As SqlConnection = New SqlConnection
    Dim cnnBDDotDoc As SqlConnection = New SqlConnection
    Dim cnnBDCxp As SqlConnection = New SqlConnection
    Dim cnnBDCxpPag As SqlConnection = New SqlConnection
    Dim cnnBDOpeAlm As SqlConnection = New SqlConnection
    Dim cnnBDOpeCdx3 As SqlConnection = New SqlConnection
    Dim cnnBDOpeIns2 As SqlConnection = New SqlConnection
    Dim cnnBDOpePrv As SqlConnection = New SqlConnection
    Dim cnnBDOpeMov As SqlConnection = New SqlConnection
    Dim cnnBDOpeSel As SqlConnection = New SqlConnection
    Dim cnnBDOpeIni As SqlConnection = New SqlConnection
    Dim cnnBDOpeCom As SqlConnection = New SqlConnection
    Dim cnnBDOpeDoc As SqlConnection = New SqlConnection
    Dim cnnBDOpeCdx As SqlConnection = New SqlConnection
    Dim cnnBDOpeCdxIns As SqlConnection = New SqlConnection
    Dim cnnBDOpePorIva As SqlConnection = New SqlConnection
    Dim cnnBDCnt As SqlConnection = New SqlConnection
    Dim cnnBDCnt2 As SqlConnection = New SqlConnection
    Dim cnnBDCntCdx As SqlConnection = New SqlConnection
    Dim cnnBDCntNomCta As SqlConnection = New SqlConnection
    Dim cnnBDCntfolio As SqlConnection = New SqlConnection
    Dim cnnBDTip As SqlConnection = New SqlConnection
    Dim cnnBDOpe2 As SqlConnection = New SqlConnection
#End Region

#Region "Variables de DataAdapters a Base de Datos"
    ''' <summary>
    ''' Objects sharing a suffix (for example dapTri, dasTri, datTri, davTri and cmdTri) form one
    ''' group for the same data area; here they are only created empty, and no command text,
    ''' connection or adapter link is set.
    ''' </summary>
    Dim claImpTxt As claseImporteAtexto = New claseImporteAtexto()
    Dim dapCnt As New SqlDataAdapter
    Dim dasCnt As New DataSet
    Dim cmdCnt As New SqlCommand
    Dim davCnt As New DataView
    Dim dapAlm As New SqlDataAdapter
    Dim dasAlm As New DataSet
    Dim cmdAlm As New SqlCommand
    Dim davAlm As New DataView
    Dim dapCxp As New SqlDataAdapter
    Dim dapIns As New SqlDataAdapter
    Dim cmdIns As New SqlCommand
    Dim dasIns As New DataSet
    Dim davTri As New DataView
    Dim dapTri As New SqlDataAdapter
    Dim dasTri As New DataSet
    Dim datTri As New DataTable
    Dim cmdTri As New SqlCommand
    Dim dapIns2 As New SqlDataAdapter
    Dim cmdIns2 As New SqlCommand
    Dim dasIns2 As New DataSet
    Dim cmdMov As New SqlCommand
    Dim dasMov As New DataSet
    Dim dapMov As New SqlDataAdapter
    Dim davMov As New DataView
    Dim datMov As New DataTable
    Dim cmdIni As New SqlCommand
    Dim dasIni As New DataSet
    Dim dapIni As New SqlDataAdapter
    Dim davIni As New DataView
    Dim datIni As New DataTable
    Dim davCdx As New DataView
    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim datCdx As New DataTable
    Dim cmdCdx As New SqlCommand
    Dim davCdx2 As New DataView
    Dim dapCdx2 As New SqlDataAdapter
    Dim dasCdx2 As New DataSet
    Dim datCdx2 As New DataTable
    Dim cmdCdx2 As New SqlCommand
    Dim davCdx3 As New DataView
    Dim dapCdx3 As New SqlDataAdapter
    Dim dasCdx3 As New DataSet
    Dim datCdx3 As New DataTable
    Dim cmdCdx3 As New SqlCommand
    Dim dapZon As New SqlDataAdapter
    Dim cmdZon As New SqlCommand
    Dim dasZon As New DataSet
    Dim davCdxIns As New DataView
    Dim dapCdxIns As New SqlDataAdapter
    Dim dasCdxIns As New DataSet
    Dim datCdxIns As New DataTable
    Dim cmdCdxIns As New SqlCommand
    Dim dapDoc As New SqlDataAdapter
    Dim cmdDoc As New SqlCommand
    Dim dasDoc As New DataSet
    Dim davTip As New DataView
    Dim dapTip As New SqlDataAdapter
    Dim dasTip As New DataSet
    Dim datTip As New DataTable
    Dim cmdTip As New SqlCommand
    Dim dapPag As New SqlDataAdapter
    Dim cmdPag As New SqlCommand
    Dim dasPag As New DataSet
    Dim dapDot As New SqlDataAdapter
    Dim dasDot As New DataSet
    Dim cmdDot As New SqlCommand
    Dim davDot As New DataView
    Dim dapCompras As New SqlDataAdapter
    Dim cmdCompras As New SqlCommand
    Dim dasCompras As New DataSet
    Dim dapCiudades As New SqlDataAdapter
    Dim cmdCiudades As New SqlCommand
    Dim cmdDatos As New SqlCommand
    Dim cmdIva As New SqlCommand
    Dim dasIva As New DataSet
    Dim dapIva As New SqlDataAdapter
    Dim cmdPorIva As New SqlCommand
    Dim dasPorIva As New DataSet
    Dim dapPorIva As New SqlDataAdapter
    Dim dapProveedores As New SqlDataAdapter
    Dim cmdProveedores As New SqlCommand
    Dim dasProveedores As New DataSet
    Dim dapSel As New SqlDataAdapter
    Dim cmdSel As New SqlCommand
    Dim dasSel As New DataSet
    Dim datSel As New DataTable
    Dim davSel As New DataView
    Dim dapGpo As New SqlDataAdapter
    Dim cmdGpo As New SqlCommand
    Dim dasGpo As New DataSet
    Dim dapCuenta As New SqlDataAdapter
    Dim cmdCuenta As New SqlCommand
    Dim dapTipPol As New SqlDataAdapter
    Dim cmdTipPol As New SqlCommand
    Dim dasTipPol As New DataSet
    Dim dapPol As New SqlDataAdapter
    Dim cmdPol As New SqlCommand
    Dim dapNivInf As New SqlDataAdapter
    Dim cmdNivInf As New SqlCommand
    ''' <summary>
    ''' The trailing space lets arguments be appended straight after the procedure name when the
    ''' command text is built.
    ''' </summary>
    Dim strIncFolio As String =
                    "EXEC dbo.FolioCnt "
    Dim cmdFolio As New SqlCommand
    Dim bLoad As Boolean = True
#End Region

#Region "Variables de Caja de Herramientas generales: Connection y Command"
    ''' <summary>
    ''' Unlike the other objects, these two have no New, so they remain Nothing until assigned and
    ''' any use before then raises a NullReferenceException.
    ''' </summary>
    Dim cnn As SqlConnection
    Dim cmd As SqlCommand
    ''' <summary>
    ''' A VB array declared with upper bound 10 has 11 elements, indices 0 through 10.
    ''' </summary>
    Dim MsgErr(10) As String
#End Region

    Dim strZfac As String = "ZFACTURA"

#Region " Variables Forma CtaAlm  "
    ''' <summary>
    ''' ctrlSel has 11 slots, 0 through 10; intMax holds 10, the same as the array's upper bound,
    ''' and strMax holds that number as zero-padded three-digit text.
    ''' </summary>
    Dim ctrlSel(10) As CheckBox
    Dim intMax As Integer = 10
    Dim strMax As String = "010"
    Dim strClaveCnt As String = "0001"
    Dim cmdNomCta As New SqlConnection
    ''' <summary>
    ''' Holds 4, which equals the upper bound of ctrlMenu, an array of 5 slots with indices 0
    ''' through 4.
    ''' </summary>
    Dim intMaxOpc As Integer = 4
    Dim ctrlMenu(4) As MenuItem
    Dim bolRep As Boolean = False

#End Region

    ''' <summary>
    ''' In VB, As Decimal applies to both names, so these are two Decimal arrays of 5 elements each,
    ''' indices 0 through 4, and every element starts at 0.
    ''' </summary>
    Dim decSubDot(4), decIvaDot(4) As Decimal
    ''' <summary>
    ''' 101 Decimal elements, indices 0 through 100, all starting at 0.
    ''' </summary>
    Dim decSel(100) As Decimal
    Dim strVac As String = ""

    ''' <summary>
    ''' Declared Private explicitly, which matches the default for Dim; the instance is created at
    ''' field initialization, before the constructor body runs.
    ''' </summary>
    Private claRegSeg As New claseRegistraSeguridad
    ''' <summary>
    ''' Upper bound 5 gives 6 Decimal elements, indices 0 through 5.
    ''' </summary>
    Dim vecTip(5) As Decimal
    Dim bolCalc As Boolean = True

End Class
#End Region
