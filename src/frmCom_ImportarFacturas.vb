' Declares the form's controls as fields: labels that show values and totals, two DataGrid views
' with table and column styles, text boxes, date pickers, a combo box, radio buttons, context
' menus and a progress bar. Every field is Friend WithEvents, so any method that names one in a
' Handles clause stays attached to whatever control instance the field holds, even after the field
' is reassigned.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.ServiceModel
Imports dllMensajeria

Partial Public Class frmCom_ImportarFacturas
    Inherits System.Windows.Forms.Form

#Region "CONTORLES ADD DESIGNER"
    ''' <summary>
    ''' Draws a blinking icon next to whichever control SetError is called for, with the given
    ''' message as the icon's tooltip; one provider can serve every input on the form.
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
    ''' <summary>
    ''' Radio buttons that share a parent container clear each other automatically, so radD and radP
    ''' switch each other off only when both sit in the same group box.
    ''' </summary>
    Friend WithEvents radD As System.Windows.Forms.RadioButton
    Friend WithEvents radP As System.Windows.Forms.RadioButton
    Friend WithEvents lblPrv As System.Windows.Forms.Label
    Friend WithEvents fraMon As System.Windows.Forms.GroupBox
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Friend WithEvents lblSub As System.Windows.Forms.Label
    ''' <summary>
    ''' These ContextMenu and MenuItem pairs are the older menu classes; a menu appears only after
    ''' it is assigned to a control's ContextMenu property, and each item acts through its Click
    ''' event.
    ''' </summary>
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
    ''' A DataGrid uses a DataGridTableStyle only when the style's MappingName equals the name of
    ''' the bound table; otherwise it builds default columns from the data.
    ''' </summary>
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' Insumo through Extension are the column styles declared for this table style, and a column
    ''' style whose MappingName matches no column of the bound table is not displayed.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Insumo As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cantidad As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unidad As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitario As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Extension As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmnuIns As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIns As System.Windows.Forms.MenuItem
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents TablaIva As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents cmnuCom As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConCom As System.Windows.Forms.MenuItem
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    ''' <summary>
    ''' These fields are typed as Label even though their prefixes suggest input controls, so the
    ''' user cannot edit them; code writes their Text, and anything read back is a string that must
    ''' be parsed before it is used as a number or date.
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
    ''' <summary>
    ''' A free-text input; unlike the labels above, its contents come from the user and can hold any
    ''' characters.
    ''' </summary>
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' Value is a DateTime that carries the time of day as well as the date, so comparisons between
    ''' the two pickers see both parts.
    ''' </summary>
    Friend WithEvents dtpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' The second table style, with the Fecha through Total columns declared below it; the same
    ''' MappingName rules apply as for the first.
    ''' </summary>
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Fecha As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Factura As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Numero As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombreProveedor As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Subtotal As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Iva As AlviLio.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Total As AlviLio.DataGridTextBoxColumnNoActiveCell
    ''' <summary>
    ''' The only ComboBox here; SelectedIndex is -1 while no item is chosen, and SelectedItem is
    ''' then Nothing.
    ''' </summary>
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lblImporteTexto As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFactura As System.Windows.Forms.TextBox
    Friend WithEvents lblPol As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting Value outside the range from Minimum to Maximum raises an
    ''' ArgumentOutOfRangeException, so the step count must fit the range set on the bar.
    ''' </summary>
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblTotalTit As System.Windows.Forms.Label
    Friend WithEvents LblIvaTit As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblRetIvaTit As System.Windows.Forms.Label
    Friend WithEvents lblRetIva As System.Windows.Forms.Label
    Friend WithEvents lblRetIsrTit As System.Windows.Forms.Label
    Friend WithEvents lblRetIsr As System.Windows.Forms.Label
    Friend WithEvents lblMon As System.Windows.Forms.Label
    Friend WithEvents lblPorIva As System.Windows.Forms.Label
    Friend WithEvents fraTipFac As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
#End Region
End Class
