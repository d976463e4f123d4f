' Drives the purchasing main form's menus and a few supporting database routines. Most menu
' handlers set shared module flags such as modStaRep, modTip, modRep, modAc or modBan, open a
' child form modally with ShowDialog, and then reset flags or re-run parameter and connection
' routines once the dialog returns. Actualizar_BcoSat writes a fixed RFC onto each of nine bank
' keys in OpeSatBan over one shared connection, running every statement through
' Actualizar_RfcBcoSat and Actualiza_BDOpe2. Leer_Instancias loads two license codes and two
' server-instance names from the PdvPrm parameter row, and the picNet click displays those names.
' The database helpers share form-level connection, command and adapter fields and the SQL text in
' strVersion, so strVersion must be set before they run and Actualiza_BDOpe2 needs cnnBDOpe
' already open.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmCom_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens cnnBDOpe once and keeps it open for all nine updates, because Actualizar_RfcBcoSat and
    ''' Actualiza_BDOpe2 use the open connection and never open or close it themselves; the
    ''' connection is closed and disposed only after the loop ends.
    ''' </summary>
    Private Sub Actualizar_BcoSat()
        cnnBDOpe.ConnectionString = modstrcnnBDOpe
        cnnBDOpe.Open()
        ' Each pass stores a key and RFC pair in the shared fields strCveBcoSat and strRfcBco and
        ' then calls Actualizar_RfcBcoSat, which reads those fields to build its UPDATE. Adding a
        ' pair means adding a Case and raising the loop's upper bound of 9. A failed UPDATE only
        ' sets bolError, and the loop moves on to the next pair.
        For intI = 1 To 9
            Select Case intI
                Case 1
                    strCveBcoSat = "062"
                    strRfcBco = "BAF950102JP5"
                    Actualizar_RfcBcoSat()
                Case 2
                    strCveBcoSat = "030"
                    strRfcBco = "BBA940707IE1"
                    Actualizar_RfcBcoSat()
                Case 3
                    strCveBcoSat = "036"
                    strRfcBco = "BII931004P61"
                    Actualizar_RfcBcoSat()
                Case 4
                    strCveBcoSat = "072"
                    strRfcBco = "BMN930209927"
                    Actualizar_RfcBcoSat()
                Case 5
                    strCveBcoSat = "002"
                    strRfcBco = "BNM840515VB1"
                    Actualizar_RfcBcoSat()
                Case 6
                    strCveBcoSat = "014"
                    strRfcBco = "BSM970519DU8"
                    Actualizar_RfcBcoSat()
                Case 7
                    strCveBcoSat = "012"
                    strRfcBco = "BBA830831LJ2"
                    Actualizar_RfcBcoSat()
                Case 8
                    strCveBcoSat = "021"
                    strRfcBco = "HMI950125KG8"
                    Actualizar_RfcBcoSat()
                Case 9
                    strCveBcoSat = "044"
                    strRfcBco = "SIN9412025I4"
                    Actualizar_RfcBcoSat()
            End Select
        Next intI
        cnnBDOpe.Close()
        cnnBDOpe.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the UPDATE from the current strCveBcoSat and strRfcBco, passing both through
    ''' PreparaStr, and runs it with Actualiza_BDOpe2 on the connection the caller opened. On the
    ''' first pass, for example, it sets OpeSatBan_Rfc on the row whose OpeSatBan_Cve matches "062".
    ''' </summary>
    Private Sub Actualizar_RfcBcoSat()
        Try
            ' The SQL is stored in the field strVersion because Actualiza_BDOpe2 executes whatever
            ' that field holds, so it must be assigned before that call.
            strVersion = "UPDATE " &
                         "OpeSatBan " &
                     "SET " &
                         "OpeSatBan_Rfc = " & PreparaStr(strRfcBco) &
                     " WHERE " &
                         "OpeSatBan_Cve = " & PreparaStr(strCveBcoSat)
            ' Setting UpdateCommand on the adapter executes nothing by itself; the row is changed
            ' only by ExecuteNonQuery inside Actualiza_BDOpe2.
            dapBco.UpdateCommand = New SqlCommand(strVersion, cnnBDOpe)
            strDatos = strVersion
            Actualiza_BDOpe2()
        Catch ex As Exception
            ' The text comes from the legacy Err object. Actualiza_BDOpe2 catches its own
            ' exceptions, so this box appears only for errors raised outside that call.
            MessageBox.Show("Error al modificar bancos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapBco.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the connection string, opens cnnBDOpe, runs strVersion, and always closes and disposes
    ''' the connection in Finally. Callers must therefore not have cnnBDOpe open beforehand and
    ''' cannot expect it open afterwards. The result is reported only through bolError: False once
    ''' the statement runs, True on any exception, with a beep and no message.
    ''' </summary>
    Private Sub Actualiza_BDOpe()   'Se usa para insertar un nuevo renglon en tablas de operacion (versiones)
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' Only cmdVersion is executed. The InsertCommand assigned to dapVersion holds the same
            ' text but is not run here.
            cmdVersion = New SqlCommand(strVersion, cnnBDOpe)
            dapVersion.InsertCommand = New SqlCommand(strVersion, cnnBDOpe)
            cmdVersion.ExecuteNonQuery()
            bolError = False
        Catch ex As Exception
            Beep()
            bolError = True
        Finally
            dapVersion.Dispose()
            cmdVersion.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Works like Actualiza_BDOpe but never opens or closes cnnBDOpe, so a caller can run many
    ''' statements on one open connection, as Actualizar_BcoSat does. If the connection is closed,
    ''' ExecuteNonQuery throws, and the bare Catch turns that into bolError = True.
    ''' </summary>
    Private Sub Actualiza_BDOpe2()
        Try
            cmdVersion = New SqlCommand(strVersion, cnnBDOpe)
            dapVersion.InsertCommand = New SqlCommand(strVersion, cnnBDOpe)
            cmdVersion.ExecuteNonQuery()
            bolError = False
        Catch
            bolError = True
        Finally
            dapVersion.Dispose()
            cmdVersion.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the PdvPrm row with key "0001" over its own cnnBDPdv connection. It cuts two license
    ''' codes from the text in column 75 and takes two instance names from columns 91 and 92. All
    ''' four fields are cleared first, so a missing row or a failed read leaves them empty rather
    ''' than holding earlier values.
    ''' </summary>
    Private Sub Leer_Instancias()
        Try
            strLicCnt = ""
            strLicCxp = ""
            strSvrCxp = ""
            strSvrCnt = ""
            cnnBDPdv.ConnectionString = modstrcnnBDPdv
            cnnBDPdv.Open()
            ' SELECT * is read by ordinal position below, so the code depends on the table's
            ' column order; adding or moving columns before index 92 would shift what each
            ' GetString returns.
            strPdv = "SELECT * FROM PdvPrm WHERE PdvPrm_Cve = " & PreparaStr("0001")
            cmdPdv = New SqlCommand(strPdv, cnnBDPdv)
            dapPdv.SelectCommand = New SqlCommand(strPdv, cnnBDPdv)
            darPdv = cmdPdv.ExecuteReader
            If darPdv.HasRows Then
                ' Read is called only once, so only the first matching row is used.
                If darPdv.Read Then
                    Try
                        ' If column 75 is NULL or not text, GetString throws and mVecLic becomes
                        ' 90 spaces, which makes both license substrings trim to empty strings.
                        mVecLic = darPdv.GetString(75)
                    Catch ex As Exception
                        mVecLic = StrDup(90, " ")
                    End Try
                    Try
                        'Licencia Cuentas por Pagar
                        strLicCxp = Mid(mVecLic, 55, 6).Trim
                    Catch ex As Exception
                        strLicCxp = ""
                    End Try
                    Try
                        ' Mid is 1-based, so this takes characters 61 to 66 and the line above
                        ' takes 55 to 60. With a 70-character value, for example, each gets six
                        ' characters before Trim. If the text is shorter than the start position,
                        ' Mid returns an empty string rather than throwing.
                        strLicCnt = Mid(mVecLic, 61, 6).Trim
                    Catch ex As Exception
                        strLicCnt = ""
                    End Try
                    Try
                        ' A NULL or non-text column 91 or 92 leaves the instance name empty; the
                        ' picNet click then shows a blank server for that database.
                        strSvrCxp = darPdv.GetString(91).Trim
                    Catch ex As Exception
                        strSvrCxp = ""
                    End Try
                    Try
                        strSvrCnt = darPdv.GetString(92).Trim
                    Catch ex As Exception
                        strSvrCnt = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            ' A connection or query error shows only the exception message, and the four fields
            ' keep the empty values set at the start.
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPdv.Dispose()
            dapPdv.Dispose()
            darPdv.Close()
            cnnBDPdv.Close()
            cnnBDPdv.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists each database name with the server it is shown against. The modstrBDPdv, modstrBDOpe
    ''' and modstrBDDot names use modSvrSql, while modstrBDCxp and modstrBDCnt use strSvrCxp and
    ''' strSvrCnt from Leer_Instancias, so those two appear blank until that routine has filled
    ''' them.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNet.Click
        MessageBox.Show(modstrBDPdv & "  " & "-" & "  " & modSvrSql & vbCr &
                        vbCr &
                        modstrBDOpe & "  " & "-" & "  " & modSvrSql & vbCr &
                        vbCr &
                        modstrBDCxp & "  " & "-" & "  " & strSvrCxp & vbCr &
                        vbCr &
                        modstrBDCnt & "  " & "-" & "  " & strSvrCnt & vbCr &
                        vbCr &
                        modstrBDDot & "  " & "-" & "  " & modSvrSql, "Conexiones. BD e Instancia")
    End Sub

    Private Sub ComprasToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ComprasToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        ' Character 120 of modVecCom (1-based) equal to "1" makes Leer_Parametros run before the
        ' purchases form opens. If modVecCom is shorter than 120 characters, Mid returns "" and
        ' the parameters are not re-read.
        If Mid(modVecCom, 120, 1) = "1" Then Leer_Parametros()
        Dim frm As New frmCom_Compras
        frm.ShowDialog()
        ' Conexion_a_Contabilidad runs only after the modal purchases dialog has returned.
        Conexion_a_Contabilidad()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub OrdenDeCompraToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OrdenDeCompraToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_OrdenesDeCompra
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub InsumosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles InsumosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        ' Character 47 of modVecCom chooses the capture form: "1" opens frmCom_AltaInsMpCto, and
        ' any other value, including the empty result for a shorter string, opens
        ' frmCom_AltaInsMp.
        If Mid(modVecCom, 47, 1) = "1" Then
            Dim frm As New frmCom_AltaInsMpCto
            frm.ShowDialog()
        Else
            Dim frm As New frmCom_AltaInsMp
            frm.ShowDialog()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ProveedoresToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ProveedoresToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AltaProv
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AlmacenesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AlmacenesToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AltaAlmacen
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub CiudadesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CiudadesToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AltaCiudades
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub TablasDeIvaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TablasDeIvaToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AltIva
        frm.ShowDialog()
        ' Leer_Parametros runs after the IVA tables dialog closes, so parameters are read again
        ' once that form has finished.
        Leer_Parametros()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub GruposToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GruposToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AltaGrupos
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub SeleccionesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SeleccionesToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AltaSel2
        ' modAc is set to 0 both before and after the dialog. The same frmCom_AltaSel2 form is
        ' opened elsewhere with modAc = 2, so zeroing it here keeps that value from carrying into
        ' this entry.
        modAc = 0
        frm.ShowDialog()
        modAc = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AgrupacionesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AgrupacionesToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AltaAgrupaciones
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub InsumosToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles InsumosToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultaInsumos
        ' modStaRep is 1 only while the consultation form is open and goes back to 0 after
        ' ShowDialog returns, the same pattern the other query handlers follow. modTip = 4 is set
        ' by this handler alone.
        modStaRep = 1
        modTip = 4
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ProveedoresToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ProveedoresToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultaProveedores
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AlmacenesToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles AlmacenesToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultaAlmacen
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub CiudadesToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles CiudadesToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultaCiudades
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub TablasDeIvaToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles TablasDeIvaToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarIvas
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub GruposToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles GruposToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultaGrupos
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub SeleccionesToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles SeleccionesToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultaSelecciones
        modStaRep = 1
        modAc = 0
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AgrupacionesToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles AgrupacionesToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarAgrupaciones
        modStaRep = 1
        ' modBan is zeroed only in this handler, before the groupings query form opens.
        modBan = 0
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PorImporteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PorImporteToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        ' Every frmCom_ConsultarCompras entry with modTip = 0 differs only in modRep: PorImporte
        ' 10, PorProveedor 11, PorFecha 12, PorInsumo 13, PorFactura 14, ProveedoresPorInsumo 20,
        ' InsumosPorProveedor 21, PorGrupo 22, PorClasificación 23 and PorTipoDeIva 38. A new
        ' entry on this form needs its own modRep value.
        Dim frm As New frmCom_ConsultarCompras
        modTip = 0
        modRep = 10
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PorFechaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PorFechaToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarCompras
        modTip = 0
        modRep = 12
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PorProveedorToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PorProveedorToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarCompras
        modTip = 0
        modRep = 11
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PorInsumoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PorInsumoToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarCompras
        modTip = 0
        modRep = 13
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PorFacturaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PorFacturaToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarCompras
        modTip = 0
        modRep = 14
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PorGrupoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PorGrupoToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarCompras
        modTip = 0
        modRep = 22
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PorClasificaciónToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PorClasificaciónToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarCompras
        modTip = 0
        modRep = 23
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PorTipoDeIvaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PorTipoDeIvaToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarCompras
        modTip = 0
        modRep = 38
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PorInsumoToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles PorInsumoToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        ' The frmCom_ConsultarAnualIns entries all set modTip = 5 and select the report through
        ' modRep: 29 to 32 for the four annual groupings and 28 for Comprasugerida.
        Dim frm As New frmCom_ConsultarAnualIns
        modTip = 5
        modRep = 29
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
    End Sub

    Private Sub PorProveedorToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles PorProveedorToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarAnualIns
        modTip = 5
        modRep = 30
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
    End Sub

    Private Sub PorGrupoToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles PorGrupoToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarAnualIns
        modTip = 5
        modRep = 31
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
    End Sub

    Private Sub PorClasificaciónToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles PorClasificaciónToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarAnualIns
        modTip = 5
        modRep = 32
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
    End Sub

    Private Sub ProveedoresPorInsumoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ProveedoresPorInsumoToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarCompras
        modTip = 0
        modRep = 20
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub InsumosPorProveedorToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles InsumosPorProveedorToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarCompras
        modTip = 0
        modRep = 21
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PorRangoDeFechasToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PorRangoDeFechasToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarCompras
        ' This entry opens frmCom_ConsultarCompras with modTip = 5 instead of 0, as
        ' UltimoCambioEnCostos does with modRep = 26.
        modTip = 5
        modRep = 24
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub UltimoCambioEnCostosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UltimoCambioEnCostosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarCompras
        modTip = 5
        modRep = 26
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
    End Sub

    Private Sub ComprasugeridaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ComprasugeridaToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarAnualIns
        modTip = 5
        modRep = 28
        modStaRep = 1
        frm.ShowDialog()
        modStaRep = 0
    End Sub

    Private Sub FacturasDeCompraToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FacturasDeCompraToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ReimprimeFac
        ' The reprint and order query entries zero modRep and modTip and set modStaRep = 1, but do
        ' not set modStaRep back to 0, so it stays 1 after the dialog returns until another
        ' handler changes it.
        modRep = 0
        modTip = 0
        modStaRep = 1
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub OrdenesDeCompraToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OrdenesDeCompraToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ConsultarOrdCom
        modRep = 0
        modTip = 0
        modStaRep = 1
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ParámetrosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ParámetrosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ManParametros
        frm.ShowDialog()
        ' Conexion_a_Contabilidad and then Conexion_a_Cxp run only after the parameters dialog has
        ' returned.
        Conexion_a_Contabilidad()
        Conexion_a_Cxp()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PeríodoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PeríodoToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ManPeriodo
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub CuentasParaAplicaciónContableToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CuentasParaAplicaciónContableToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ManCtaIva
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ALtaDeZonasToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ALtaDeZonasToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AltaZona
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AltaDeGruposParaPólizaDeComprasToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AltaDeGruposParaPólizaDeComprasToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AltaSel2
        ' Opens the same frmCom_AltaSel2 as SeleccionesToolStripMenuItem but with modAc = 2; the
        ' reset to 0 afterwards restores the value that handler sets.
        modAc = 2           'Clasificacion numerica
        frm.ShowDialog()
        modAc = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AsignarGrupoAInsumosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AsignarGrupoAInsumosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AsignarGpo
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub DefinirTablaParaAplicaciónContableToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DefinirTablaParaAplicaciónContableToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AltaTabRef2
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub GrupoAInsumosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GrupoAInsumosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ManAsiGpo
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub SeleccionesAInsumosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SeleccionesAInsumosToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ManAsiSel
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub FacturasDeCompraToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles FacturasDeCompraToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        ' The maintenance forms from here to the end take no module flags: each is opened modally,
        ' and only the cursor is changed around it.
        Dim frm As New frmCom_ManModCom
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub OrdenesDeCompraToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles OrdenesDeCompraToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_ManModOrdCom
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ClasificaciónContableToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ClasificaciónContableToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New frmCom_AltaTipos
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub

End Class
