''' <summary>
''' Elige el año de operación (modAno) entre los años habilitados en modVectorAnos, que lee
''' Leer_VectorAnos de SegAnos: la posición N del vector, en "1", habilita el año 2000 + N.
''' Sin años habilitados ofrece el año en curso.
''' </summary>
Public Class frmCom_AnoOperacion

    Private Sub frmCom_AnoOperacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intI As Integer
        cmbAno.Items.Clear()
        For intI = 1 To Len(modVectorAnos)
            If Mid(modVectorAnos, intI, 1) = "1" Then
                cmbAno.Items.Add(CStr(2000 + intI))
            End If
        Next
        If cmbAno.Items.Count = 0 Then
            cmbAno.Items.Add(CStr(Today.Year))
        End If
        If cmbAno.Items.Contains(CStr(Today.Year)) Then
            cmbAno.SelectedItem = CStr(Today.Year)
        Else
            cmbAno.SelectedIndex = cmbAno.Items.Count - 1
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        modAno = cmbAno.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
