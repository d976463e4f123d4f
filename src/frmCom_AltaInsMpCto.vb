''' <summary>
''' Alta, cambio y baja de insumos (OpeIns) con su costo: la forma de insumos (frmCom_AltaInsMp) más el
''' costo que leen las compras: costo unitario (OpeIns_Pco), costo en dólares (OpeIns_Cdl) y la fecha
''' del costo (OpeIns_Fec). Se abre en lugar de frmCom_AltaInsMp cuando la posición 47 de modVecCom es 1.
''' </summary>
Public Class frmCom_AltaInsMpCto

    Protected Overrides Sub Mostrar_Costo(ByVal darIns As SqlDataReader)
        txtPco.Text = Format(If(IsDBNull(darIns(14)), 0D, CDec(darIns(14))), "#,##0.0000")
        txtCdl.Text = Format(If(IsDBNull(darIns(15)), 0D, CDec(darIns(15))), "#,##0.0000")
        If Not IsDBNull(darIns(16)) Then dtpFec.Value = CDate(darIns(16))
    End Sub

    Protected Overrides Sub Habilitar_Costo(ByVal bolHabilitar As Boolean)
        If bolHabilitar Then
            ' Un insumo nuevo empieza con costo cero.
            If txtPco.Text = "" Then txtPco.Text = "0.0000"
            If txtCdl.Text = "" Then txtCdl.Text = "0.0000"
        Else
            txtPco.Text = "" : txtCdl.Text = "" : dtpFec.Value = Today
            ErrorProv.SetError(txtPco, "") : ErrorProv.SetError(txtCdl, "")
        End If
        fraCto.Enabled = bolHabilitar
    End Sub

    Protected Overrides Function Datos_Costo() As SqlParameter()
        For Each txtCto As TextBox In New TextBox() {txtPco, txtCdl}
            If txtCto.Text.Trim = "" Then txtCto.Text = "0"
            If Not IsNumeric(txtCto.Text) Then ErrorProv.SetError(txtCto, "Sólo números") : txtCto.Focus() : Return Nothing
            ErrorProv.SetError(txtCto, "")
        Next
        Return New SqlParameter() {New SqlParameter("@Pco", CDec(txtPco.Text)), New SqlParameter("@Cdl", CDec(txtCdl.Text)), New SqlParameter("@Fec", dtpFec.Value.Date)}
    End Function

End Class
