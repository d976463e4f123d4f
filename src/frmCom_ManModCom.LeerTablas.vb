' Looks up single rows in SQL Server tables for the purchase-modification form: document, supply
' item, warehouse, VAT table, supplier and city. Each reader sets the shared module connection
' string, opens its own connection, builds a SELECT by joining a key passed through PreparaStr,
' reads only the first row, copies columns by ordinal into labels and form fields, sets a
' bolExiste flag, and closes everything in Finally. ValidaCampos chains the supplier, VAT and
' document lookups and builds strClave from the supplier and invoice before Leer_Doc reads it.
' Exhibe_Parametros turns the character flags of modVecCom into control states. Results pass
' between methods through form-level fields such as strClave, decTca, decPiv and strDiot, so call
' order matters.
Imports System.Text
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

#Region "Abre Cursores"
    ''' <summary>
    ''' Fills tblCdx with the vwMov rows whose aCve equals a key of eighteen "0" characters and
    ''' binds the grid to that table's default view. Proceso_claveAlm later reads davCdx.Count, so
    ''' this must run first. It also overwrites strClave, which ValidaCampos rebuilds later.
    ''' </summary>
    Private Sub Carga_FormatoCdx()
        strClave = StrDup(18, "0")
        Try
            ' Fill adds rows to whatever the dataset already holds, so clearing it first keeps
            ' rows from an earlier load out of the grid.
            dasCdx.Clear()
            cnnBDOpeCdx.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx.Open()
            strCdx = "SELECT * FROM vwMov WHERE aCve  = " & PreparaStr(strClave)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpeCdx)
            dapCdx.Fill(dasCdx, "tblCdx")
            davCdx = New DataView
            ' The grid and davCdx share this same default view, so any sort or filter applied
            ' through davCdx shows in the grid.
            davCdx = dasCdx.Tables("tblCdx").DefaultView
            grdCdx.DataSource = davCdx
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Disposing the adapter and connection leaves the grid usable, because Fill has
            ' already copied the rows into the disconnected dataset.
            dapCdx.Dispose()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try
    End Sub
#End Region

#Region "Valida Campos"
    ''' <summary>
    ''' Returns True only when the invoice is filled in, the supplier exists, the VAT table exists
    ''' (or the VAT box is checked) and the document already exists. It stops at the first failure
    ''' and marks that control with ErrorProv.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        'Valida Factura
        If Len(txtFac.Text) = 0 Then
            ' An empty invoice fails without a message, an error icon or a focus change.
            Return False
        End If
        ErrorProv.SetError(txtFac, "")
        ' Validar Proveedor y Generar Clave Mov
        Leer_Prv()
        If Not bolExistePrv Then
            Beep()
            ErrorProv.SetError(txtPrv, "No existe el proveedor")
            txtPrv.Focus()
            Return False
        End If
        ErrorProv.SetError(txtPrv, "")
        'Validar Iva
        If Not chkIva.Checked Then

            Leer_Iva()
            If Not bolExisteIva Then
                Beep()
                ErrorProv.SetError(txtIva, "No existe la tabla de iva")
                txtIva.Focus()
                Return False
            End If
            ErrorProv.SetError(txtIva, "")
        Else
            ' With the box checked, no VAT table is read and the rate is forced to zero.
            decPiv = 0.0
        End If
        'Generar Clave
        strClave = "0" & txtPrv.Text.Trim & txtFac.Text.Trim
        'Leer si es alta o cambio
        Leer_Doc()
        ' The key is "0" followed by the trimmed supplier and invoice texts, with no padding. For
        ' example, supplier "P01" and invoice "A123" give "0P01A123". Only an invoice that already
        ' exists may pass, because this screen changes documents and does not create them.
        If Not bolExisteDoc Then
            ' Chr(13) breaks the message onto separate lines for the invoice, the supplier and the
            ' closing sentence.
            MessageBox.Show("La factura " & txtFac.Text.Trim & ", del proveedor" & Chr(13) & txtPrv.Text.Trim & " " & lblPrv.Text.Trim & _
            Chr(13) & "no existe en la Base de Datos.", "Modificación no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtFac.Focus()
            Return False
        End If
        Return True
    End Function
#End Region

#Region "Recuperar parametros"
    ''' <summary>
    ''' Reads the defaults from module variables and from modVecCom, a string of one-character flags
    ''' read by 1-based position with Mid$. If the string is shorter than a position, Mid$ returns
    ''' "", which never equals "0". For example, with a 10-character modVecCom, position 11 is "",
    ''' so fraPedimento becomes visible.
    ''' </summary>
    Private Sub Exhibe_Parametros()
        ' Alamcen Predeterminado
        txtAlm.Text = modAlmCom
        ' Leer_Almacen reads its key from txtAlm, so the default warehouse must be placed in the
        ' box first.
        Leer_Almacen()
        ' Tipo de cambio Predeterminado
        txtTca.Text = Format(modTca, "###0.00000")
        ' Pedido con Iva
        If Mid$(modVecCom, 3, 1) = "1" Then
            chkIva.Checked = True
        Else
            chkIva.Checked = False
        End If
        ' Position 3 both checks chkIva here and, further down, enables fraIva. A missing flag
        ' leaves the box unchecked but the frame enabled.
        If chkIva.Checked Then
            txtTabIva.Text = "" : lblIva.Text = "" : txtTabIva.Enabled = False : lblPorIva.Text = ""
        Else
            ' Position 2 holds the default VAT table key. A blank falls back to "1" before
            ' Leer_Iva, which reads txtTabIva.
            txtTabIva.Enabled = True : txtTabIva.Text = Mid$(modVecCom, 2, 1)
            If Len(txtTabIva.Text) = 0 Then
                txtTabIva.Text = "1"
            End If
            Leer_Iva()
            ' If Leer_Iva finds no row, it leaves decPiv unchanged, so this label shows whatever
            ' rate was loaded last.
            lblPorIva.Text = Format(decPiv, "#0.0000")
        End If
        ' Precio Producto
        bolRad = True
        ' "0" selects radP. Any other value, including a missing one, selects radD, which makes
        ' Leer_Ins divide the item cost by the exchange rate.
        If Mid$(modVecCom, 4, 1) = "0" Then
            radP.Checked = True
        Else
            radD.Checked = True
        End If
        ' Aduana
        txtAdu.Text = modAdu
        ' Moneda extranjera
        If Mid$(modVecCom, 7, 1) = "0" Then
            fraMon.Enabled = False
        Else
            fraMon.Enabled = True
        End If
        ' Parametro de Iva
        If Mid$(modVecCom, 3, 1) = "0" Then   '  Sin iva
            fraIva.Enabled = False
        Else
            fraIva.Enabled = True
        End If
        ' Parametro de tabla de Iva
        If Mid$(modVecCom, 5, 1) = "0" Then   '  Sin tabla de iva
            fraTabIva.Enabled = False
        Else
            fraTabIva.Enabled = True
        End If
        ' Parametro de tipo de cambio
        If Mid$(modVecCom, 6, 1) = "0" Then   '  Sin tipo de cambio
            fraTipCam.Enabled = False
        Else
            fraTipCam.Enabled = True
        End If
        '  Pedimentopara insumos
        If Mid$(modVecCom, 11, 1) = "0" Then    '  Sin pedimento
            fraPedimento.Visible = False
        Else
            fraPedimento.Visible = True
        End If
        ' There is no Else branch: any flag other than "0" leaves txtUni in its current enabled
        ' state. Leer_Ins re-enables it each time an item is found.
        If Mid$(modVecCom, 8, 1) = "0" Then
            txtUni.Enabled = False
        End If
        ' Position 59 sets the default state of the credit checkbox.
        If Mid$(modVecCom, 59, 1) = "0" Then
            chkCre.Checked = False
        Else
            chkCre.Checked = True
        End If

    End Sub
#End Region

#Region "Activa controles de procesos posteriores a declarar Almacen"
    ''' <summary>
    ''' Enables capture once a warehouse is entered. Saving is allowed only if the grid already
    ''' holds captured rows. davCdx must already have been set by Carga_FormatoCdx.
    ''' </summary>
    Private Sub Proceso_claveAlm()
        ActivarInactivar_controles(True)
        ActivarInactivar_Insumo(True)
        ActivarInactivar_BotonesInsumo(False)
        If davCdx.Count > 0 Then ' Activas grabar si ya hay capturas
            ActivarInactivar_Grabar(True)
        Else
            ActivarInactivar_Grabar(False)
        End If
        Leer_Almacen()
        'Enviar el foco al tipo de insumo
        txtTipIns.Focus()
    End Sub
#End Region

#Region "Leer Tablas"
    'Leer Documento
    Private Sub Leer_Doc()
        ' Only checks existence: bolExisteDoc becomes True when at least one OpeDoc row matches
        ' strClave, and no columns are read.
        Try
            bolExisteDoc = False
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()
            strDoc = "SELECT * FROM OpeDoc WHERE OpeDoc_Cve = " & PreparaStr(strClave)
            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader()
            ' HasRows and then Read means only the first matching row is considered.
            If darDoc.HasRows Then
                If darDoc.Read Then
                    bolExisteDoc = True
                End If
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

    'Leer Insumo
    Private Sub Leer_Ins()
        ' The item key joins type and code without trimming. For example, "M" and "0005" give
        ' "M0005". Leer_Costo_PorIva reuses this same strClaveIns.
        strClaveIns = txtTipIns.Text & txtIns.Text
        'Leer Tipo de Cambio
        Tipo_de_Cambio()
        Try
            bolExisteIns = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)
            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            darIns = cmdIns.ExecuteReader()
            If darIns.HasRows Then
                If darIns.Read Then
                    Try
                        lblIns.Text = darIns.GetString(1).Trim   'Nombre
                    Catch ex As Exception
                        lblIns.Text = ""
                    End Try
                    Try
                        lblUni.Text = darIns.GetString(2).Trim   'Unidad de compras
                    Catch ex As Exception
                        lblUni.Text = ""
                    End Try
                    Try
                        strUco = darIns.GetString(2).Trim   'Unidad de compras
                    Catch ex As Exception
                        strUco = ""
                    End Try
                    txtUni.Enabled = True
                    Try                                 'Costo Unitario
                        ' Column 4 is the unit cost. With radD, a cost of 100 and an exchange rate
                        ' of 20 show 5.0000. Tipo_de_Cambio keeps decTca at 1 or more, so the
                        ' division never meets zero.
                        decUni = darIns.GetDecimal(4)
                        If radD.Checked Then
                            decUni = decUni / decTca
                        End If
                        txtUni.Text = Format(decUni, "#,##0.0000").ToString
                    Catch ex As Exception
                        decUni = 0
                        txtUni.Text = Format(0, "#,##0.0000").ToString
                    End Try

                    Autoriza_Unitario()
                    Try
                        ' If column 14 is null or not a string, the item's VAT code defaults to
                        ' "1".
                        strTiv = darIns.GetString(14).Trim  'Código de Iva
                    Catch ex As Exception
                        strTiv = "1"
                    End Try
                    ' Position 23 decides whether stock is shown for the selected item.
                    If Mid$(modVecCom, 23, 1) = "1" Then
                        Exhibe_Existencia()
                    End If
                    bolExisteIns = True
                Else
                    ' On no match, the item's labels and inputs are cleared and bolExisteIns stays
                    ' False.
                    lblIns.Text = ""
                    txtCan.Text = "" : lblExi.Text = "" : lblUni.Text = "" : txtUni.Text = ""
                End If
            Else
                lblIns.Text = ""
                txtCan.Text = "" : lblExi.Text = "" : lblUni.Text = "" : txtUni.Text = ""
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

    ' Determina Tipo de cambio
    Private Sub Tipo_de_Cambio()
        ' Text that cannot be converted gives 1, and any value below 1 is raised to 1. For
        ' example, "abc" gives 1, "0.5" gives 1 and "17.25" stays 17.25. The conversion follows
        ' the current culture's decimal separator.
        Try
            decTca = CType(txtTca.Text, Decimal)
        Catch ex As Exception
            decTca = 1
        End Try
        If decTca < 1 Then
            decTca = 1
        End If
    End Sub

    'Leer Insumo para sacar precio si se captura con iva
    Private Sub Leer_Costo_PorIva()
        ' Uses cnnBDOpeCto without opening or closing it, so the caller must have it open. Fills
        ' decCto from the item and decPorIva from the item's own VAT table.
        Try
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)
            cmdIns = New SqlCommand(strIns, cnnBDOpeCto)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpeCto)
            darIns = cmdIns.ExecuteReader()
            If darIns.HasRows Then
                If darIns.Read Then
                    Try
                        decCto = darIns.GetDecimal(4)                   'Costo Unitario
                    Catch ex As Exception
                        decCto = 0
                    End Try
                    Try
                        ' Leer_PorIva runs on its own connection, which lets it execute while
                        ' darIns is still open on cnnBDOpeCto. If column 14 cannot be read, the
                        ' rate becomes zero and the VAT lookup is skipped.
                        strTabIva = darIns.GetString(14)                'Clave de Iva
                        Leer_PorIva()
                    Catch ex As Exception
                        decPorIva = 0
                    End Try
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

    ' Leer Almacen
    Private Sub Leer_Almacen()
        ' The warehouse key is taken from txtAlm as typed, without trimming.
        Try
            bolExisteAlm = False
            cnnBDOpeAlm.ConnectionString = modstrcnnBDOpe
            cnnBDOpeAlm.Open()
            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = " & PreparaStr(txtAlm.Text)
            cmdAlm = New SqlCommand(strAlm, cnnBDOpeAlm)
            dapAlm.SelectCommand = New SqlCommand(strAlm, cnnBDOpeAlm)
            darAlm = cmdAlm.ExecuteReader()
            If darAlm.HasRows Then
                If darAlm.Read Then
                    Try
                        ' This Catch is empty, so if the name cannot be read, lblAlm keeps its
                        ' previous text. The same happens to strNomAlm below.
                        lblAlm.Text = darAlm.GetString(1).Trim      'Nombre
                    Catch ex As Exception
                    End Try
                    Try
                        ' If this column fails, strCtaAlm is left empty, and strCta copies it.
                        strCtaAlm = darAlm.GetString(2).Trim    'Cuenta
                    Catch ex As Exception
                        strCtaAlm = ""
                    End Try
                    ' strCta is updated only when a warehouse row is found. Otherwise it keeps its
                    ' earlier value.
                    strCta = strCtaAlm
                    Try
                        strNomAlm = darAlm.GetString(3).Trim    'Nombre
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

    'Leer Tabla de Iva
    Private Sub Leer_Iva()
        ' Reads the table key from txtTabIva and sets decPiv, lblIva and strDiot. When no row
        ' matches, only bolExisteIva is reset, and the other values keep their previous contents.
        Try
            bolExisteIva = False
            cnnBDOpeIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIva.Open()
            strIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(txtTabIva.Text)
            cmdIva = New SqlCommand(strIva, cnnBDOpeIva)
            dapIva.SelectCommand = New SqlCommand(strIva, cnnBDOpeIva)
            darIva = cmdIva.ExecuteReader()
            If darIva.HasRows Then
                If darIva.Read Then
                    Try
                        ' If the rate cannot be read, decPiv is set to zero while bolExisteIva
                        ' still becomes True.
                        decPiv = darIva.GetDecimal(1)                   'Iva
                        lblIva.Text = Format(decPiv, "###0.0000")
                    Catch ex As Exception
                        decPiv = 0
                        lblIva.Text = Format(decPiv, "###0.0000")
                    End Try
                    Try
                        ' A missing DIOT type defaults to "0".
                        strDiot = darIva.GetString(2)                   'Tipo DIOT
                    Catch ex As Exception
                        strDiot = "0"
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

    'Leer Iva
    Private Sub Leer_PorIva()
        ' Unlike Leer_Iva, this is keyed by strTabIva from the item and writes decPorIva, so the
        ' form's decPiv is left untouched. It does overwrite the shared strDiot.
        Try
            decPorIva = 0
            cnnBDOpePorIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpePorIva.Open()
            strPorIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(strTabIva)
            cmdPorIva = New SqlCommand(strPorIva, cnnBDOpePorIva)
            dapPorIva.SelectCommand = New SqlCommand(strPorIva, cnnBDOpePorIva)
            darPorIva = cmdPorIva.ExecuteReader()
            If darPorIva.HasRows Then
                If darPorIva.Read Then
                    Try
                        decPorIva = darPorIva.GetDecimal(1)     'Iva
                    Catch ex As Exception
                        decPorIva = 0
                    End Try
                    Try
                        strDiot = darPorIva.GetString(2)     'Tipo DIOT
                    Catch ex As Exception
                        ' The numeric 0 is converted implicitly to the string "0", the same
                        ' default that Leer_Iva uses.
                        strDiot = 0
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

    'Leer Proveedores
    Private Sub Leer_Prv()
        ' Reads supplier columns by ordinal position, from 1 up to 33, and gives each field a
        ' default if its column is null or of another type. Every value is reset only when a row
        ' is found, except strRfc, which is cleared up front.
        Try
            bolExistePrv = False
            strRfc = ""
            cnnBDOpePrv.ConnectionString = modstrcnnBDOpe
            cnnBDOpePrv.Open()
            strProveedores = "SELECT * FROM OpePrv WHERE OpePrv_Cve = " & PreparaStr(txtPrv.Text.ToString)
            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpePrv)
            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpePrv)
            darProveedores = cmdProveedores.ExecuteReader()
            If darProveedores.HasRows Then
                If darProveedores.Read Then
                    Try
                        strRfc = darProveedores.GetString(1).Trim                   'RFC
                    Catch ex As Exception
                        strRfc = ""
                    End Try
                    Try
                        lblPrv.Text = darProveedores.GetString(2).Trim  'Nombre
                    Catch ex As Exception
                        lblPrv.Text = ""
                    End Try
                    Try
                        lblDom.Text = darProveedores.GetString(3).Trim  'Domicilio
                    Catch ex As Exception
                        lblDom.Text = ""
                    End Try
                    Try
                        strCiu = darProveedores.GetString(5).Trim   'Ciudad
                    Catch ex As Exception
                        strCiu = ""
                    End Try
                    ' Leer_Ciudad opens its own connection while darProveedores stays open. It
                    ' writes the city name into lblCiu, and the state is then appended. For
                    ' example, "Puebla" and "PUE" become "Puebla, PUE", which is also copied to
                    ' modCiu.
                    Leer_Ciudad()
                    If bolExisteCiu Then
                        lblCiu.Text = lblCiu.Text.Trim & ", " & strEdo
                    Else
                        lblCiu.Text = ""
                    End If
                    modCiu = lblCiu.Text.Trim
                    Try
                        ' A missing third-party type defaults to "04".
                        strTipTer = darProveedores.GetString(14).Trim  'Tipo Tercero
                    Catch ex As Exception
                        strTipTer = "04"
                    End Try
                    Try
                        strCtaPrv = darProveedores.GetString(16).Trim 'Cuenta Contable
                    Catch ex As Exception
                        strCtaPrv = ""
                    End Try
                    Try
                        strNomPrv = darProveedores.GetString(17).Trim  'Nombre del Beneficiario
                    Catch ex As Exception
                        strNomPrv = ""
                    End Try
                    Try
                        strCtaPrv2 = darProveedores.GetString(18).Trim    'Cuenta Contable juego
                    Catch ex As Exception
                        strCtaPrv2 = ""
                    End Try
                    Try
                        strNomPrv2 = darProveedores.GetString(19).Trim  'Nombre del Beneficiario juego
                    Catch ex As Exception
                        strNomPrv2 = ""
                    End Try
                    Try
                        lblZon.Text = darProveedores.GetString(20).Trim  'Zona
                    Catch ex As Exception
                        lblZon.Text = ""
                    End Try
                    ' Position 45 shows the zone labels and calls Leer_Zona only when the flag is
                    ' "1".
                    If Mid$(modVecCom, 45, 1) = "1" Then
                        lblZn.Visible = True : lblZon.Visible = True : lblDescZon.Visible = True
                        Leer_Zona()
                    End If
                    Try
                        ' GetInt32 succeeds only when the column holds an int value. A null or any
                        ' other type leaves zero credit days.
                        intDias = darProveedores.GetInt32(24) 'Dias de Crédito
                    Catch ex As Exception
                        intDias = 0
                    End Try
                    Try
                        strCtaPrv3 = darProveedores.GetString(32).Trim  'Cuenta contable tercero
                    Catch ex As Exception
                        strCtaPrv3 = ""
                    End Try
                    Try
                        strNomPrv3 = darProveedores.GetString(33).Trim  'Nombre del benef. tercero
                    Catch ex As Exception
                        strNomPrv3 = ""
                    End Try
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
    'Leer Ciudad
    Private Sub Leer_Ciudad()
        ' Keyed by strCiu, which Leer_Prv must set first. When no row matches, lblCiu is not
        ' touched here, and Leer_Prv clears it because bolExisteCiu stays False.
        Try
            bolExisteCiu = False
            cnnBDOpeCiu.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCiu.Open()
            strCiudades = "SELECT * FROM OpeCiu WHERE OpeCiu_Cve = " & PreparaStr(strCiu)
            cmdCiudades = New SqlCommand(strCiudades, cnnBDOpeCiu)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDOpeCiu)
            darCiudades = cmdCiudades.ExecuteReader()
            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    Try
                        lblCiu.Text = darCiudades.GetString(1).Trim  'Nombre
                    Catch ex As Exception
                        lblCiu.Text = ""
                    End Try
                    Try
                        ' A missing state leaves strEdo empty, so Leer_Prv still appends ", "
                        ' after the city name.
                        strEdo = darCiudades.GetString(2).Trim  'Estado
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
#End Region

End Class
