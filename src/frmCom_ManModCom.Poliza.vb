' Builds the journal entry for a purchase document as debit and credit rows in the view davCdx2,
' which grdCdx2 shows, then totals both columns so they can be compared. Two builders exist:
' Crear_PolizaContab_Tabla posts one warehouse debit per nonzero row of tabTri, while
' Crear_PolizaContab_Cuentas posts from the form's subtotal, freight, IVA, IEPS and discount
' fields. Both reload the grid with Carga_FormatoGrid2 first. Both then fill the shared fields
' strCta, strNom, decDeb and decHab and call Registra_EnGrid2 once per line, and both finish with
' Calcula_total2. Amounts are multiplied by decTca unless radP is checked, ValidaCtaContab checks
' that the needed accounts exist, and Determinar_SelFletes sets intClaveSel, which the freight
' split reads.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    ''' <summary>
    ''' Posts one warehouse debit per nonzero tabTri row, then the IVA debit, the supplier credit, a
    ''' currency difference line and any retentions. Tipo_de_Cambio runs before the first conversion
    ''' by decTca, and strRef is cleared so every line gets an empty reference.
    ''' </summary>
    Private Sub Crear_PolizaContab_Tabla()
        Carga_FormatoGrid2()
        Tipo_de_Cambio()
        ' bolNuevoCdx True makes each Registra_EnGrid2 call append a new line rather than
        ' overwrite the current row.
        bolNuevoCdx = True
        modConcContab = ""
        Asignar_StrCon()

        strRef = ""
        For intSel = 0 To davTri.Count - 1
            ' A failure on one row is shown in a message box and the loop goes on with the next
            ' row.
            Try
                dr6 = dasTri.Tables("tabTri").Rows(intSel)
                If CDec(dr6.Item("aImp")) <> 0 Then
                    strCta = dr6.Item("aCta")
                    strNom = dr6.Item("aNom")
                    decHab = 0
                    ' For a non-peso document the amount is multiplied by decTca before rounding
                    ' to cents; e.g. 50 at decTca 18.5 debits 925.00. An amount that cannot be
                    ' converted debits 0.
                    Try
                        If radP.Checked Then
                            decDeb = CDec(dr6.Item("aImp"))
                        Else
                            decDeb = CDec(dr6.Item("aImp") * decTca)
                        End If
                    Catch ex As Exception
                        decDeb = 0
                    End Try
                    decDeb = Math.Round(decDeb, 2)
                    ' Every tabTri line is posted to the warehouse account strCtaAlm.
                    strCta = strCtaAlm
                    strNom = strNomAlm
                    Call Registra_EnGrid2()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next

        ' The IVA debit goes to strCta2 and is posted even when it is zero; an empty or invalid
        ' txtIva gives 0.
        strCta = strCta2
        strNom = strDesCta2
        decHab = 0
        Try
            If radP.Checked Then
                decDeb = CDec((txtIva.Text))
            Else
                decDeb = CDec(txtIva.Text) * decTca
            End If
        Catch ex As Exception
            decDeb = 0
        End Try
        Call Registra_EnGrid2()

        ' The supplier credit takes lblTot as displayed, with no decTca conversion.
        strCta = strCtaPrv
        strNom = strNomPrv
        decDeb = 0
        Try
            decHab = CDec((lblTot.Text))
        Catch ex As Exception
            decHab = 0
        End Try
        Call Registra_EnGrid2()
        decTot = decHab
        decSub = 0

        '----------------------------- Aplicacion en Dolares
        If radD.Checked Then
            strCta = strCtaPrv2
            strNom = strNomPrv2
            decSub = decHab * decTca
            decDif = decSub - decHab
            decDeb = 0
            Try
                decHab = decDif
            Catch ex As Exception
                decHab = 0
            End Try
            Call Registra_EnGrid2()
        End If
        decSub = 0
        '----------------------------- Aplicacion en Euros
        If radE.Checked Then
            strCta = strCtaPrv3
            strNom = strNomPrv3
            decSub = decHab * decTca
            decDif = decSub - decHab
            decDeb = 0
            Try
                decHab = decDif
            Catch ex As Exception
                decHab = 0
            End Try
            Call Registra_EnGrid2()
        End If
        '---------------------------que estan en el pais y no traen factura con  codigo de barras
        Select Case cmbTipoFac.SelectedIndex
            Case 0 '-facturas normales
                mdecRetIsr = 0
                mdecRetIva = 0
            Case 1, 2 '---Las facturas de terceros que esta en el Pais
                If mdecRetIsr > 0 Then
                    strCta = mCtaIsrRetC
                    strNom = mNomCtaIsrRetC
                    If radP.Checked Then
                        decHab = mdecRetIsr
                    Else
                        decHab = mdecRetIsr * decTca
                    End If
                    decDeb = 0
                    Call Registra_EnGrid2()
                End If
                If mdecRetIva > 0 Then
                    strCta = mCtaIvaRetC
                    strNom = mNomCtaIvaRetC
                    If radP.Checked Then
                        decHab = mdecRetIva
                    Else
                        decHab = mdecRetIva * decTca
                    End If
                    decDeb = 0
                    Call Registra_EnGrid2()
                End If
            Case 3, 4, 5
                If mdecRetIva > 0 Then
                    strCta = mCtaIvaRetC
                    strNom = mNomCtaIvaRetC
                    decHab = mdecRetIva
                    mdecRetIsr = 0
                    decDeb = 0
                    Call Registra_EnGrid2()
                End If
        End Select
        Call Calcula_total2()
    End Sub

    ''' <summary>
    ''' Posts the purchase from the form totals: a warehouse debit net of freight, then debits for
    ''' freight, IVA and IEPS, then credits for the supplier, the currency difference, the discount
    ''' and the retentions. decDif runs as debits minus the supplier credit and becomes the currency
    ''' difference line.
    ''' </summary>
    Private Sub Crear_PolizaContab_Cuentas()
        Carga_FormatoGrid2()
        Tipo_de_Cambio()
        strCtaIva = modCtaIva
        strNomIva = modNomCtaIva
        bolNuevoCdx = True
        modConcContab = ""
        strRef = ""

        decDif = 0
        decFletes = 0

        ' Freight is split out only when Determinar_SelFletes found a nonzero selector position.
        If intClaveSel <> 0 Then
            grdCdx.CurrentRowIndex = 0
            If davCdx.Count > 0 Then
                ' cnnBDOpe is opened once here because Leer_InsSel queries through it without
                ' opening it.
                cnnBDOpe.ConnectionString = modstrcnnBDOpe
                cnnBDOpe.Open()
                ' Walks the item rows by moving grdCdx's current row. A row counts as freight when
                ' character intClaveSel of its item's strVecSel is "1". E.g. with intClaveSel 3,
                ' strVecSel "0010…", aCan 2 and aUni 15.5, the row adds 31.
                For intSel = 0 To davCdx.Count - 1
                    strClaveIns = davCdx.Item(grdCdx.CurrentRowIndex)("aIns").ToString.Trim
                    Call Leer_InsSel()
                    If bolExisteIns AndAlso Mid(strVecSel, intClaveSel, 1) = "1" Then
                        decCan = davCdx.Item(grdCdx.CurrentRowIndex)("aCan")
                        decUni = davCdx.Item(grdCdx.CurrentRowIndex)("aUni")
                        decFletes += decCan * decUni
                    End If
                    grdCdx.CurrentRowIndex = intSel + 1
                Next
                ' Puts grdCdx's current row back on the first row after the walk.
                grdCdx.CurrentRowIndex = 0
                cnnBDOpe.Close()
                cnnBDOpe.Dispose()
            End If
            ' Freight is converted once after summing, so the per-row amounts are added in
            ' document currency.
            If Not radP.Checked Then
                decFletes *= decTca
            End If
        End If

        strCta = strCtaAlm
        strNom = strNomAlm
        decHab = 0
        Try
            If radP.Checked Then
                decDeb = CDec(lblSub.Text)
            Else
                decDeb = CDec(lblSub.Text) * decTca
            End If
        Catch ex As Exception
            decDeb = 0
        End Try
        ' The discount is added back because it is credited on its own line below, and freight is
        ' taken out because it gets its own debit; e.g. subtotal 1000, discount 50 and freight 31
        ' give a debit of 1019.
        decDeb = decDeb + decDescuento - decFletes
        decHab = 0
        Call Registra_EnGrid2()
        ' decDif starts the running debit total that feeds the currency difference.
        decDif = decDeb

        If decFletes <> 0 Then
            strCta = modCtaFle
            strNom = modNomCtaFle
            decHab = 0
            decDeb = decFletes
            decHab = 0
            Call Registra_EnGrid2()
            decDif = decDif + decFletes
        End If

        ' Flag 45 of modVecCom picks the IVA account: when it is "1", strCta2 is used after
        ' Leer_Zona; otherwise the purchase IVA account modCtaIva copied above is used.
        If Mid(modVecCom, 45, 1) = "1" Then
            Call Leer_Zona()
            strCta = strCta2
            strNom = strDesCta2
        Else
            strCta = strCtaIva
            strNom = strNomIva
        End If

        decHab = 0
        Try
            If radP.Checked Then
                decDeb = CDec((txtIva.Text))
            Else
                decDeb = CDec(txtIva.Text) * decTca
            End If
        Catch ex As Exception
            decDeb = 0
        End Try
        ' Zero IVA posts no line and leaves decDif unchanged.
        If decDeb <> 0 Then
            Call Registra_EnGrid2()
            decDif = decDif + decDeb
        End If

        strCta = mCtaIeps
        strNom = mNomCtaIeps
        decHab = 0
        ' IEPS is posted only when mdecIeps is positive; this also enables its input and shows its
        ' title.
        If mdecIeps > 0 Then
            txtIeps.Enabled = True
            lblIepsTit.Visible = True
            Try
                If radP.Checked Then
                    decDeb = CDec((txtIeps.Text))
                Else
                    decDeb = CDec(txtIeps.Text) * decTca
                End If
            Catch ex As Exception
                decDeb = 0
            End Try
            If decDeb <> 0 Then
                decDeb = Math.Round(decDeb, 2)
                Call Registra_EnGrid2()
                decDif = decDif + decDeb
            End If
        End If

        strCta = strCtaPrv
        strNom = strNomPrv
        decDeb = 0
        Try
            decHab = CDec((lblTot.Text))
        Catch ex As Exception
            decHab = 0
        End Try
        Call Registra_EnGrid2()
        ' From here on, decDif is all debits minus the lblTot credit.
        decDif = decDif - decHab

        '----------------------------- Aplicacion en Dolares
        If radD.Checked Then
            strCta = strCtaPrv2
            strNom = strNomPrv2
            decDeb = 0
            Try
                decHab = CDec(decDif)
            Catch ex As Exception
                decHab = 0
            End Try
            Call Registra_EnGrid2()
        End If
        '----------------------------- Aplicacion en Euros
        If radE.Checked Then
            strCta = strCtaPrv3
            strNom = strNomPrv3
            decDeb = 0
            Try
                decHab = CDec(decDif)
            Catch ex As Exception
                decHab = 0
            End Try
            Call Registra_EnGrid2()
        End If

        ' The discount is credited to modCtaComPrv as stored in decDescuento.
        If decDescuento <> 0 Then
            strCta = modCtaComPrv
            strNom = modNomComPrv
            decDeb = 0
            Try
                decHab = CDec(decDescuento)
            Catch ex As Exception
                decHab = 0

            End Try
            Call Registra_EnGrid2()
        End If

        ' Indexes 0 to 5 follow the same rules as in Crear_PolizaContab_Tabla. Index 6 credits the
        ' IVA retention to mCtaIvaRetOut, rounded to cents. Index 7 credits only the ISR
        ' retention.
        Select Case cmbTipoFac.SelectedIndex
            Case 0 '---Facturas normales
                mdecRetIsr = 0
                mdecRetIva = 0
            Case 1, 2
                If mdecRetIsr > 0 Then
                    strCta = mCtaIsrRetC
                    strNom = mNomCtaIsrRetC
                    If radP.Checked Then
                        decHab = mdecRetIsr
                    Else
                        decHab = mdecRetIsr * decTca
                    End If
                    decDeb = 0
                    Call Registra_EnGrid2()
                End If
                If mdecRetIva > 0 Then
                    strCta = mCtaIvaRetC
                    strNom = mNomCtaIvaRetC
                    If radP.Checked Then
                        decHab = mdecRetIva
                    Else
                        decHab = mdecRetIva * decTca
                    End If
                    decDeb = 0
                    Call Registra_EnGrid2()
                End If
            Case 3, 4, 5
                If mdecRetIva > 0 Then
                    strCta = mCtaIvaRetC
                    strNom = mNomCtaIvaRetC
                    decHab = mdecRetIva
                    mdecRetIsr = 0
                    decDeb = 0
                    Call Registra_EnGrid2()
                End If
            Case 6 'Facturas que estan en el país y no pagan ret. de IVA
                If mdecRetIva > 0 Then
                    strCta = mCtaIvaRetOut
                    strNom = mNomCtaIvaRetOut
                    decHab = mdecRetIva
                    mdecRetIsr = 0
                    decDeb = 0
                    decHab = Math.Round(decHab, 2)
                    Call Registra_EnGrid2()
                End If

            Case 7
                If mdecRetIsr > 0 Then
                    strCta = mCtaIsrRetC
                    strNom = mNomCtaIsrRetC
                    If radP.Checked Then
                        decHab = mdecRetIsr
                    Else
                        decHab = mdecRetIsr * decTca
                    End If
                    decDeb = 0
                    decHab = Math.Round(decHab, 2)
                    Call Registra_EnGrid2()
                End If
        End Select
        Call Calcula_total2()
    End Sub

    ''' <summary>
    ''' Sets intClaveSel from the OpeSel row for the freight account; an empty key gives 0, which
    ''' turns off the freight split in Crear_PolizaContab_Cuentas. Val reads leading digits, so "12"
    ''' gives 12 and text with no leading digits gives 0.
    ''' </summary>
    Private Sub Determinar_SelFletes()
        Call Leer_Selec()

        If strClaveSel = "" Then
            intClaveSel = 0
        Else
            Try
                intClaveSel = Val(strClaveSel)
            Catch ex As Exception
                intClaveSel = 0
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads the first column of the OpeSel row whose OpeSel_Cta matches the trimmed freight
    ''' account, using only the first row. With no match, strClaveSel keeps its earlier value; a
    ''' null column gives an empty key.
    ''' </summary>
    Private Sub Leer_Selec()
        Try
            cnnBDOpeSel.ConnectionString = modstrcnnBDOpe
            cnnBDOpeSel.Open()
            strSel = "SELECT * FROM OpeSel WHERE OpeSel_Cta = @Cta"
            cmdSel = New SqlCommand(strSel, cnnBDOpeSel)
            cmdSel.Parameters.AddWithValue("@Cta", modCtaFle.Trim)
            dapSel.SelectCommand = New SqlCommand(strSel, cnnBDOpeSel)
            dapSel.SelectCommand.Parameters.AddWithValue("@Cta", modCtaFle.Trim)
            darSel = cmdSel.ExecuteReader()
            If darSel.HasRows Then
                If darSel.Read Then
                    Try
                        strClaveSel = (darSel.GetString(0)).Trim
                    Catch ex As Exception
                        strClaveSel = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Cleanup runs on success and failure alike, leaving cnnBDOpeSel closed and disposed.
            cmdSel.Dispose()
            dapSel.Dispose()
            If darSel IsNot Nothing Then darSel.Close()
            cnnBDOpeSel.Close()
            cnnBDOpeSel.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up item strClaveIns in OpeIns on the caller's open cnnBDOpe and takes column 40 as its
    ''' flag string. A null or unreadable column becomes 100 zeros, so no position reads "1".
    ''' bolExisteIns is True only when a row was read.
    ''' </summary>
    Private Sub Leer_InsSel()
        Try
            bolExisteIns = False
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @Cve"
            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            cmdIns.Parameters.AddWithValue("@Cve", strClaveIns)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand.Parameters.AddWithValue("@Cve", strClaveIns)
            darIns = cmdIns.ExecuteReader()
            If darIns.HasRows Then
                If darIns.Read Then
                    Try
                        strVecSel = (darIns.GetString(40)).Trim
                    Catch ex As Exception
                        strVecSel = StrDup(100, "0")
                    End Try
                    bolExisteIns = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            darIns.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one entry line from the shared fields strCta, strNom, strCon, decDeb, decHab and
    ''' strRef. With bolNuevoCdx True it appends a row to davCdx2; otherwise it overwrites the
    ''' davCdx2 row at grdCdx's current index.
    ''' </summary>
    Private Sub Registra_EnGrid2()
        If bolNuevoCdx = True Then
            Try
                Dim Registro As DataRowView = davCdx2.AddNew
                Registro.BeginEdit()
                Registro("aCta") = strCta.Trim
                Registro("aNom") = strNom.Trim
                Registro("aDes") = strCon.Trim
                Registro("aDeb") = decDeb
                Registro("aHab") = decHab
                Registro("aRef") = strRef.Trim
                Registro.EndEdit()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Else
            Try
                davCdx2.Item(grdCdx.CurrentRowIndex)("aCta") = strCta.Trim
                davCdx2.Item(grdCdx.CurrentRowIndex)("aNom") = strNom.Trim
                davCdx2.Item(grdCdx.CurrentRowIndex)("aDes") = strCon.Trim
                davCdx2.Item(grdCdx.CurrentRowIndex)("aDeb") = decDeb
                davCdx2.Item(grdCdx.CurrentRowIndex)("aHab") = decHab
                davCdx2.Item(grdCdx.CurrentRowIndex)("aRef") = strRef.Trim
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        End If
        ' Resetting to True limits an overwrite to a single call.
        bolNuevoCdx = True
    End Sub

    ''' <summary>
    ''' Empties dasCdx2, refills tblCdx2 from vwPolCdx and binds grdCdx2 to the table's default
    ''' view, so every builder starts from the rows this query returns. The connection is closed and
    ''' disposed even on failure.
    ''' </summary>
    Private Sub Carga_FormatoGrid2()
        Try
            dasCdx2.Clear()
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strCdx2 = "SELECT * FROM vwPolCdx WHERE aCve='0000000000'"
            dapCdx2.SelectCommand = New SqlCommand(strCdx2, cnnBDCnt)
            dapCdx2.Fill(dasCdx2, "tblCdx2")
            davCdx2 = New DataView
            davCdx2 = dasCdx2.Tables("tblCdx2").DefaultView
            grdCdx2.DataSource = davCdx2
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx2.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Totals the debit and credit columns row by row (the grid's current row moves along). The labels show the
    ''' totals for a balance check. For example, 1234.5 displays as "1,234.50".
    ''' </summary>
    Private Sub Calcula_total2()
        decDebe = 0
        decHaber = 0
        '----------------Funciona para calcular el total de la columa de la grid
        intReg = (davCdx2.Count.ToString)
        grdCdx2.CurrentRowIndex = 0
        For intI = 1 To intReg
            decDebe = decDebe + davCdx2.Item(intI - 1)("aDeb")
            decHaber = decHaber + davCdx2.Item(intI - 1)("aHab")
            ' Moves the grid's current row along with the sum.
            grdCdx2.CurrentRowIndex = intI
        Next
        lblReg2.Text = davCdx2.Count.ToString
        lblDebe.Text = Format(decDebe, "#,##0.00").ToString
        lblHaber.Text = Format(decHaber, "#,##0.00").ToString
        ' With no rows the loop does not run, the labels show 0.00 and the current row index is
        ' set to −1.
        grdCdx2.CurrentRowIndex = intReg - 1
    End Sub

    ''' <summary>
    ''' Returns an empty string if cnnBDCnt is already open or opens now; otherwise it returns the
    ''' exception message. The Finally block closes and disposes the connection even after a
    ''' successful open, so the test leaves it closed.
    ''' </summary>
    Public Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If cnnBDCnt.State <> ConnectionState.Open Then
            Try
                cnnBDCnt.ConnectionString = modstrcnnBDCnt
                cnnBDCnt.Open()
                Return ""
            Catch ex As Exception
                Return ex.Message
            Finally
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
            End Try
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Runs the same test on cnnBDCxp using modstrcnnBDCxp.
    ''' </summary>
    Public Function PruebaConexion_BDCxp(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If cnnBDCxp.State <> ConnectionState.Open Then
            Try
                cnnBDCxp.ConnectionString = modstrcnnBDCxp
                cnnBDCxp.Open()
                Return ""
            Catch ex As Exception
                Return ex.Message
            Finally
                cnnBDCxp.Close()
                cnnBDCxp.Dispose()
            End Try
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Checks, in order, the warehouse account, the supplier account for the chosen currency, the
    ''' purchase IVA account, the discount account and the UUID. The first failure marks the field
    ''' with ErrorProv and returns False. Account checks apply only when modStaCnx is "1", and a
    ''' missing warehouse or supplier record skips its check.
    ''' </summary>
    Private Function ValidaCtaContab() As Boolean

        'Verifica que el Almacén tenga asignada cuenta contable
        Call Leer_Almacen()
        If bolExisteAlm = True Then
            ErrorProv.SetError(txtAlm, "")
            If modStaCnx = "1" Then
                If Len(strCtaAlm) <> 0 Then
                    ErrorProv.SetError(txtAlm, "")
                Else
                    Beep()
                    ErrorProv.SetError(txtAlm, "El Almacén no tiene asignada cuenta contable")
                    txtAlm.Focus()
                    Return False
                End If
            End If
        End If
        Call Leer_Prv()
        'Verifica que el proveedor tenga asignada cuenta contable complementaria
        If bolExistePrv = True Then
            ErrorProv.SetError(txtPrv, "")
            If modStaCnx = "1" Then
                'Verifica que el proveedor, en caso de ser pesos, tenga asignada cuenta contable
                If radP.Checked Then
                    If Len(strCtaPrv) <> 0 Then
                        ErrorProv.SetError(txtPrv, "")
                    Else
                        Beep()
                        ErrorProv.SetError(txtPrv, "El proveedor no tiene asignada cuenta contable complementaria")
                        MessageBox.Show("El proveedor no tiene asignada cuenta contable complementaria," & Chr(13) & "o no es proveedor en dólares.", "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txtPrv.Focus()
                        Return False
                    End If
                End If

                'Verifica que el proveedor, en caso de ser dólares, tenga asignada cuenta contable complementaria
                If radD.Checked Then
                    If Len(strCtaPrv2) <> 0 Then
                        ErrorProv.SetError(txtPrv, "")
                    Else
                        Beep()
                        ErrorProv.SetError(txtPrv, "El proveedor no tiene asignada cuenta contable complementaria")
                        MessageBox.Show("El proveedor no tiene asignada cuenta contable complementaria," & Chr(13) & "o no es proveedor en dólares.", "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txtPrv.Focus()
                        Return False
                    End If
                End If


                If radE.Checked Then
                    If Len(strCtaPrv3) <> 0 Then
                        ErrorProv.SetError(txtPrv, "")
                    Else
                        Beep()
                        ErrorProv.SetError(txtPrv, "El proveedor no tiene asignada cuenta contable complementaria")
                        MessageBox.Show("El proveedor no tiene asignada cuenta contable complementaria," & Chr(13) & "o no es proveedor en dólares.", "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txtPrv.Focus()
                        Return False
                    End If
                End If
            End If
        End If
        'Verifica que este definida la cta. de iva sobre compras.
        If modStaCnx = "1" Then
            ' When flag 45 is "1" the IVA goes to the zone account instead, so modCtaIva is not
            ' required.
            If Mid(modVecCom, 45, 1) <> "1" Then
                If modCtaIva = "" Or Len(modCtaIva) = 0 Then
                    MessageBox.Show("No hay asignada cuenta de iva sobra compras." & Chr(13) & _
                                    "Dar de alta en: " & Chr(13) & _
                                    "Mantenimiento - Definir cuentas para aplicación contable.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End If
        End If

        'Verifica que haya una cta. de descuentos sobre compra
        If modStaCnx = "1" Then
            ' Flag 53 of modVecCom requires the discount account that Crear_PolizaContab_Cuentas
            ' credits.
            If Mid(modVecCom, 53, 1) = "1" Then
                If Len(modCtaComPrv) = 0 Then
                    MessageBox.Show("No hay asignada cuenta de descuentos sobre compra", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End If
        End If

        If modStaCnx = "1" Then
            ' A UUID string with hyphens is 36 characters long; any other length fails unless flag
            ' 94 of modVecCom is "1".
            If Len(mUuid) <> 36 Then
                If Mid(modVecCom, 94, 1) <> "1" Then
                    Beep()
                    ErrorProv.SetError(txtUuid, "Debe asignar Folio Fiscal UUID_CFDI")
                    txtUuid.Focus()
                    Return False
                End If
            Else
                ErrorProv.SetError(txtUuid, "")
            End If
        End If

        Return True
    End Function

#End Region

End Class
