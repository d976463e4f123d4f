' Runs a form that lists documents, shows the detail lines and a rounded quantity total for the
' selected one, and returns the chosen key in modClave when a row is double-clicked. Load fills
' controls while the bLoad flag holds back the filter handlers, then builds per-license, per-year
' connection strings and applies permission flags taken by position from modVecCom. Each Leer_
' routine opens its own connection to modstrcnnBDOpe and reads one row by key. The results go into
' shared fields, labels and flags that later steps read, such as strCiu for Leer_Ciudad and
' strDatos for Actualiza_datos.
Imports System.Data.SqlClient

Partial Public Class frmCom_ReimprimeFac
    Inherits System.Windows.Forms.Form


    Private Sub frmCom_Compras_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveAlm = ""
        modClaveIva = ""
        modClavePrv = ""
        modClaveIns = ""

        lblNomMes.Text = modNomMes

        ' Set before bLoad becomes True, so whether this selection reruns Procesa_grid depends on
        ' the value bLoad already holds.
        cmbTipo.SelectedIndex = modTip

        Msg_Error()

        ' While bLoad is True, every TextChanged, ValueChanged and SelectedIndexChanged handler
        ' below skips Procesa_grid, so Inicializar_Campos can fill the filters without a grid
        ' refresh for each control.
        bLoad = True

        Inicializar_Campos()

        bLoad = False

        ' Documents are loaded and filtered before Exhibe_Factura, because Exhibe_Factura reads
        ' the key from the grid's current row.
        Exhibe_Docs()

        Procesa_grid()

        Exhibe_Factura()

        ' Database names are the prefix, license and year joined by underscores, so license L and
        ' year A give "BDCxp_L_A" here and "BDOpe_L_A" below.
        modstrBDCxp = "BDCxp_" & mstrLicSvrCorpCxp & "_" & modAno

        strcnnBDSvrCorpCxp = "Data Source=" & mstrUrlSvrCorpCxp & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDCxp & ";POOLING=FALSE"

        modstrBDOpe = "BDOpe_" & mstrLicSvrCorpCxp & "_" & modAno

        strcnnBDSvrCorpOpe = "Data Source=" & mstrUrlSvrCorpCxp & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDOpe & ";POOLING=FALSE"

        If davDoc.Count <= 0 Then
            ImprimirToolStripButton.Enabled = False
        End If

        Select Case modRep
            Case 15
                Me.Text = "Sistema de Compras - Consultar facturas"
        End Select

        ' modVecCom works as a string of one-character flags read by position with the 1-based
        ' Mid. A "0" at position 11 hides the six controls listed below.
        If Mid(modVecCom, 11, 1) = "0" Then
            Label10.Visible = False
            Label3.Visible = False
            Label12.Visible = False
            txtPed.Visible = False
            dtpFei.Visible = False
            txtAdu.Visible = False
        End If

        If modStaRep = 1 Then
            InsertarToolStripButton.Enabled = False
        End If

        Carga_controles()

        Autoriza_Opciones()

        ' bLoad is already False here, so if this moves the index away from modTip,
        ' cmbTipo_SelectedIndexChanged fires and Procesa_grid runs again. The combo is then locked
        ' on the first entry.
        cmbTipo.SelectedIndex = 0

        cmbTipo.Enabled = False


        ' A 32-bit process on 64-bit Windows sees "x86" in this variable, so the AMD64 branch is
        ' taken only by a 64-bit process. Both branches end at the 32-bit Program Files folder.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")

        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        strDirTxt = strPF & strDirSie & "\Facturación"

        ' Save is enabled only when position 108 of modVecCom is exactly "1". Any other character,
        ' including a string too short to reach it, disables it.
        If Mid(modVecCom, 108, 1) = "1" Then
            GuardarToolStripButton.Enabled = True
        Else
            GuardarToolStripButton.Enabled = False
        End If

        Dim oResizeForm As New claseResizeForm
        oResizeForm.ResizeForm(Me, mWidht, mHeight)

        ' ResizeGrid takes its target from the shared mGrd field, so mGrd must be set to each grid
        ' just before its call.
        mGrd = Me.grdDoc
        oResizeForm.ResizeGrid()
        mGrd = Me.grdCdx
        oResizeForm.ResizeGrid()


        Me.CenterToScreen()

        Dim oLogoSierra As New claseLogoSierra
        oLogoSierra.clase_ExhibeLogo()

        ' If the logo or icon can't be assigned, the error is ignored and the form keeps its
        ' default image and icon.
        Try
            Me.PicLogo.Image = oLogoSierra.clase_picLogo1c
        Catch ex As Exception

        End Try

        Try
            Me.Icon = oLogoSierra.clase_icon
        Catch ex As Exception

        End Try

        txtNombre.Focus()

    End Sub

    Private Sub frmCom_Compras_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub txtFactura_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFactura.TextChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub cmbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipo.SelectedIndexChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub dtpFechaIni_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaIni.ValueChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub dtpFechaFin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaFin.ValueChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub

    Private Sub grdDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDoc.Click
        ' CurrentRowIndex is -1 when the grid has no current row, and indexing davDoc with it
        ' would throw.
        If grdDoc.CurrentRowIndex = -1 Then Exit Sub
        Exhibe_Factura()
        grdDoc.Select(grdDoc.CurrentRowIndex)
    End Sub

    Private Sub grdDoc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDoc.DoubleClick
        If grdDoc.CurrentRowIndex = -1 Then Exit Sub
        ' The selected row's key stays in modClave after the form closes.
        Asigna_campos()
        Me.Close()
    End Sub

    Private Sub Asigna_campos()
        modClave = Me.davDoc.Item(grdDoc.CurrentRowIndex)("aCve").ToString.Trim()
    End Sub


    ''' <summary>
    ''' Handles both click and double-click. It only highlights the row and never changes the
    ''' document detail.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click, grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex = -1 Then Exit Sub
        grdCdx.Select(grdCdx.CurrentRowIndex)
    End Sub

    Private Sub Exhibe_Factura()
        Try
            ' With an empty davDoc this indexing throws, and the outer Catch quietly skips the
            ' whole display.
            strClave = Me.davDoc.Item(grdDoc.CurrentRowIndex)("aCve").ToString.Trim()

            Me.Leer_Factura()

            Me.Leer_Cdx()

            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()

            ' SUM over no matching rows returns NULL, which arrives as DBNull and is turned into 0
            ' below.
            strSum = "SELECT SUM(aCan) FROM vwMov WHERE aCve = " & PreparaStr(strClave)

            cmdSum = New SqlCommand(strSum, cnnBDOpeCdxIns)

            Try
                Dim decSuma = cmdSum.ExecuteScalar()

                If IsDBNull(decSuma) = True Then
                    decSub = 0
                Else
                    decSub = decSuma
                End If

            Catch ex As Exception
                decSub = 0
            End Try

            ' Math.Round on a Decimal rounds halves to even, so 12.6 becomes 13 and 2.5 becomes 2.
            ' Under the "####" format a total of 0 shows as an empty label.
            decSub = Math.Round(decSub, 0)

            Me.lblEti.Text = Format(decSub, "####").ToString

            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()

            ' The dollar conversion runs before Calcula_total, so the totals reflect the currency
            ' that is checked.
            If radD.Checked = True Then
                Convierte_a_Dolares()
            End If

            Calcula_total()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Convierte_a_Pesos()
        If Me.davCdx.Count <= 0 Then Exit Sub

        ' Multiplies each detail row's aUni by decTca, so 10 at a rate of 17.5 becomes 175. Errors
        ' within a row are skipped silently. Errors reaching a row, such as a bad index, show a
        ' message and the loop goes on. strClaveIns ends up holding the last row's aIns.
        For intI = 0 To Me.davCdx.Count - 1
            Try
                dr1 = dasCdx.Tables("tblCdx").Rows(intI)
                Try
                    strClaveIns = dr1("aIns")
                    dr1("aUni") = dr1("aUni") * decTca
                Catch ex As Exception
                End Try
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try

        Next


    End Sub

    Private Sub Actualiza_datos()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            ' Runs whatever statement the caller left in strDatos, so callers must set it first,
            ' as Actualizar_Folio does. The connection is closed and disposed on both success and
            ' failure.
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)

            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()

            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

    Private Sub Exhibe_Doc()
        ' The key is eighteen "0" characters, so the grid is bound to the vwMov rows stored under
        ' that key.
        strClave = StrDup(18, "0")
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strCdx = "SELECT * FROM vwMov WHERE aCve = " & PreparaStr(strClave)

            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpe)
            dapCdx.SelectCommand.CommandTimeout = mTimeOut

            dasCdx = New DataSet()

            dapCdx.Fill(dasCdx, "tblCdx")

            datCdx = dasCdx.Tables("tblCdx")

            If Not dasCdx Is Nothing Then

                davCdx = New DataView
                davCdx = dasCdx.Tables("tblCdx").DefaultView
                Me.grdCdx.DataSource = davCdx
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()

            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub


    Private Sub Leer_Doc()
        Try
            ' The flag is cleared first, so a failed query or a missing key both leave
            ' bolExisteDoc False. It becomes True only after a row is read.
            bolExisteDoc = False

            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()

            strDoc = "SELECT * FROM OpeDoc WHERE OpeDoc_Cve = " & PreparaStr(strClave)

            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)

            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)

            darDoc = cmdDoc.ExecuteReader

            If darDoc.HasRows Then
                If darDoc.Read Then bolExisteDoc = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            darDoc.Close()

            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try

    End Sub

    Private Sub Leer_Folio()
        Try
            cnnBDOpeFol.ConnectionString = modstrcnnBDOpe
            cnnBDOpeFol.Open()

            strFol = "SELECT * FROM OpeFol WHERE OpeFol_Cve = " & PreparaStr("0001")

            cmdFol = New SqlCommand(strFol, cnnBDOpeFol)

            dapFol.SelectCommand = New SqlCommand(strFol, cnnBDOpeFol)

            ' Only the first row for key "0001" is used. Its column at ordinal 17 must be an
            ' Int32, and otherwise intFol is set to 0. If no row exists, intFol keeps its previous
            ' value.
            darFol = cmdFol.ExecuteReader

            If darFol.HasRows Then
                If darFol.Read Then
                    Try
                        intFol = darFol.GetInt32(17)
                    Catch ex As Exception
                        intFol = 0
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdFol.Dispose()
            dapFol.Dispose()
            darFol.Close()

            cnnBDOpeFol.Close()
            cnnBDOpeFol.Dispose()
        End Try
    End Sub

    Private Sub Actualizar_Folio()
        Try

            ' intFol2 is written as a quoted string into OpeFol_FolEti. The statement itself runs
            ' through Actualiza_datos, which opens its own connection.
            strFol = "UPDATE OpeFol SET OpeFol_FolEti = " _
            & PreparaStr(CStr(intFol2)) _
            & " WHERE OpeFol_Cve = " & PreparaStr("0001")

            dapFol.UpdateCommand = New SqlCommand(strFol, cnnBDOpe)

            strDatos = strFol

            Call Actualiza_datos()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapFol.Dispose()
        End Try
    End Sub

    Private Sub Leer_Almacen()
        Try
            bolExisteAlm = False

            cnnBDOpeAlm.ConnectionString = modstrcnnBDOpe
            cnnBDOpeAlm.Open()

            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = " & PreparaStr(txtAlm.Text)

            cmdAlm = New SqlCommand(strAlm, cnnBDOpeAlm)

            dapAlm.SelectCommand = New SqlCommand(strAlm, cnnBDOpeAlm)

            darAlm = cmdAlm.ExecuteReader

            ' bolExisteAlm turns True whenever a row exists, even if its name column can't be
            ' read. When no row is found, lblAlm keeps whatever text it had.
            If darAlm.HasRows Then
                If darAlm.Read Then
                    Try
                        lblAlm.Text = darAlm.GetString(1).Trim
                    Catch ex As Exception
                    End Try
                    bolExisteAlm = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdAlm.Dispose()
            dapAlm.Dispose()
            darAlm.Close()

            cnnBDOpeAlm.Close()
            cnnBDOpeAlm.Dispose()
        End Try
    End Sub

    Private Sub Leer_Iva()
        Try
            bolExisteIva = False

            cnnBDOpeIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIva.Open()

            strIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(txtTabIva.Text)

            cmdIva = New SqlCommand(strIva, cnnBDOpeIva)

            dapIva.SelectCommand = New SqlCommand(strIva, cnnBDOpeIva)

            darIva = cmdIva.ExecuteReader

            If darIva.HasRows Then
                If darIva.Read Then
                    Try
                        ' Column 1 is shown with four decimals, so 16 becomes "16.0000" and 0.16
                        ' becomes "0.1600". A non-decimal value leaves decPiv and the label
                        ' unchanged, yet the key still counts as found.
                        decPiv = darIva.GetDecimal(1)
                        lblIva.Text = Format(decPiv, "###0.0000")
                    Catch ex As Exception
                    End Try
                    bolExisteIva = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIva.Dispose()
            dapIva.Dispose()
            darIva.Close()

            cnnBDOpeIva.Close()
            cnnBDOpeIva.Dispose()
        End Try
    End Sub


    Private Sub Leer_PorIva()
        Try
            cnnBDOpePorIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpePorIva.Open()

            ' Uses the shared strTabIva rather than a text box. decPorIva becomes 0 if column 1
            ' isn't a decimal, and stays unchanged if no row matches.
            strPorIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(strTabIva)

            cmdPorIva = New SqlCommand(strPorIva, cnnBDOpePorIva)

            dapPorIva.SelectCommand = New SqlCommand(strPorIva, cnnBDOpePorIva)

            darPorIva = cmdPorIva.ExecuteReader

            If darPorIva.HasRows Then
                If darPorIva.Read Then
                    Try
                        decPorIva = darPorIva.GetDecimal(1)
                    Catch ex As Exception
                        decPorIva = 0
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPorIva.Dispose()
            dapPorIva.Dispose()
            darPorIva.Close()

            cnnBDOpePorIva.Close()
            cnnBDOpePorIva.Dispose()
        End Try
    End Sub
    Private Sub Leer_Prv()
        Try
            bolExistePrv = False

            cnnBDOpePrv.ConnectionString = modstrcnnBDOpe
            cnnBDOpePrv.Open()

            strProveedores = "SELECT * FROM OpePrv WHERE OpePrv_Cve = " & PreparaStr(txtPrv.Text.ToString)

            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpePrv)

            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpePrv)

            darProveedores = cmdProveedores.ExecuteReader

            If darProveedores.HasRows Then
                If darProveedores.Read Then
                    Try
                        ' Column 3 goes to the address label and column 5 to strCiu. A null or
                        ' non-string value gives an empty string.
                        lblDom.Text = darProveedores.GetString(3).Trim
                    Catch ex As Exception
                        lblDom.Text = ""
                    End Try
                    Try
                        strCiu = darProveedores.GetString(5).Trim
                    Catch ex As Exception
                        strCiu = ""
                    End Try

                    ' strCiu must be set before this call because Leer_Ciudad reads it. The call
                    ' sets lblCiu, strEdo and bolExisteCiu, which the lines below combine.
                    Leer_Ciudad()

                    ' If the city is not found, lblCiu is cleared. City
                    ' "A" and state "B" give "A, B", and an empty state gives "A, ".
                    If bolExisteCiu Then
                        lblCiu.Text = lblCiu.Text.Trim & ", " & strEdo
                    Else
                        lblCiu.Text = ""
                    End If
                    ' modCiu keeps the combined city and state, or an empty string when the city
                    ' wasn't found. When the supplier itself isn't found, these labels and modCiu
                    ' are left as they were.
                    modCiu = lblCiu.Text.Trim
                    bolExistePrv = True
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdProveedores.Dispose()
            dapProveedores.Dispose()
            darProveedores.Close()

            cnnBDOpePrv.Close()
            cnnBDOpePrv.Dispose()
        End Try
    End Sub

    Private Sub Leer_Ciudad()
        Try
            ' Cleared first so a failed or empty lookup leaves bolExisteCiu False. Leer_Prv then
            ' clears lblCiu.
            bolExisteCiu = False

            cnnBDOpeCiu.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCiu.Open()

            strCiudades = "SELECT * FROM OpeCiu WHERE OpeCiu_Cve = " & PreparaStr(strCiu)

            cmdCiudades = New SqlCommand(strCiudades, cnnBDOpeCiu)

            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDOpeCiu)

            darCiudades = cmdCiudades.ExecuteReader

            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    Try
                        ' Column 1 holds the city name and column 2 the state. Each falls back to
                        ' an empty string on a null or non-string value, and the row still counts
                        ' as found.
                        lblCiu.Text = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        lblCiu.Text = ""
                    End Try
                    Try
                        strEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        strEdo = ""
                    End Try
                    bolExisteCiu = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()

            cnnBDOpeCiu.Close()
            cnnBDOpeCiu.Dispose()
        End Try
    End Sub

End Class
