' Sets up this form's date pickers, reads the operating month from the parameter table, shows its
' Spanish name, and handles the delete, print and recalculate toolbar buttons. Leer_Parametros
' fills modMesOpe, which Nombre_Mes and Inicializar_Fechas then read. Inicializar_Fechas calls
' Calcular_UltDia to set modDia before using it as a month's last day. The print handler passes
' its settings through shared module variables that the report form reads, then records the
' action.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data
Imports System.Windows.Forms

Partial Public Class frmCom_ManBorFac
    Inherits System.Windows.Forms.Form

#Region "Declaracion de Variables"

#End Region

#Region "Procedimientos"

    ''' <summary>
    ''' Limits both pickers to the operating month, ending today when the system month equals the
    ''' operating month.
    ''' </summary>
    Private Sub Inicializar_Fechas()

        intMes = Val(modMesOpe)
        Calcular_UltDia()

        ' The pickers are widened to the whole year before being narrowed. This keeps a new
        ' MinDate from landing above an older, tighter MaxDate, which a DateTimePicker rejects
        ' with an exception.
        dtpFechaIni.MinDate = New Date(modAno, 1, 1)
        dtpFechaIni.MaxDate = New Date(modAno, 12, 31)

        dtpFechaFin.MinDate = New Date(modAno, 1, 1)
        dtpFechaFin.MaxDate = New Date(modAno, 12, 31)
        If Val(Today.Month.ToString) = Val(modMesOpe) Then
            dtpFechaIni.MinDate = New Date(modAno, Val(modMesOpe), 1)
            dtpFechaIni.MaxDate = Today.Date
        Else
            dtpFechaIni.MinDate = New Date(modAno, Val(strPeriodo), 1)
            dtpFechaIni.MaxDate = New Date(modAno, Val(strPeriodo), modDia)
        End If
        dtpFechaIni.Text = New Date(modAno, Val(strPeriodo), 1).ToShortDateString

        dtpFechaFin.MinDate = New Date(modAno, 1, 1)
        dtpFechaFin.MaxDate = New Date(modAno, 12, 31)
        If Val(Today.Month.ToString) = Val(modMesOpe) Then
            dtpFechaFin.MinDate = New Date(modAno, Val(modMesOpe), 1)
            dtpFechaFin.MaxDate = Today.Date
            dtpFechaFin.Text = Today.ToShortDateString
        Else
            dtpFechaFin.MinDate = New Date(modAno, Val(strPeriodo), 1)
            dtpFechaFin.MaxDate = New Date(modAno, Val(strPeriodo), modDia)
            dtpFechaFin.Text = New Date(modAno, Val(strPeriodo), modDia).ToShortDateString
        End If

    End Sub


    ''' <summary>
    ''' Sets modDia to the last day of month intMes in year modAno. For example, February 2024 gives
    ''' (2024 - 1900) Mod 4 = 0, so 29. A month outside 1 to 12 leaves modDia unchanged.
    ''' </summary>
    Private Sub Calcular_UltDia()
        Dim intResult As Double
        strAno = modAno
        Select Case intMes
            Case 1, 3, 5, 7, 8, 10, 12
                modDia = 31
            Case 4, 6, 9, 11
                modDia = 30
            Case 2
                intResult = (Val(strAno) - 1900) Mod 4
                If intResult = 0 Then
                    modDia = 29
                Else
                    modDia = 28
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Reads the record with key "0001". Column index 7 holds the operating month.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            bolExisteRegistro = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strPrm = "SELECT * FROM OpePrm WHERE OpePrm_Cve = " & PreparaStr("0001")

            cmdOpe = New SqlCommand(strPrm, cnnBDOpe)
            dapOpe.SelectCommand = New SqlCommand(strPrm, cnnBDOpe)
            darOpe = cmdOpe.ExecuteReader
            ' The loop body runs at most once because of Exit Do. If there are no rows, the loop
            ' is skipped and bolExisteRegistro stays False.
            Do While darOpe.HasRows
                If darOpe.Read = True Then
                    Try
                        modMesOpe = darOpe.GetString(7).Trim
                        ' Left-pads the month to two characters, so "3" becomes "03". A
                        ' two-character value gets StrDup(0, "0"), which is empty. Any read error
                        ' falls back to "01".
                        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim
                    Catch ex As Exception
                        modMesOpe = "01"
                    End Try
                    Nombre_Mes()
                    modNomMes = strNomMes
                    bolExisteRegistro = True
                End If
                Exit Do
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdOpe.Dispose()
            dapOpe.Dispose()
            darOpe.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Maps the numeric month to its Spanish name and shows it. For any other value, strNomMes
    ''' keeps its previous contents.
    ''' </summary>
    Private Sub Nombre_Mes()

        Select Case Val(modMesOpe)
            Case 1
                strNomMes = "Enero"
            Case 2
                strNomMes = "Febrero"
            Case 3
                strNomMes = "Marzo"
            Case 4
                strNomMes = "Abril"
            Case 5
                strNomMes = "Mayo"
            Case 6
                strNomMes = "Junio"
            Case 7
                strNomMes = "Julio"
            Case 8
                strNomMes = "Agosto"
            Case 9
                strNomMes = "Septiembre"
            Case 10
                strNomMes = "Octubre"
            Case 11
                strNomMes = "Noviembre"
            Case 12
                strNomMes = "Diciembre"
        End Select
        lblNomMes.Text = strNomMes

    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        Proceso_borrar()
    End Sub

    ''' <summary>
    ''' Currency, tax total, report number 15 and the data view go to the report form through module
    ''' variables, so they must be set before ShowDialog.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click

        Cursor.Current = Cursors.WaitCursor
        If radP.Checked = True Then
            modMoneda = "PESOS"
        Else
            modMoneda = "DOLARES"
        End If

        modDecIva = decTotIva
        modStaRei = "R"
        mInf = 1
        mInfo = ""
        mTipFacRep = "0"
        modClavePol = ""
        modCc = ""

        modRep = 15
        modDataView = davCdxIns

        Dim x = New frmCom_ImpReportes
        x.ShowDialog()
        x.Dispose()
        Cursor.Current = Cursors.Default
        ' After the report dialog closes, the print is logged as a type "R" activity naming the
        ' invoice, date and supplier.
        strTipo = "R"
        strActividad = "Reporte: Compra , " & txtFac.Text & ", " & dtpFec.Text & txtPrv.Text & "  " & lblPrv.Text.Trim
        Registra_seguridad()

    End Sub

    ''' <summary>
    ''' Runs Carga_Subtotal, Procesa_grid and Exhibe_Factura in that order, then disables the button
    ''' so the calculation cannot be started again right away.
    ''' </summary>
    Private Sub CalcularToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcularToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Carga_Subtotal()
        Procesa_grid()
        Exhibe_Factura()
        CalcularToolStripButton.Enabled = False
        Cursor.Current = Cursors.Default
    End Sub


#End Region

End Class
