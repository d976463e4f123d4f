Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Math
Imports System.IO.Ports
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Xml.Serialization
Imports System.Net.Mail

Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates


Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

#Region "Grabar la factura modificada"
    ''' <summary>
    ''' Graba la factura modificada: actualiza el encabezado en OpeDoc y rehace sus renglones en
    ''' OpeMov con los de la grid (davCdx, ya en pesos por Convierte_a_Pesos). La clave se forma como
    ''' en ValidaCampos, porque Grabar_poliza deja en strClave la de la póliza. Registra la
    ''' modificación en la bitácora de seguridad.
    ''' </summary>
    Private Sub Grabar_Doc()
        Dim trnDoc As SqlTransaction = Nothing
        ' Iva y subtotal se muestran en dólares; en la base quedan en pesos, como los lee Leer_Factura.
        Dim decFac As Decimal = If(radD.Checked, decTca, 1D)
        strClave = "0" & txtPrv.Text.Trim & txtFac.Text.Trim
        ' Modificar_Cxp usa la fecha del documento en strFechaG.
        strFechaG = Format(dtpFec.Value.Date, "yyyyMMdd")
        Try
            cnnBDOpeCom.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCom.Open()
            trnDoc = cnnBDOpeCom.BeginTransaction()
            strDoc = "UPDATE OpeDoc SET OpeDoc_Nom = @Nom, OpeDoc_Alo = @Alo, OpeDoc_Fec = @Fec, OpeDoc_Dsc = @Dsc, OpeDoc_Tca = @Tca, " &
                     "OpeDoc_Ies = @Ies, OpeDoc_Piv = @Piv, OpeDoc_Iva = @Iva, OpeDoc_Mon = @Mon, OpeDoc_Ped = @Ped, OpeDoc_Fei = @Fei, " &
                     "OpeDoc_Adu = @Adu, OpeDoc_Tiv = @Tiv, OpeDoc_Pol = @Pol, OpeDoc_Cc = @Cc, OpeDoc_Uuid = @Uuid, OpeDoc_SubTot = @Sub, " &
                     "OpeDoc_RetIsr = @RetIsr, OpeDoc_RetIva = @RetIva, OpeDoc_TipFac = @TipFac WHERE OpeDoc_Cve = @Cve"
            cmdDoc = New SqlCommand(strDoc, cnnBDOpeCom, trnDoc)
            With cmdDoc.Parameters
                .AddWithValue("@Nom", lblPrv.Text.Trim)
                .AddWithValue("@Alo", txtAlm.Text.Trim)
                .AddWithValue("@Fec", dtpFec.Value.Date)
                .AddWithValue("@Dsc", decDescuento)
                .AddWithValue("@Tca", decTca)
                .AddWithValue("@Ies", mdecIeps)
                .AddWithValue("@Piv", decPiv)
                .AddWithValue("@Iva", decTotIva * decFac)
                .AddWithValue("@Mon", If(radP.Checked, "0", If(radD.Checked, "1", "2")))
                .AddWithValue("@Ped", txtPed.Text.Trim)
                .AddWithValue("@Fei", dtpFei.Value.Date)
                .AddWithValue("@Adu", txtAdu.Text.Trim)
                .AddWithValue("@Tiv", txtTabIva.Text.Trim)
                .AddWithValue("@Pol", If(strClavePol, ""))
                .AddWithValue("@Cc", If(chkCre.Checked, "1", "0"))
                .AddWithValue("@Uuid", txtUuid.Text.Trim)
                .AddWithValue("@Sub", decTotSub * decFac)
                .AddWithValue("@RetIsr", decTotRetIsr)
                .AddWithValue("@RetIva", decTotRetIva)
                .AddWithValue("@TipFac", cmbTipoFac.SelectedIndex.ToString)
                .AddWithValue("@Cve", strClave)
            End With
            cmdDoc.ExecuteNonQuery()
            'Renglones: se borran y se graban los de la grid.
            cmdDoc = New SqlCommand("DELETE OpeMov WHERE OpeMov_Cve = @Cve", cnnBDOpeCom, trnDoc)
            cmdDoc.Parameters.AddWithValue("@Cve", strClave)
            cmdDoc.ExecuteNonQuery()
            For intI = 0 To davCdx.Count - 1
                cmdDoc = New SqlCommand("INSERT INTO OpeMov (OpeMov_Cve, OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Cto, OpeMov_Iva, OpeMov_Pes, OpeMov_Txt) " &
                                        "VALUES (@Cve, @Ins, @Can, @Uni, @Cto, @Iva, @Pes, @Txt)", cnnBDOpeCom, trnDoc)
                With cmdDoc.Parameters
                    .AddWithValue("@Cve", strClave)
                    .AddWithValue("@Ins", davCdx(intI)("aIns").ToString.Trim)
                    .AddWithValue("@Can", davCdx(intI)("aCan"))
                    .AddWithValue("@Uni", davCdx(intI)("aUni"))
                    ' Un renglón nuevo no trae costo: toma el unitario.
                    .AddWithValue("@Cto", If(IsDBNull(davCdx(intI)("aCto")), davCdx(intI)("aUni"), davCdx(intI)("aCto")))
                    .AddWithValue("@Iva", davCdx(intI)("aIva"))
                    .AddWithValue("@Pes", davCdx(intI)("aPes"))
                    .AddWithValue("@Txt", davCdx(intI)("aTxt").ToString.Trim)
                End With
                cmdDoc.ExecuteNonQuery()
            Next
            trnDoc.Commit()
            strTipo = "M"
            strActividad = "Modificación: Compra , " & txtFac.Text & ", " & dtpFec.Text & txtPrv.Text & "  " & lblPrv.Text.Trim
            Registra_seguridad()
        Catch ex As Exception
            ' Sin confirmar, la transacción se deshace y la factura queda como estaba.
            If trnDoc IsNot Nothing AndAlso trnDoc.Connection IsNot Nothing Then trnDoc.Rollback()
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDoc.Dispose()
            cnnBDOpeCom.Close()
            cnnBDOpeCom.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Conversión de dólares a pesos: unitario e iva de cada renglón de la grid por el tipo de cambio
    ''' de la factura (Convierte_a_Dolares2 lo dividió al leerla).
    ''' </summary>
    Private Sub Convierte_a_Pesos()
        Tipo_de_Cambio()
        For intI = 0 To davCdx.Count - 1
            Try
                strClaveIns = davCdx(intI)("aIns").ToString
                davCdx(intI)("aUni") = davCdx(intI)("aUni") * decTca
                davCdx(intI)("aIva") = davCdx(intI)("aIva") * decTca
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next
    End Sub

    Private Sub Actualiza_datosDot()
        '--------------------------
        ' Procedimiento que actualiza
        ' los datos en las tablas Dot
        '--------------------------
        Try
            cnnBDDot.ConnectionString = modstrcnnBDDot
            cnnBDDot.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDDot)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDDot.Close()
            cnnBDDot.Dispose()
        End Try
    End Sub
