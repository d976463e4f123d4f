Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class frmCom_Compras
    Inherits System.Windows.Forms.Form

    Private Sub Registra_Cdx2()
        For intJ = 0 To davCdxIns.Count - 1
            dr3 = dasCdxIns.Tables("tblCdxIns").Rows(intJ)
            strClaveIns = dr3.Item("aIns")
            lblIns.Text = dr3.Item("aTxt")
            Try
                decCan = dr3.Item("aCan")
            Catch exCan As Exception
                decCan = 0
            End Try
            txtCan.Text = decCan

            Try
                decFem = dr3.Item("aFem")
            Catch exFem As Exception
                ' A missing factor means 1, so quantity and cost stay as read unless position 173
                ' of modVecCom forces the conversion.
                decFem = 1
            End Try

            Try
                strUem = dr3.Item("aUem")
            Catch exUem As Exception
                ' strUco is only set further down from aUco, so a row without aUem takes the
                ' purchase unit of the previous row.
                strUem = strUco
            End Try


            Try
                decSur = dr3.Item("aSur")
            Catch exSur As Exception
                decSur = 0
            End Try
            ' Quantity is net of returns. txtCan keeps the net figure even when it is negative,
            ' while decCan is clamped to 0, so the row is skipped below.
            decCan = decCan - decSur
            txtCan.Text = decCan
            If decCan < 0 Then
                decCan = 0
            End If

            lblUni.Text = dr3.Item("aUco")
            strUco = lblUni.Text

            Try
                decUni = dr3.Item("aUni")
            Catch exUni As Exception
                decUni = 0
            End Try
            txtUni.Text = decUni
            ' When position 125 of modVecCom is "1", the unit cost is taken from the item catalog.
            ' Otherwise aExt is read from the row.
            If Mid(modVecCom, 125, 1) = "1" Then
                Leer_Ins3()
            Else
                Try
                    decExt = dr3.Item("aExt")
                Catch exLein As Exception
                    decExt = 0
                End Try
            End If
            strTiv = dr3.Item("aTiv")

            If decCan <> 0 Then
                If Mid(modVecCom, 173, 1) = "1" Or decFem > 1 Then
                    ' Converts to purchase units and keeps the line total unchanged: 24 received
                    ' at 2.50 with factor 12 gives 2 at 30.00. Returns are divided by the same
                    ' factor.
                    decCan = CDec(txtCan.Text) / decFem
                    txtCan.Text = decCan
                    decUni = CDec(txtUni.Text) * decFem
                    txtUni.Text = decUni
                    decSur = decSur / decFem
                End If
                Registra_EnGrid()
            End If
        Next
    End Sub

    Private Sub Leer_Ins3()
        Try
            bolExisteIns = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @Cve"
            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            cmdIns.Parameters.AddWithValue("@Cve", strClaveIns)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand.Parameters.AddWithValue("@Cve", strClaveIns)
            darIns = cmdIns.ExecuteReader()

            If darIns.HasRows Then
                If darIns.Read() Then
                    Try
                        ' The cost is read from column ordinal 4 of OpeIns, so it depends on that
                        ' table's column order. A null or non-decimal value gives cost 0.
                        decUni = darIns.GetDecimal(4)
                    Catch exSinCosto As Exception
                        decUni = 0
                    End Try

                    bolExisteIns = True
                Else
                    strDes = ""
                    decCan = 0
                    strUni = ""
                    decUni = 0
                End If
            Else
                strDes = ""
                ' An item not found in OpeIns gets quantity 0, so Registra_Cdx2 does not register
                ' that row.
                decCan = 0
                strUni = ""
                decUni = 0
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            darIns.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every check passes. Each Exit Function returns False. bolStaErr is
    ''' set only for account failures, not for a missing warehouse, supplier or invoice number.
    ''' </summary>
    Private Function Validar_CtaContab_AlmCliPrv() As Boolean
        Leer_Almacen()
        If bolExisteAlm = True Then
            ErrorProv.SetError(txtAlm, "")
            ' Account checks apply only when modStaCnx is "1". Otherwise existence and the invoice
            ' number are the only requirements.
            If modStaCnx = "1" Then
                If Len(strCtaAlm) Then
                    ErrorProv.SetError(txtAlm, "")
                Else
                    Beep()
                    ErrorProv.SetError(txtAlm, "El almacén no tiene asignada cuenta contable")
                    txtAlm.Focus()
                    Exit Function
                End If
            End If
        Else
            Beep()
            ErrorProv.SetError(txtAlm, "No existe el almacen")
            Exit Function
        End If

        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFac, "Debe indicar un número de factura.")
            Exit Function
        Else
            ErrorProv.SetError(txtFac, "")
        End If

        Leer_Prv()
        If bolExistePrv = True Then
            If modStaCnx = "1" Then
                ErrorProv.SetError(txtPrv, "")
                If Len(strCtaPrv) Then
                    ErrorProv.SetError(txtPrv, "")
                    ' With radP the supplier must have no complementary account. With radD,
                    ' checked below, it must have one. The messages tie these to national currency
                    ' and dollars.
                    If radP.Checked = True Then
                        If Len(strCtaPrv2) Then
                            Beep()
                            ErrorProv.SetError(txtPrv, "El proveedor tiene asignada cuenta contable complementaria.")
                            System.Windows.Forms.MessageBox.Show("El proveedor tiene asignada cuenta contable complementaria," + vbCr + "o no es proveedor en moneda nacional.", "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            txtPrv.Focus()
                            bolStaErr = True
                            Exit Function
                        Else
                            ErrorProv.SetError(txtPrv, "")
                        End If
                    End If
                Else
                    Beep()
                    ErrorProv.SetError(txtPrv, "El proveedor no tiene asignada cuenta contable")
                    System.Windows.Forms.MessageBox.Show("El proveedor no tiene asignada cuenta contable", "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtPrv.Focus()
                    bolStaErr = True
                    Exit Function
                End If

                If radD.Checked = True Then
                    If Len(strCtaPrv2) Then
                        ErrorProv.SetError(txtPrv, "")
                    Else
                        ErrorProv.SetError(txtPrv, "El proveedor no tiene asignada cuenta contable complementaria")
                        System.Windows.Forms.MessageBox.Show("El proveedor no tiene asignada cuenta contable complementaria," + vbCr + "o no es proveedor en dólares.", "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtPrv.Focus()
                        bolStaErr = True
                        Exit Function
                    End If
                End If
            End If
        Else
            Beep()
            ErrorProv.SetError(txtPrv, "No existe el proveedor")
            Exit Function
        End If

        If modStaCnx = "1" Then
            If Len(modCtaIvaF) = 0 Then
                System.Windows.Forms.MessageBox.Show("No hay asignada cuenta de iva", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                bolStaErr = True
                Exit Function
            End If
        End If

        Return True
    End Function


    Private Sub Registrar_facturas()

        ' The four connections are opened once for the whole batch and closed after the loop.
        cnnBDOpe.ConnectionString = modstrcnnBDOpe
        cnnBDOpe.Open()
        cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
        cnnBDOpeDoc.Open()
        cnnBDOpe2.ConnectionString = modstrcnnBDOpe2
        cnnBDOpe2.Open()
        cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe2
        cnnBDOpeCdxIns.Open()

        intMax = mdavFacs.Count
        Parametros_ProgressBar()

        intKont = 0

        For intI = 0 To mdavFacs.Count - 1
            ' The bar steps before the key check, so blank or unreadable keys still advance it and
            ' the bar ends full.
            PBar1.PerformStep()
            Try
                strClave = mdavFacs.Item(intI)("aCve").Trim()
            Catch ex As Exception
                strClave = ""
            End Try
            ' Rows whose key is empty after trimming, or cannot be read, are skipped and not
            ' counted.
            If strClave <> "" Then
                Leer_Factura()
                Grabar_Fac()
            End If
        Next

        Beep()
        PBar1.Visible = False

        cnnBDOpe.Close()
        cnnBDOpe.Dispose()
        cnnBDOpeDoc.Close()
        cnnBDOpeDoc.Dispose()
        cnnBDOpe2.Close()
        cnnBDOpe2.Dispose()
        cnnBDOpeCdxIns.Close()
        cnnBDOpeCdxIns.Dispose()

        strTipo = "P"
        strActividad = "Alta automática: Importación Compras " & intKont.ToString() & " de " & mdavFacs.Count.ToString & " facturas."
        ' The log entry is cut to its first 200 characters.
        strActividad = Mid(strActividad, 1, 200)
        Registra_seguridad()
        Beep()
        System.Windows.Forms.MessageBox.Show("Fueron registradas " & intKont.ToString() & " de " & mdavFacs.Count.ToString & " facturas.")

    End Sub

End Class
