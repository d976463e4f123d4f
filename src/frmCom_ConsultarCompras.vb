Partial Public Class frmCom_ConsultarCompras
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Field initializers, including the connections and strPathDocs, run after MyBase.New and
    ''' before InitializeComponent. Controls exist only after InitializeComponent, so code that
    ''' touches them must follow that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose( _
    ByVal disposing As Boolean)
        ' disposing is False on the finalizer path, where managed objects may already be
        ' finalized, so components is released only on an explicit Dispose.
        If disposing Then
            ' components stays Nothing when the designer added no component that needs it.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs on both paths, so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new object to a WithEvents field detaches its Handles-bound event handlers from
    ''' the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Clave As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nomb As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Fecha As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmnuSel As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConSel As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuConGpo As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuGpo As System.Windows.Forms.MenuItem
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider

#End Region

#Region " Declaración de Variables"

    Private claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' A SqlConnection without Multiple Active Result Sets serves only one open data reader at a
    ''' time, so readers that must stay open together each need their own connection.
    ''' </summary>
    Private cnnBDOpe As New SqlClient.SqlConnection
    Private cnnBDOpeCdx3 As New SqlClient.SqlConnection
    Private cnnBDSum As New SqlClient.SqlConnection

    'Almacen para reportes
    Private cnnBDOpeAlmRep As New SqlClient.SqlConnection

    'Declaro las conecciones para listar los tipos de documento de movimiento que representa inventario
    Private cnnBDOpeCdxIns As New SqlClient.SqlConnection
    Private cnnBDOpeCdxIns2 As New SqlClient.SqlConnection

    Private cnnBDOpeCdx As New SqlClient.SqlConnection
    Private cnnBDOpeMov As New SqlClient.SqlConnection

    'Declaro las conección para leer la bd de operación
    Private cnnBDOpeLeerMov As New SqlClient.SqlConnection
    Private cnnBDOpeGpo As New SqlClient.SqlConnection
    Private cnnBDOpeSel As New SqlClient.SqlConnection
    Private cnnBDOpeFec As New SqlClient.SqlConnection
    Private cnnBDOpePrv As New SqlClient.SqlConnection

    'Caso 1 para cargar combo de tipo de documentos
    Private dapTip As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Fill adds rows to a table already in the DataSet unless that table is cleared first, or
    ''' merges them by key when the table has one. A repeated search that skips the clear shows the
    ''' old rows too.
    ''' </summary>
    Private dasTip As New DataSet
    Private cmdTip As New SqlClient.SqlCommand
    Private strTip As String
    Private davTip As New DataView
    Private datTip As New DataTable

    'Caso 2 para cargar combo de Facturas) en los doctos del mismo tipo y mes
    Private dapIns As New SqlClient.SqlDataAdapter
    Private dasIns As New DataSet
    Private cmdIns As New SqlClient.SqlCommand
    Private strIns As String
    Private davIns As New DataView
    ''' <summary>
    ''' This stays Nothing until a command's ExecuteReader assigns it, and an open reader keeps its
    ''' connection busy for other commands until it is closed.
    ''' </summary>
    Private darIns As SqlClient.SqlDataReader
    Private datIns As New DataTable

    'Lectura de almacen si se tiene activado el manejo de almacenes en la empresa
    Private dapAlm As New SqlClient.SqlDataAdapter
    Private cmdAlm As New SqlClient.SqlCommand
    Private darAlm As SqlClient.SqlDataReader
    Private dasAlm As New DataSet
    Private strAlm As String

    'Caso 3 para cargar combo de proveedor en los doctos del mismo tipo, mes, cve (folio) 
    Private dapPrv As New SqlClient.SqlDataAdapter
    Private dasPrv As New DataSet
    Private cmdPrv As New SqlClient.SqlCommand
    Private strPrv As String
    Private davPrv As New DataView
    Private datPrv As New DataTable

    'Caso 4 Para leer completo en las suma
    Private dapSum As New SqlClient.SqlDataAdapter
    Private dasSum As New DataSet
    Private cmdSum As New SqlClient.SqlCommand
    Private strSum As String
    Private davSum As New DataView
    Private darSum As SqlClient.SqlDataReader
    Private datSum As New DataTable

    'Caso 5 Para las fechas de los documentos
    Private dapFec As New SqlClient.SqlDataAdapter
    Private dasFec As New DataSet
    Private cmdFec As New SqlClient.SqlCommand
    Private strFec As String
    Private davFec As New DataView
    Private datFec As New DataTable

    'Caso 6 Llena el grid
    Private dapCdx As New SqlClient.SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlClient.SqlCommand
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable
    Private darCdx As SqlClient.SqlDataReader
    Private davCdxA As New DataView

    'Caso 7 Llena el grid cuando tiene anulaciones
    Private dapCdx2 As New SqlClient.SqlDataAdapter
    Private dasCdx2 As New DataSet
    Private cmdCdx2 As New SqlClient.SqlCommand
    Private strCdx2 As String
    Private davCdx2 As New DataView
    Private datCdx2 As New DataTable
    Private darCdx2 As SqlClient.SqlDataReader

    'Para Llenar muchos documentos
    Private dapCdx3 As New SqlClient.SqlDataAdapter
    Private dasCdx3 As New DataSet
    Private cmdCdx3 As New SqlClient.SqlCommand
    Private strCdx3 As String
    Private davCdx3 As New DataView
    Private datCdx3 As New DataTable
    Private darCdx3 As SqlClient.SqlDataReader

    'Caso 8 Para Llenar los movimientos
    Private dapMov As New SqlClient.SqlDataAdapter
    Private dasMov As New DataSet
    Private cmdMov As New SqlClient.SqlCommand
    Private strMov As String
    Private davMov As New DataView
    Private datMov As New DataTable
    Private darMov As SqlClient.SqlDataReader

    'Caso 9 Para Leer los datos del grupo
    Private dapGpo As New SqlClient.SqlDataAdapter
    Private cmdGpo As New SqlClient.SqlCommand
    Private darGpo As SqlClient.SqlDataReader
    Private dasGpo As New DataSet
    Private strGpo As String

    'Caso 10 Para Cargar la selección
    Private dapSel As New SqlClient.SqlDataAdapter
    Private cmdSel As New SqlClient.SqlCommand
    Private darSel As SqlClient.SqlDataReader
    Private dasSel As New DataSet
    Private strSel As String

    'Variables utilizadas para determinar los tipos de docs en el movimiento que alteran el inventario
    Private dapCdxIns As New SqlClient.SqlDataAdapter
    Private dasCdxIns As New DataSet
    Private cmdCdxIns As New SqlClient.SqlCommand
    Private strCdxIns As String
    Private davCdxIns As New DataView
    Private datCdxIns As New DataTable

    'Para contar registros de la busqueda
    Private dapCdxIns2 As New SqlClient.SqlDataAdapter
    Private dasCdxIns2 As New DataSet
    Private cmdCdxIns2 As New SqlClient.SqlCommand
    Private strCdxIns2 As String
    Private davCdxIns2 As New DataView
    Private datCdxIns2 As New DataTable

    'Dataadapter para obtener el número de versión
    Private dapVersion As New SqlClient.SqlDataAdapter
    Private dasVersion As New DataSet
    Private cmdVersion As New SqlClient.SqlCommand
    Private darVersion As SqlClient.SqlDataReader
    Private strVersion As String

    'Declaro variable de la clase que se encarga de actualizar la bitácora de seguridad para el ejecutable
    Private claRegSeg As New AlviLio.claseRegistraSeguridad

    ' Objetos para leer - grabar (READ-WRITE)
    Private dr1 As DataRow
    Private dr2 As DataRow
    Private dr3 As DataRow
    Private dr4 As DataRow

    ''' <summary>
    ''' All of these start False.
    ''' </summary>
    Private bolExisteIns As Boolean
    Private BolExisteBas As Boolean
    Private bolExisteGpo As Boolean
    Private bolExisteSel As Boolean
    Private bolExisteAlm As Boolean
    Private bolError As Boolean
    Private intI As Integer
    Private intJ As Integer
    Private intReg As Integer
    Private intMes As Integer
    Private intKmes As Integer
    Private intMax As Integer
    ''' <summary>
    ''' These fields outlive each query on the same form, so any running sum must go back to zero
    ''' before a new one starts. Two searches that each total 100 would otherwise report 200.
    ''' </summary>
    Private decSub As Decimal
    Private decIva As Decimal
    Private decTot As Decimal
    Private decIvaIns As Decimal
    Private decMes As Decimal
    Private decAnu As Decimal
    Private strClave As String
    Private strGpoDes As String
    Private strSelDes As String
    Private strNomImg As String
    Private strTip1 As String
    Private strTip2 As String
    Private strNomAlm As String
    Private strOk As String
    ''' <summary>
    ''' The &amp; operator treats a Nothing string as empty, so joining these filters before they
    ''' are set adds nothing instead of failing.
    ''' </summary>
    Private strFiltro As String
    Private strFilNombre As String
    Private strFilTip As String
    Private strFilGpo As String
    Private strFilIns As String
    Private strFilNum As String
    Private strFilCam As String
    Private strFilMes As String
    Private strFilSel As String
    Private strFilFecha As String
    Private strFilRad As String
    Private strMsg As String
    Private strFilAlo As String
    Private strFilCc As String
    Private strCc As String
    Private strFechaIni As String
    Private strFechaFin As String
    Private strFecha1 As String
    Private strFecha2 As String
    Private strClaveIns As String
    Private strAlmX As String
    ''' <summary>
    ''' Until assigned, these hold DateTime.MinValue, not the current date.
    ''' </summary>
    Private datFecha1 As DateTime
    Private datFecha2 As DateTime
    Private datFecha As DateTime

    'Declaro variables para Grupos Especiales
    Private strFec1 As String
    Private strFec2 As String
    Private strTitRep As String
    Private strJ As String
    Private strAlmRep As String
    Private strDes As String
    Private strNum As String
    Private strFac As String
    Private strRep As String
    ''' <summary>
    ''' This holds five entries, indexes 0 to 4, and each is Nothing until assigned.
    ''' </summary>
    Private strGpoEsp() As String = New [String](4) {}
    Private Dg As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' This stays Nothing until a file is opened, and the stream holds the file handle until it is
    ''' closed.
    ''' </summary>
    Private fs As System.IO.FileStream
    Private br As System.IO.BinaryReader
    ''' <summary>
    ''' This starts True on every new instance of the form.
    ''' </summary>
    Private bLoad As Boolean = True
    Private Respuesta As Object
    Private strArch As String
    Private strLinea As String
    Private strPF As String
    Private strFechaG As String
    Private strNomPrv As String
    Private strMon As String
    Private strTipDes As String
    Private strCve As String
    Private strRef As String
    Private strUem As String
    Private decIvaDoc As Decimal
    Private decIvaMov As Decimal
    Private decIvaDif As Decimal
    Private decTc As Decimal
    Private decUni As Decimal
    Private decExt As Decimal
    Private decRetIsr As Decimal
    Private decRetIva As Decimal
    Private decIsr As Decimal
    Private decIeps As Decimal
    Private decTotTot As Decimal
    Private decSubTot As Decimal
    Private decPor As Decimal
    Private decFem As Decimal

    ''' <summary>
    ''' Mid(CurDir, 1, 2) keeps only the first two characters of the current directory, so a process
    ''' started in "D:\Programas\Sierra" gets "D:\SierraDocs". The value is fixed when the form is
    ''' created, and later changes of the current directory do not move it.
    ''' </summary>
    Private strPathDocs As String = Mid(CurDir, 1, 2) & "\SierraDocs"
    Private strDirUti As String = "\Utilerias SIERRA\Utilerias de Base de Datos SQL"
    ''' <summary>
    ''' This is only an empty process object. Nothing runs until its StartInfo is set and Start is
    ''' called.
    ''' </summary>
    Private proLoc As New Diagnostics.Process

#End Region

End Class
