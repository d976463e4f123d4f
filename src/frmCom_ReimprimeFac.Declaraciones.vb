Imports System.Data.SqlClient

Partial Public Class frmCom_ReimprimeFac
    Inherits System.Windows.Forms.Form

    ' *** Objetos de conexion con la BD Operativa empresa 1 ***
    Dim claExhibeLogo As New claseExhibeLogo
    Dim proLoc As New Process
    ''' <summary>
    ''' Each connection is a separate instance created with no connection string. Each one needs its
    ''' own string and must be opened on its own before a command that uses it runs.
    ''' </summary>
    Dim cnnBDOpe As New SqlConnection
    Dim cnnBDOpe2 As New SqlConnection
    Dim cnnBDCxp As New SqlConnection
    Dim cnnBDOpeFol As New SqlConnection
    Dim cnnBDEti As New SqlConnection
    Dim cnnBDOpePrv As New SqlConnection
    Dim cnnBDOpePrvCorp As New SqlConnection
    Dim cnnBDOpeCom As New SqlConnection
    Dim cnnBDOpeDoc As New SqlConnection
    Dim cnnBDOpeCdx As New SqlConnection
    Dim cnnBDOpeCdxIns As New SqlConnection
    Dim cnnBDOpePorIva As New SqlConnection
    Dim cnnBDOpeIva As New SqlConnection
    Dim cnnBDOpeAlm As New SqlConnection
    Dim cnnBDOpeCiu As New SqlConnection
    Dim cnnBDOpeFec As New SqlConnection
    Dim cnnBDTip As New SqlConnection 'Conexion a Tipos de Compras
    Dim claImpTxt As New claseImporteAtexto

    ' *** Adaptadores e información para consultar la BD *** 
    Dim dapFec As New SqlDataAdapter
    Dim dasFec As New DataSet
    Dim cmdFec As New SqlCommand
    Dim davFec As New DataView
    Dim datFec As New DataTable
    Dim cmdSum As New SqlCommand
    Dim dapIns As New SqlDataAdapter 'Representa un conjunto de comandos y una conexión a una BD
    Dim cmdIns As New SqlCommand
    Dim dasIns As New DataSet
    Dim dapFol As New SqlDataAdapter
    Dim cmdFol As New SqlCommand
    Dim dasFol As New DataSet
    Dim davCdx As New DataView
    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim datCdx As New DataTable
    Dim cmdCdx As New SqlCommand
    Dim davEti As New DataView
    Dim dapEti As New SqlDataAdapter
    Dim dasEti As New DataSet
    Dim datEti As New DataTable
    Dim cmdEti As New SqlCommand
    Dim davTip As New DataView
    Dim dapTip As New SqlDataAdapter
    Dim dasTip As New DataSet
    Dim datTip As New DataTable
    Dim cmdTip As New SqlCommand
    Dim davCdxIns As New DataView
    Dim dapCdxIns As New SqlDataAdapter
    Dim dasCdxIns As New DataSet
    Dim datCdxIns As New DataTable
    Dim cmdCdxIns As New SqlCommand

    Dim dapAlm As New SqlDataAdapter
    Dim cmdAlm As New SqlCommand
    Dim dasAlm As New DataSet

    Dim davDoc As New DataView   'Representa una vista de los datos contenidos en un DataTable
    Dim dapDoc As New SqlDataAdapter
    Dim dasDoc As New DataSet
    Dim datDoc As New DataTable
    Dim cmdDoc As New SqlCommand 'Realiza instrucciones SQL
    Dim dapCompras As New SqlDataAdapter
    Dim cmdCompras As New SqlCommand
    Dim dasCompras As New DataSet
    Dim dapCiudades As New SqlDataAdapter
    Dim cmdCiudades As New SqlCommand
    Dim davAud As New DataView
    Dim dapAud As New SqlDataAdapter
    Dim dasAud As New DataSet
    Dim datAud As New DataTable
    Dim cmdAud As New SqlCommand
    Dim cmdDatos As New SqlClient.SqlCommand

    Dim cmdIva As New SqlCommand
    Dim dasIva As New DataSet
    Dim dapIva As New SqlDataAdapter
    Dim cmdPorIva As New SqlCommand 'Consulta el Impuesto al Valor Agregado
    Dim dasPorIva As New DataSet
    Dim dapPorIva As New SqlDataAdapter

    '*** Adaptador para la tabla de Proveedores */
    Dim dapProveedores As New SqlDataAdapter
    Dim cmdProveedores As New SqlCommand
    Dim dasProveedores As New DataSet

    Dim dapSel As New SqlDataAdapter 'Representa un conjunto de comandos y una conexión a una BD
    Dim cmdSel As New SqlCommand
    Dim dasSel As New DataSet
    Dim datSel As New DataTable 'Representa una tabla de datos en memoria
    Dim davSel As New DataView

    Dim dapGpo As New SqlDataAdapter 'Representa un conjunto de comandos y una conexión a una BD
    Dim cmdGpo As New SqlCommand 'Representa una Transacct-SQl a ejecutar en la BD
    Dim dasGpo As New DataSet

    ''' <summary>
    ''' The upper bound of 10 gives eleven message slots, indexes 0 to 10.
    ''' </summary>
    Dim MsgErr(10) As String
    Dim strZfac As String = "ZFACTURA"

    ''' <summary>
    ''' VB declares an array by its upper bound, so ctrlSel holds 11 check boxes, indexes 0 to 10.
    ''' intMax is that upper bound and strMax is the same number zero-padded to three digits, so all
    ''' three must change together.
    ''' </summary>
    Dim ctrlSel(10) As CheckBox, intMax As Integer = 10, strMax As String = "010"

    ''' <summary>
    ''' This holds the upper bound of ctrlMenu, not the count: ctrlMenu(3) has four slots, indexes 0
    ''' to 3.
    ''' </summary>
    Dim intMaxOpc As Integer = 3 'Número máximo de opciones de la base de datos
    Dim ctrlMenu(3) As MenuItem 'Arreglo de menus

    Dim strDirSie As String = "\Sistemas ALFA"

    ''' <summary>
    ''' Each buffer holds 256 bytes, indexes 0 to 255.
    ''' </summary>
    Dim bytImg1(255) As Byte, bytImg2(255) As Byte
    ''' <summary>
    ''' Six Decimal slots, indexes 0 to 5.
    ''' </summary>
    Dim vecTip(5) As Decimal 'Almacena los Ivas y Localidades

    Dim claRegSeg As New claseRegistraSeguridad

    ''' <summary>
    ''' InitializeComponent must run first. Until it does, every WithEvents control field is
    ''' Nothing, and touching one throws NullReferenceException.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. From the finalizer, other managed
        ' objects may already be collected, so components is released only on this path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Form call runs on both paths, after the owned components are released.
        MyBase.Dispose(disposing)
    End Sub

End Class
