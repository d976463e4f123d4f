' Converts purchase-query rows between base units and packaging units when the setting at position
' 173 of modVecCom is "1", and starts the VAT audit. Proceso_Emp copies each row of davCdxIns into
' davCdxIns2 together with a packaging unit and factor. It then rescales the copy with
' Verifica_ExhibirEmpaque3 and publishes it in modDataView; when the setting is off, davCdxIns is
' published unchanged. The other Verifica_ExhibirEmpaque variants rescale quantities, unit prices
' and cost columns of davCdx or davCdxIns in place. Each step sits in its own Try, so a failing
' value stays as it was and the loop continues.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Windows.Forms

#End Region

Partial Public Class frmCom_ConsultarCompras
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#End Region

#Region "Procedimientos"
    Private Sub Proceso_Emp()
        Dim aEx As Exception
        ' Character 173 of modVecCom is the on/off switch for packaging display, and every routine
        ' here checks that same position before changing anything.
        If Mid(modVecCom, 173, 1) = "1" Then
            'Inicia Leer_Cdx2
            strCdxIns2 = ("SELECT '-' as aIns, " & _
            "'-' AS aDes, " & _
            "'-' AS aNum, " & _
            "'-' AS aNom, " & _
            "0.0000 AS aCan, " & _
            "'-' AS aUco, " & _
            "0.0000 AS aSub, " & _
            "0.0000 AS aIva, " & _
            "0.0000 AS aTot, " & _
            "'-' AS aFec, " & _
            "'-' AS aTip, " & _
            "'-' AS aFac, " & _
            "'-' AS aGpo, " & _
            "'-' AS aUem, " & _
            "0.0000 AS aFem ")
            ' The query selects one row of literals, which fixes the column set and gives the
            ' numeric columns four decimals. The delete below removes that row at position 0 so
            ' only copied rows remain; if it fails, the error is ignored.
            Leer_Cdx2()
            Try
                davCdxIns2.Delete(0)
            Catch aEx
            End Try
            'Termina Leer_Cdx2
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            ' The connection stays open for the whole loop, so Leer_Uem is called while it is
            ' open; it is closed and disposed before any rescaling.
            cnnBDOpe.Open()
            For intI = 0 To davCdxIns.Count - 1
                Try
                    strClaveIns = CStr(davCdxIns.Item(intI).Item("aIns"))
                Catch aEx
                    ' A null or unconvertible aIns becomes an empty key, and such rows are skipped
                    ' instead of copied.
                    strClaveIns = ""
                End Try
                If strClaveIns <> "" Then
                    With davCdxIns2.AddNew()
                        .BeginEdit()
                        ' Leer_Uem is called before the copy, and aUem and aFem take whatever
                        ' strUem and decFem hold once it returns.
                        Leer_Uem()
                        .Item("aIns") = davCdxIns.Item(intI).Item("aIns")
                        .Item("aDes") = davCdxIns.Item(intI).Item("aDes")
                        .Item("aNum") = davCdxIns.Item(intI).Item("aNum")
                        .Item("aNom") = davCdxIns.Item(intI).Item("aNom")
                        .Item("aCan") = davCdxIns.Item(intI).Item("aCan")
                        .Item("aUco") = davCdxIns.Item(intI).Item("aUco")
                        .Item("aSub") = davCdxIns.Item(intI).Item("aSub")
                        .Item("aIva") = davCdxIns.Item(intI).Item("aIva")
                        .Item("aTot") = davCdxIns.Item(intI).Item("aTot")
                        .Item("aFec") = davCdxIns.Item(intI).Item("aFec")
                        .Item("aTip") = davCdxIns.Item(intI).Item("aTip")
                        .Item("aFac") = davCdxIns.Item(intI).Item("aFac")
                        .Item("aGpo") = davCdxIns.Item(intI).Item("aGpo")

                        .Item("aUem") = strUem
                        .Item("aFem") = decFem
                        .EndEdit()
                    End With
                End If
            Next
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
            ' Rescaling runs only after all rows are copied, so davCdxIns keeps its base-unit
            ' values and only davCdxIns2 shows packages.
            Verifica_ExhibirEmpaque3()
            modDataView = davCdxIns2
        Else
            modDataView = davCdxIns
        End If
    End Sub

    Private Sub Verifica_ExhibirEmpaque()
        Dim aEx As Exception
        If Mid(modVecCom, 173, 1) = "1" Then
            For intI = 0 To davCdx.Count - 1
                Try
                    ' Converts base quantity to packages; for example, aCan 24 with aFem 12
                    ' becomes 2. If the division throws, the row keeps its base quantity.
                    davCdx(intI)("aCan") = davCdx(intI)("aCan") / davCdx(intI)("aFem")
                Catch aEx
                End Try
                Try
                    If Not IsDBNull(davCdx(intI)("aUem")) Then
                        Try
                            davCdx(intI)("aUco") = davCdx(intI)("aUem")
                        Catch aEx
                        End Try
                    End If
                Catch aEx
                End Try
                Try
                    ' The unit price uses the quantity already divided above; for example, aExt
                    ' 240 over 2 packages gives aUni 120 instead of 10 per piece.
                    davCdx(intI)("aUni") = davCdx(intI)("aExt") / davCdx(intI)("aCan")
                Catch aEx
                End Try
            Next
        End If
    End Sub

    Private Sub Verifica_ExhibirEmpaque2()
        Dim aEx As Exception
        If Mid(modVecCom, 173, 1) = "1" Then

            For intI = 0 To davCdxIns.Count - 1
                ' The factor is reset to 1 for each row, so a null aFem leaves the quantity as it
                ' is. A value that CDec rejects becomes 0, the division then fails, and aCan stays
                ' unchanged.
                decFem = 1
                Try
                    If Not IsDBNull(davCdxIns(intI)("aFem")) Then
                        Try
                            decFem = CDec(davCdxIns(intI)("aFem"))
                        Catch aEx
                            decFem = 0
                        End Try
                    End If
                Catch aEx
                    decFem = 1
                End Try
                Try
                    davCdxIns(intI)("aCan") = davCdxIns(intI)("aCan") / decFem
                Catch aEx
                End Try

                ' Only factors above 1 switch the unit label to aUem; the Else branch assigns aUco
                ' to itself, which leaves it as it was.
                If decFem > 1 Then
                    Try
                        davCdxIns(intI)("aUco") = davCdxIns(intI)("aUem")
                    Catch aEx
                    End Try
                Else
                    Try
                        davCdxIns(intI)("aUco") = davCdxIns(intI)("aUco")
                    Catch aEx
                    End Try
                End If
                Try
                    davCdxIns(intI)("aUni") = davCdxIns(intI)("aExt") / davCdxIns(intI)("aCan")
                Catch aEx
                End Try
            Next
        End If
    End Sub

    Private Sub Verifica_ExhibirEmpaqueCto()
        Dim aEx As Exception
        If Mid(modVecCom, 173, 1) = "1" Then
            For intI = 0 To davCdxIns.Count - 1
                Try
                    If Not IsDBNull(davCdxIns(intI)("aUem")) Then
                        Try
                            davCdxIns(intI)("aUco") = davCdxIns(intI)("aUem")
                        Catch aEx
                        End Try
                    End If
                Catch aEx
                End Try
                Try
                    ' Turns per-piece figures into per-package figures; for example, aPr1 2.5 with
                    ' aFem 12 becomes 30. aPr2 and aDif are scaled the same way below.
                    davCdxIns(intI)("aPr1") = davCdxIns(intI)("aPr1") * davCdxIns(intI)("aFem")
                Catch aEx
                End Try
                Try
                    davCdxIns(intI)("aPr2") = davCdxIns(intI)("aPr2") * davCdxIns(intI)("aFem")
                Catch aEx
                End Try
                Try
                    davCdxIns(intI)("aDif") = davCdxIns(intI)("aDif") * davCdxIns(intI)("aFem")
                Catch aEx
                End Try
            Next
        End If
    End Sub

    Private Sub Verifica_ExhibirEmpaque3()
        Dim aEx As Exception
        If Mid(modVecCom, 173, 1) = "1" Then
            For intI = 0 To davCdxIns2.Count - 1
                Try
                    davCdxIns2(intI)("aCan") = davCdxIns2(intI)("aCan") / davCdxIns2(intI)("aFem")
                Catch aEx
                End Try
                Try
                    ' Unlike Verifica_ExhibirEmpaque, aUco is overwritten without checking aUem
                    ' for null.
                    davCdxIns2(intI)("aUco") = davCdxIns2(intI)("aUem")
                Catch aEx
                End Try
                Try
                    davCdxIns2(intI)("aUni") = davCdxIns2(intI)("aExt") / davCdxIns2(intI)("aCan")
                Catch aEx
                End Try
            Next
        End If
    End Sub
    
#End Region

#Region "Audita compras"

    Private Sub AuditarToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AuditarToolStripButton1.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Button2 is the default, so pressing Enter answers No and the audit runs only on an
        ' explicit Yes.
        Respuesta = MessageBox.Show("Desea Auditar Ivas del " & dtpFechaIni.Value.ToShortDateString &
                                    " al " & dtpFechaFin.Value.ToShortDateString & " ?" & vbCr &
                                    vbCr & "Este proceso:" & vbCr &
                                    "1. Verifica que: iva del documento = suma de ivas de los insumos." & vbCr &
                                    "2. Exhibe al final documentos con diferencia," & vbCr &
                                    vbCr &
                                    "Nota:  Estas diferencias sólo se pueden generar, si tiene hablitada la opción en parámetros  <Permitir modificar el iva total de la factura>." &
                                    vbCr &
                                    vbCr,
                                    "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        If Respuesta = vbYes Then
            Auditar_Pedidos()
        End If
        ' The cursor is restored whichever answer is given.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
#End Region

End Class
