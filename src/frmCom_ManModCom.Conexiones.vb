' Supports a form that records item detail lines, and also checks and reports its links to the
' accounting (Contabilidad) and payables (Cuentas por Pagar) databases. The methods pass data
' through shared form fields rather than parameters or return values. Filtro_Entrada or
' Filtro_Salida fills the filter pieces, Prepara_Filtro joins them into strFiltro, and
' Calcular_EntradasSalidas then sums with it. Leer_Ins2 fills strDes, strUni, decUni and strTiv,
' and Registra_EnGrid3 writes those into the grid. Leer_ParametrosCnt loads modVecAud before
' Conexion_a_Contabilidad tests it. Callers must set strClave, strClaveIns and txtAlm before
' calling the readers.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Management

Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Looks up vwIfi2 by a key made of the warehouse text followed directly by strClave, with no
    ''' separator; for example "01" and "ABC" give "01ABC". It stores the first row's Ini value in
    ''' decCanInvFisicoInicial.
    ''' </summary>
    Private Sub Calcular_InvFisicoInicial()

        Try

            cnnBDOpeIni.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIni.Open()

            strIni = "SELECT * FROM vwIfi2 WHERE aCve = " & PreparaStr(txtAlm.Text & strClave)

            dapIni.SelectCommand = New SqlCommand(strIni, cnnBDOpeIni)
            dasIni = New DataSet
            dapIni.Fill(dasIni, "tblIni")
            datIni = dasIni.Tables("tblIni")

            If Not dasIni Is Nothing Then
                davIni = New DataView
                davIni = dasIni.Tables("tblIni").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The connection is closed whether or not the query fails; the result row is read
            ' afterwards from the data already filled in memory.
            dapIni.Dispose()
            dasIni.Dispose()
            cnnBDOpeIni.Close()
            cnnBDOpeIni.Dispose()
        End Try


        ' Rows(0) throws when the view returned no row, and the assignment throws when Ini cannot
        ' convert; both cases are caught and leave an initial quantity of 0.
        Try
            dr2 = dasIni.Tables("tblIni").Rows(0)
            decCanInvFisicoInicial = dr2.Item("Ini")
        Catch exc As Exception
            decCanInvFisicoInicial = 0
        End Try

    End Sub
    ''' <summary>
    ''' Sums aCan in datMov twice, once for entry types and once for exit types. Both sums reuse
    ''' strFiltro, so each filter must be built just before its Compute call.
    ''' </summary>
    Private Sub Calcular_EntradasSalidas()

        ' This must run before the first Compute because Filtro_Salida and other callers overwrite
        ' the same shared strFiltro.
        Filtro_Entrada()
        Try
            decEnt = datMov.Compute("SUM(aCan)", strFiltro)

        Catch exc As Exception
            ' Compute yields DBNull when no row matches the filter; any exception from computing
            ' or converting the result sets the sum to 0.
            decEnt = 0
        End Try

        Filtro_Salida()
        Try
            decSal = datMov.Compute("SUM(aCan)", strFiltro)

        Catch exc As Exception
            decSal = 0
        End Try

    End Sub
    Private Sub Filtro_Entrada()

        strFilTip = "(aTip = " & PreparaStr("C") & " OR aTip = " & PreparaStr("E") & " OR aTip = " & PreparaStr("N") & " OR aTip = " & PreparaStr("R") & " OR aTip = " & PreparaStr("I") & " OR aTip = " & PreparaStr("G") & ")"
        strFilAlm = "(aAlo = " & PreparaStr(txtAlm.Text) & ")"
        strFilIns = "(aIns = " & PreparaStr(strClave) & ")"
        Prepara_Filtro()

    End Sub
    ''' <summary>
    ''' Exit movements are the eight aTip codes F, S, D, T, V, M, K and P; the item and warehouse
    ''' clauses match those of Filtro_Entrada.
    ''' </summary>
    Private Sub Filtro_Salida()

        strFilTip = "(aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("S") & " OR aTip = " & PreparaStr("D") & " OR aTip = " & PreparaStr("T") & " OR aTip = " & PreparaStr("V") & " OR aTip = " & PreparaStr("M") & " OR aTip = " & PreparaStr("K") & " OR aTip = " & PreparaStr("P") & ")"
        strFilAlm = "(aAlo = " & PreparaStr(txtAlm.Text) & ")"
        strFilIns = "(aIns = " & PreparaStr(strClave) & ")"
        Prepara_Filtro()

    End Sub
    ''' <summary>
    ''' Joins the non-empty pieces with AND in a fixed order: item, then type, then warehouse. For
    ''' example, item X with a blank warehouse box gives "(aIns = X) AND (aTip = … )".
    ''' </summary>
    Private Sub Prepara_Filtro()

        ' Resets the result so a clause from an earlier filter cannot carry over into this one.
        strFiltro = ""

        If Not strFilIns = "" Then
            If strFiltro = "" Then
                strFiltro = strFilIns
            Else
                strFiltro = strFiltro & " AND " & strFilIns
            End If
        End If

        If Not strFilTip = "" Then
            If strFiltro = "" Then
                strFiltro = strFilTip
            Else
                strFiltro = strFiltro & " AND " & strFilTip
            End If
        End If

        ' The warehouse clause is included based on txtAlm.Text, not on strFilAlm, so a blank
        ' warehouse box drops the warehouse restriction and sums across all warehouses.
        If Not txtAlm.Text = "" Then
            If strFiltro = "" Then
                strFiltro = strFilAlm
            Else
                strFiltro = strFiltro & " AND " & strFilAlm
            End If
        End If

    End Sub
    ''' <summary>
    ''' Applies three checks in order, and each later check can override the earlier result. A
    ''' non-empty string from the connection test means failure. When connected, the audit flag for
    ''' the operating month is checked. Last comes the manual switch in modVecCom. The final staCnx
    ''' is copied to modStaCnx.
    ''' </summary>
    Private Sub Conexion_a_Contabilidad()

        If PruebaConexion_BDCnt("", "", "") <> "" Then

            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada.  " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & vbCr & "Sin conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Inactivada.  " & vbCr & modstrBDCnt)
            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
            lblBDCnt.ForeColor = Color.Red

        Else

            lblMsgBD.ForeColor = Color.Green
            lblMsgBD.Text = "Interfase a Contabilidad Activada.  " & modstrBDCnt & " con conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Activada." & vbCr & "Con conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Activada.  " & vbCr & modstrBDCnt)
            staCnx = "1"
            modIntCnx = 1
            mIntCnt = 1
            lblBDCnt.ForeColor = Color.Green

            ' This must run before the audit check below, because it loads modVecAud from the
            ' parameter row.
            Leer_ParametrosCnt()

            ' Reads the character of modVecAud at the month position; for example, modMesOpe "3"
            ' tests the third character. A "1" disables posting, but modIntCnx and mIntCnt stay 1
            ' because the database is reachable.
            If Mid(modVecAud, CInt(modMesOpe), 1) = "1" Then
                lblMsgBD.ForeColor = Color.Red
                lblMsgBD.Text = "Interfase a Contabilidad Inactivada. a " & modstrBDCnt & " sin conexión."
                ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & vbCr & "Si hay conexión a la Base de Datos, " & vbCr & "pero no se permiten movimientos porque" & vbCr & "el mes contable está auditado.")
                staCnx = "0"
                lblBDCnt.ForeColor = Color.Red
            End If

        End If

        ' Position 10 of modVecCom is checked after the connection test, so a "0" turns the
        ' interface off even when connected. It clears mIntCnt but leaves modIntCnx as set above.
        If Mid(modVecCom, 10, 1) = "0" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & vbCr & "La conexión a la Base de Datos está " & vbCr & "inactivada en forma manual." & vbCr & "Opción en parámetros.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Inactivada. m " & vbCr & modstrBDCnt)
            staCnx = "0"
            mIntCnt = 0
            lblBDCnt.ForeColor = Color.Red
        End If

        modStaCnx = staCnx ' 09FEB09

    End Sub
    ''' <summary>
    ''' Reads the CntPrm row for strClaveCnt and takes its third column as modVecAud.
    ''' bolExisteRegistro becomes True only when that value was actually read. A failed read shows a
    ''' message and leaves modVecAud unchanged.
    ''' </summary>
    Private Sub Leer_ParametrosCnt()

        Try
            bolExisteRegistro = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strPrm = "SELECT * FROM CntPrm" _
            & " WHERE CntPrm_Cve = " & PreparaStr(strClaveCnt)
            cmdCnt = New SqlCommand(strPrm, cnnBDCnt)
            dapCnt.SelectCommand = New SqlCommand(strPrm, cnnBDCnt)
            darCnt = cmdCnt.ExecuteReader
            If darCnt.HasRows Then
                If darCnt.Read Then
                    Try
                        modVecAud = darCnt.GetString(2)
                        bolExisteRegistro = True

                    Catch exc As Exception
                        MessageBox.Show(exc.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdCnt.Dispose()
            dapCnt.Dispose()
            darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Mirrors the accounting check for payables, but has no audit-month step and keeps its result
    ''' only in staCnxCxp. A failed connection test, or "0" at position 59 of modVecCom, leaves it
    ''' at "0".
    ''' </summary>
    Private Sub Conexion_a_Cxp()

        If PruebaConexion_BDCxp("", "", "") <> "" Then
            lblMsgBDCxp.ForeColor = Color.Red
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Inactivada.  " & modstrBDCxp & " sin conexión."
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Inactivada." & vbCr & "Sin conexión a la Base de Datos.")
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Inactivada." & vbCr & "Sin conexión a la Base de Datos.")
            ToolTip2.SetToolTip(PictureBox4, "Conexión a CuGREENentas por Pagar Inactivada.  " & vbCr & modstrBDCxp)
            staCnxCxp = "0"
            lblBDCxp.ForeColor = Color.Red
        Else
            lblMsgBDCxp.ForeColor = Color.Green
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Activada.  " & modstrBDCxp & " con conexión."
            ToolTip2.SetToolTip(lblMsgBD, "Interfase a Cuentas por Cobrar Activada." & vbCr & "Con conexión a la Base de Datos.")
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Activada." & vbCr & "Sin conexión a la Base de Datos.")
            ToolTip2.SetToolTip(PictureBox4, "Conexión a Cuentas por Pagar Activada.  " & vbCr & modstrBDCxp)
            staCnxCxp = "1"
            lblBDCxp.ForeColor = Color.Green
        End If

        ' The manual switch runs last, so it overrides a successful connection test.
        If Mid(modVecCom, 59, 1) = "0" Then
            lblMsgBDCxp.ForeColor = Color.Red
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Inactivada. m " & modstrBDCxp & " sin conexión."
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Inactivada." & vbCr & "La conexión a la Base de Datos está " & vbCr & "inactivada en forma manual." & vbCr & "Opción en parámetros.")
            ToolTip2.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & vbCr & "La conexión a la Base de Datos está " & vbCr & "inactivada en forma manual." & vbCr & "Opción en parámetros.")
            ToolTip2.SetToolTip(PictureBox1, "Conexión a Contabilidad Inactivada. m " & vbCr & modstrBDCnt)
            staCnxCxp = "0"
            lblBDCxp.ForeColor = Color.Red
        End If

    End Sub
    ''' <summary>
    ''' Opens the group dialog modally and then checks modClaveGpo; an empty value loads nothing.
    ''' Otherwise it loads the group's rows and reads each item, applies the discount, and adds a
    ''' grid line. Afterwards it resets item entry and enables saving.
    ''' </summary>
    Private Sub mnuConAgr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAgr.Click

        Leer_Prv()
        Cursor.Current = Cursors.WaitCursor
        Dim frmCA As New frmCom_ConsultarAgrupaciones ' 15MAY09
        frmCA.ShowDialog() ' 15MAY09
        If modClaveGpo = "" Then

            txtTipIns.Focus()

        Else
            Leer_Grupo()
            Exhibe_Cdx3()

            If davCdx3.Count > 0 Then

                ' Opens the connection once for the whole loop, because Leer_Ins2 runs its query
                ' on cnnBDOpe without opening or closing it.
                cnnBDOpe.ConnectionString = modstrcnnBDOpe
                cnnBDOpe.Open()

                For intJ = 0 To davCdx3.Count - 1
                    dr4 = dasCdx3.Tables("tblCdx3").Rows(intJ)
                    strClaveIns = dr4.Item("aIns")
                    decCan = dr4.Item("aCan")

                    Leer_Ins2()

                    If bolExisteIns Then

                        ' Applies decDsc as a percentage discount; for example, a unit price of
                        ' 200 with decDsc 10 gives 200 × 0.90 = 180.
                        decUni = decUni * (1 - (decDsc / 100))
                        Registra_EnGrid3()

                    End If

                Next
                cnnBDOpe.Close()
                cnnBDOpe.Dispose()
                Inicializar_Insumo()
                btnBorrar.Visible = False
                btnGrabar.Visible = False
                btnLimpiar.Visible = False

                ActivarInactivar_Grabar(True) ' 09ABR09

            End If

            txtTipIns.Focus()


        End If
        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Reads OpeIns for strClaveIns using the already open cnnBDOpe. It takes the description from
    ''' column 1, the unit from column 2, the price from column 4 and the tax kind from column 14.
    ''' Each column has its own Try, so a null value falls back to "", 0 or "1" without losing the
    ''' other columns.
    ''' </summary>
    Private Sub Leer_Ins2()

        ' Refreshes decTca before the price is converted below.
        Tipo_de_Cambio()

        Try
            bolExisteIns = False
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)

            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            darIns = cmdIns.ExecuteReader

            If darIns.HasRows Then
                If darIns.Read Then

                    Try
                        strDes = darIns.GetString(1).Trim
                    Catch exc1 As Exception
                        strDes = ""
                    End Try

                    Try
                        strUni = darIns.GetString(2).Trim
                    Catch exc1 As Exception
                        strUni = ""
                    End Try

                    Try
                        decUni = darIns.GetDecimal(4)
                        ' With radD checked, the price is divided by the exchange rate; for
                        ' example, 200 / 20 = 10. A zero rate throws, and the catch sets the price
                        ' to 0.
                        If radD.Checked = True Then decUni = decUni / decTca
                    Catch exc1 As Exception
                        decUni = 0
                    End Try

                    Try
                        strTiv = darIns.GetString(14).Trim
                    Catch Exc1 As Exception
                        strTiv = "1"
                    End Try


                    bolExisteIns = True

                Else
                    ' A missing item clears the shared fields, including the quantity decCan set
                    ' by the caller, and leaves bolExisteIns False so the caller skips the line.
                    strDes = ""
                    decCan = 0
                    strUni = ""
                    decUni = 0

                End If
            Else
                strDes = ""
                decCan = 0
                strUni = ""
                decUni = 0
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Closes the reader but not the connection, which the calling loop reuses for the next
            ' item.
            cmdIns.Dispose()
            dapIns.Dispose()
            darIns.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Computes the line extension as decCan × decUni and the tax as extension × decIvaIns / 100;
    ''' for example, 5 × 180 = 900, and with decIvaIns 16 the tax is 144. It then either appends a
    ''' row or overwrites the grid's current row, and recalculates the totals.
    ''' </summary>
    Private Sub Registra_EnGrid3()

        Tipo_de_Cambio()

        decExt = decCan * decUni

        ' When bolNuevoCdx is True a new row is added through the view; otherwise the row at
        ' grdCdx.CurrentRowIndex is overwritten field by field.
        If bolNuevoCdx Then

            Try
                Dim drv As DataRowView
                drv = davCdx.AddNew
                drv.BeginEdit()
                drv.Item("aIns") = strClaveIns.Trim
                drv.Item("aTxt") = strDes.Trim
                drv.Item("aCan") = decCan
                drv.Item("aUco") = strUni.Trim
                drv.Item("aUni") = decUni
                drv.Item("aExt") = decExt
                drv.Item("aTiv") = strTiv
                drv.Item("aIva") = decExt * decIvaIns / 100
                drv.Item("aPes") = 0
                drv.EndEdit()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try

        Else

            Try

                davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns") = strClaveIns.Trim
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aTxt") = strDes.Trim
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan") = decCan
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aUco") = strUni.Trim
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni") = decUni
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aExt") = decExt
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aTiv") = strTiv ' 14AGO06
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aIva") = decExt * decIvaIns / 100
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aPes") = 0

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try

        End If 'If bolNuevoCdx Then
        Calcula_total()
        Calcula_TotalExt()

        ' Returns to add mode so that the next call appends a row instead of overwriting the row
        ' that was just edited.
        bolNuevoCdx = True

    End Sub
    ''' <summary>
    ''' Closes the form when the policy type in modTipo has no CntTipPol record, so no accounting
    ''' entry can be built without it.
    ''' </summary>
    Private Sub Validar_TipoDePoliza()

        Leer_TipPol()

        If Not bolExisteTipPol Then
            MessageBox.Show("No existe el tipo de póliza, " & modTipo & vbCr & "para crear su aplicación contable." & vbCr & "PC = Póliza de compras." & vbCr & "Debe darlo de alta.", "Opción no autorizada...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Sets bolExisteTipPol when a CntTipPol row matches modTipo. A null description still counts
    ''' as found and falls back to a default text, while any query failure blanks strDescPol and
    ''' leaves the flag False.
    ''' </summary>
    Private Sub Leer_TipPol()

        Try
            bolExisteTipPol = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strTipPol = "SELECT * FROM CntTipPol WHERE CntTipPol_Clave = " & PreparaStr(modTipo)

            cmdTipPol = New SqlCommand(strTipPol, cnnBDCnt)
            dapTipPol.SelectCommand = New SqlCommand(strTipPol, cnnBDCnt)
            darTipPol = cmdTipPol.ExecuteReader

            If darTipPol.HasRows Then
                If darTipPol.Read Then
                    Try
                        strDescPol = darTipPol.GetString(1).Trim
                    Catch Exc As Exception
                        strDescPol = "POLIZA DE COMPRAS"
                    End Try

                    bolExisteTipPol = True

                End If
            End If
        Catch ex As Exception
            strDescPol = ""
        Finally
            cmdTipPol.Dispose()
            dapTipPol.Dispose()
            darTipPol.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Sets UltDia to the number of days in intMes and leaves it unchanged for a month outside
    ''' 1–12. February gets 29 when Val(modAno) minus 1900 is divisible by 4; for example, 124
    ''' leaves remainder 0 and gives 29, while 123 leaves 3 and gives 28.
    ''' </summary>
    Private Sub Calcular_UltDia()
        Select Case intMes
            Case 1, 3, 5, 7, 8, 10, 12
                UltDia = 31
            Case 4, 6, 9, 11
                UltDia = 30
            Case 2
                If (Val(modAno) - 1900) Mod 4 = 0 Then
                    UltDia = 29
                Else
                    UltDia = 28
                End If
        End Select
    End Sub

#End Region
End Class