#End Region

#Region "Captura de renglones"
    ''' <summary>
    ''' Limpia la forma para otra factura: campos, parámetros y grid vacía.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Inicializar_Campos()
        Exhibe_Parametros()
        Carga_FormatoCdx()
        ' Grabar sólo se activa si la grid ya tiene renglones.
        If davCdx.Count > 0 Then
            ActivarInactivar_Grabar(True)
            ActivarInactivar_Desc(True)
        Else
            ActivarInactivar_Grabar(False)
            ActivarInactivar_Desc(False)
        End If
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        txtFac.Focus()
    End Sub

    Private Sub Proceso_BorraModifica()
        ' El iva del renglón (aIva) se calcula con la tasa del insumo.
        Definir_DecIvaIns()
        Registra_EnGrid()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        Inicializar_Insumo()
    End Sub

    ''' <summary>
    ''' Registra el renglón capturado (nuevo, o el elegido en la grid si bolNuevoCdx es False) con el
    ''' unitario menos el porcentaje de descuento (txtDsc); el iva se vuelve a calcular por renglón.
    ''' </summary>
    Private Sub Proceso_Registrar()
        Try
            decUni = CType(txtUni.Text, Decimal)
            ErrorProv.SetError(txtUni, "")
        Catch ex As Exception
            ' A blank cost is zero; any other unparseable cost is reported and the line is not recorded.
            If txtUni.Text.Trim <> "" Then
                Beep()
                ErrorProv.SetError(txtUni, "Debe indicar un costo unitario válido.")
                txtUni.Focus()
                Exit Sub
            End If
            decUni = 0
        End Try
        Tipo_de_Cambio()
        ' Un unitario de 100 con descuento de 10 queda en 90.
        decUni = decUni * (1 - (decDsc / 100))
        ' Registra_EnGrid toma cantidad y unitario de las cajas de texto.
        txtUni.Text = Format(decUni, "#,##0.0000").ToString
        decExt = decCan * decUni
        bolCalcIva = True
        Registra_EnGrid()
        Inicializar_Insumo()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        ActivarInactivar_Grabar(True)
        ActivarInactivar_Desc(True)
        txtTipIns.Focus()
    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        Dim myHit As System.Windows.Forms.DataGrid.HitTestInfo = grdCdx.HitTest(grdCdx.PointToClient(Cursor.Position))
        ' Sólo un clic sobre un renglón de datos lo carga para modificarlo.
        If myHit.Row <> -1 Then
            GridCdx_Clic()
        End If
    End Sub

    ''' <summary>
    ''' Pasa el renglón elegido de la grid a la captura, para modificarlo (btnGrabar o Enter en
    ''' cantidad/unitario) o borrarlo (btnBorrar).
    ''' </summary>
    Private Sub GridCdx_Clic()
        Dim intIndex As Integer = grdCdx.CurrentRowIndex
        Calcula_total()
        Calcula_TotalExt()
        grdCdx.CurrentRowIndex = intIndex
        If davCdx.Count > 0 Then
            strClaveIns = davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns").ToString.Trim
            ' El tipo es el primer carácter de la clave y el resto es el insumo.
            txtTipIns.Text = Mid(strClaveIns, 1, 1)
            txtIns.Text = Mid(strClaveIns, 2)
            lblIns.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aTxt").ToString.Trim
            Try
                ' Sin factor de empaque no hay conversión.
                If IsDBNull(davCdx.Item(grdCdx.CurrentRowIndex).Item("aFem")) Then
                    decFem = 1
                Else
                    decFem = CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aFem"))
                End If
            Catch ex As Exception
                decFem = 1
            End Try
            If Mid(modVecCom, 173, 1) = "1" Or decFem > 1 Then
                ' Deshace la conversión de Registra_EnGrid: con factor 12, 24 a 10 se muestra 2 a 120.
                decCan = CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan")) / decFem
                txtCan.Text = Format(decCan, "##0.0000").ToString
                decUni = CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni")) * decFem
                txtUni.Text = Format(decUni, "##0.0000").ToString
                lblUni.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item(If(decFem > 1, "aUem", "aUco")).ToString
            Else
                txtCan.Text = Format(CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan")), "##0.0000").ToString
                txtUni.Enabled = True
                txtUni.Text = Format(CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni")), "##0.0000").ToString
                lblUni.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aUco").ToString
            End If
            If Mid(modVecCom, 23, 1) = "1" Then
                Exhibe_Existencia()
            End If
            Autoriza_Unitario()
            grdCdx.Select(grdCdx.CurrentRowIndex)
            btnBorrar.Visible = True
            btnGrabar.Visible = True
            ActivarInactivar_Grabar(False)
            ActivarInactivar_Desc(False)
            ' El siguiente Registra_EnGrid modifica este renglón en lugar de agregar uno.
            bolNuevoCdx = False
            txtCan.Enabled = True
            txtCan.Focus()
        End If
    End Sub
#End Region

End Class
