Option Strict Off
Option Explicit On

Imports System.Data.SqlClient


Partial Public Class frmCom_ManParametros2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the stored configuration values into the controls. It only reads them, and
    ''' Actualiza_datos does not use these controls.
    ''' </summary>
    Private Sub Exhibe_parametros()

        ' "#0.00" always shows two decimals and at least one integer digit, so 16 shows as "16.00"
        ' and 0.16 as "0.16".
        txtIva0.Text = Format(mIva0, "#0.00")
        txtIva1.Text = Format(mIva1, "#0.00")
        txtIva2.Text = Format(mIva2, "#0.00")
        txtIva3.Text = Format(mIva3, "#0.00")

        ' modComent packs a one-character type followed by up to five characters, so "A12345"
        ' gives "A" and "12345". A shorter string just fills fewer characters.
        txtTipIns.Text = Mid(modComent, 1, 1)
        txtIns.Text = Mid(modComent, 2, 5)
        txtAlmCom.Text = modAlmCom
        ' strAlmacen is one shared field. It is set just before each Leer_Almacen call, and the
        ' label takes its value right after. Keep each set, call and read together, because the
        ' second warehouse overwrites the first.
        strAlmacen = txtAlmCom.Text
        Leer_Almacen()
        lblAlmCom.Text = strAlmacen
        txtAlmVta.Text = modAlmVta
        strAlmacen = txtAlmVta.Text
        Leer_Almacen()
        lblAlmVta.Text = strAlmacen

        ' The exchange rate keeps five decimals, so 19.5 shows as "19.50000".
        txtTca.Text = Format(modTca, "###0.00000")

        ' modVecCom is a string of one-character flags read by 1-based position with Mid. Only the
        ' character "1" checks a box. Any other character, or a position past the end of a short
        ' string, clears it. Only the positions read below are shown on this screen.
        If Mid(modVecCom, 1, 1) = "1" Then
            chkForCve.Checked = True
        Else
            chkForCve.Checked = False
        End If

        ' Position 2 holds a single-digit tax table number. When the string is shorter than 2
        ' characters, "1" is put in first so that Leer_Iva always reads a value.
        txtTabIva.Text = Mid(modVecCom, 2, 1)
        If Len(txtTabIva.Text) = 0 Then
            txtTabIva.Text = "1"
        End If
        Leer_Iva()
        If Mid(modVecCom, 3, 1) = "1" Then
            chkIva.Checked = True
        Else
            chkIva.Checked = False
        End If
        ' This position works the other way from the check boxes. Only "0" selects radP. Any other
        ' character, including a missing one, selects radD.
        If Mid(modVecCom, 4, 1) = "0" Then
            radP.Checked = True
        Else
            radD.Checked = True
        End If
        txtAdu.Text = modAdu

        If Mid(modVecCom, 5, 1) = "1" Then
            chkAutIva.Checked = True
        Else
            chkAutIva.Checked = False
        End If
        If Mid(modVecCom, 6, 1) = "1" Then
            chkAutTca.Checked = True
        Else
            chkAutTca.Checked = False
        End If
        If Mid(modVecCom, 7, 1) = "1" Then
            chkAutMon.Checked = True
        Else
            chkAutMon.Checked = False
        End If
        If Mid(modVecCom, 8, 1) = "1" Then
            chkAutPco.Checked = True
        Else
            chkAutPco.Checked = False
        End If

        ' FACTURAS (SOLO AVISA)
        If Mid(modVecCom, 9, 1) = "1" Then
            chkExhFac.Checked = True
        Else
            chkExhFac.Checked = False
        End If
        ' INTEGRACION CON CONTABILIDAD
        If Mid(modVecCom, 10, 1) = "1" Then
            chkIntCnt.Checked = True
        Else
            chkIntCnt.Checked = False
        End If

        '------------------------------------------------------------------------------
        'CAMPOS DE TEXTO
        '--------------------------------------------------------------------------------
        txtTp.Text = modTipo
        ' The lookup runs only when staCnx holds "1". Otherwise txtTp keeps the raw modTipo value.
        If staCnx = "1" Then
            Leer_TipPol()
        End If
        ' IMPRIME PEDIMENTOS EN POLIZA
        If Mid(modVecCom, 11, 1) = "1" Then
            chkPed.Checked = True
        Else
            chkPed.Checked = False
        End If
        ' INICIALIZA FACTURAS Y/O ALMACENES CON CANTIDADES CERO
        If Mid(modVecCom, 15, 1) = "1" Then
            chkFacZro.Checked = True
        Else
            chkFacZro.Checked = False
        End If
        ' INICIALIZAR INSUMOS CON CANTIDAD CERO
        If Mid(modVecCom, 16, 1) = "1" Then
            chkInsZro.Checked = True
        Else
            chkInsZro.Checked = False
        End If
        ' ALMACENES DE PRODUCTOS PENDIENTES
        If Mid(modVecCom, 21, 1) = "1" Then
            chkSolImp.Checked = True
        Else
            chkSolImp.Checked = False
        End If
        ' BORRAR POLIZAS
        If Mid(modVecCom, 22, 1) = "1" Then
            chkBorPol.Checked = True
        Else
            chkBorPol.Checked = False
        End If
        ' MOSTRAR FRMSELARCCOM
        If Mid(modVecCom, 23, 1) = "1" Then
            chkExhExi.Checked = True
        Else
            chkExhExi.Checked = False
        End If
        ' MOSTRAR FRMENVAR (ENVIAR CORREO) DESPUES DE GRABAR FACTURA
        If Mid(modVecCom, 28, 1) = "1" Then
            chkEnvMai.Checked = True
        Else
            chkEnvMai.Checked = False
        End If
        ' CANCELAR POLIZAS
        If Mid(modVecCom, 43, 1) = "1" Then
            chkCancPol.Checked = True
        Else
            chkCancPol.Checked = False
        End If
        ' REGISTRO DE PRUEBA EN pro014
        If Mid(modVecCom, 44, 1) = "1" Then
            chkRegPru.Checked = True
        Else
            chkRegPru.Checked = False
        End If
        ' TABLAS DE APLICACIÓN (IVA: ID, TCA, INFLACIÓN)
        If Mid(modVecCom, 45, 1) = "1" Then
            chkTabApl.Checked = True
        Else
            chkTabApl.Checked = False
        End If
        ' DLS MX
        If Mid(modVecCom, 46, 1) = "1" Then
            chkDls.Checked = True
        Else
            chkDls.Checked = False
        End If
        ' ALTMOV
        If Mid(modVecCom, 47, 1) = "1" Then
            chkAltIns.Checked = True
        Else
            chkAltIns.Checked = False
        End If
        ' POSB
        If Mid(modVecCom, 48, 1) = "1" Then
            chkPosb.Checked = True
        Else
            chkPosb.Checked = False
        End If
        ' => NO CONCILIA CON CONTABILIDAD
        If Mid(modVecCom, 50, 1) = "1" Then
            chkAplCon.Checked = True
        Else
            chkAplCon.Checked = False
        End If
        ' EXHIBIR FRMENVDOC2 PARA PÓLIZAS
        If Mid(modVecCom, 51, 1) = "1" Then
            chkExhPol.Checked = True
        Else
            chkExhPol.Checked = False
        End If
        ' IMPRIMIR BORRADOR DE POLIZA CADA VEZ QUE SE GRABE
        If Mid(modVecCom, 52, 1) = "1" Then
            chkImpPol.Checked = True
        Else
            chkImpPol.Checked = False
        End If
        ' DESCUENTO
        If Mid(modVecCom, 53, 1) = "1" Then
            chkDescuento.Checked = True
        Else
            chkDescuento.Checked = False
        End If
        'NO CALCULAR DESCUENTO=0 EN MODALIDADES DE DESCUENTO (txtcan.LostFocus)
        If Mid(modVecCom, 55, 1) = "1" Then
            chkCalc.Checked = True
        Else
            chkCalc.Checked = False
        End If
        ' CREAR CTA DE PROVEEDORES A PARTIR DEL RFC 
        If Mid(modVecCom, 58, 1) = "1" Then
            chkCre.Checked = True
        Else
            chkCre.Checked = False
        End If
        ' INTEGRAR POLIZAS CON CXP
        If Mid(modVecCom, 59, 1) = "1" Then
            chkIntCxp.Checked = True
        Else
            chkIntCxp.Checked = False
        End If
        ' PERMITIR MODIFICAR CREDITOS (txtIcr.Text)
        If Mid(modVecCom, 62, 1) = "1" Then
            chkModCre.Checked = True
        Else
            chkModCre.Checked = False
        End If
        ' SISTEMA CORPORATIVO DE CUENTAS POR PAGAR
        If Mid(modVecCom, 63, 1) = "1" Then
            chkSie.Checked = True
        Else
            chkSie.Checked = False
        End If
        ' DIOT
        If Mid(modVecCom, 64, 1) = "1" Then
            chkDiot.Checked = True
        Else
            chkDiot.Checked = False
        End If
        ' PERMITIR MODIFICAR PERIODO DE APLICACION Y ANULACION DE IVA 
        If Mid(modVecCom, 71, 1) = "1" Then
            chkPerModIva.Checked = True
        Else
            chkPerModIva.Checked = False
        End If
        ' CREAR PROVEEDORES IMPORTADORES EN POSICIONES POSB 
        If Mid(modVecCom, 72, 1) = "1" Then
            chkCrePol.Checked = True
        Else
            chkCrePol.Checked = False
        End If
        ' INDICA SI HAY DESCUENTOS A NIVEL PRODUCTO 
        If Mid(modVecCom, 73, 1) = "1" Then
            chkDscPro.Checked = True
        Else
            chkDscPro.Checked = False
        End If
        ' HABILITAR TBAPLDV2 Y TBAPLINF2 AL USUARIO 
        If Mid(modVecCom, 74, 1) = "1" Then
            chkTabApl2.Checked = True
        Else
            chkTabApl2.Checked = False
        End If
        ' HABILITAR TBAPLDV3 AL USUARIO 
        If Mid(modVecCom, 76, 1) = "1" Then
            chkTabApl3.Checked = True
        Else
            chkTabApl3.Checked = False
        End If
        ' HABILITAR MODIFICACION DE FACTURAS CON IMPORTES EN CENTAVOS 
        If Mid(modVecCom, 77, 1) = "1" Then
            chkModTxt.Checked = True
        Else
            chkModTxt.Checked = False
        End If
        ' HABILITAR REPORTES ESPECIALES (INTERCAMBIA FORMA.RPT POR REPTPRECOMGRAF.RPT)
        If Mid(modVecCom, 92, 1) = "1" Then
            chkRepEsp.Checked = True
        Else
            chkRepEsp.Checked = False
        End If
        ' NO VALIDA IMPORTES EN FOLIOS FISCALES B 
        If Mid(modVecCom, 94, 1) = "1" Then
            chkNoValImpFolFis.Checked = True
        Else
            chkNoValImpFolFis.Checked = False
        End If
        ' INCLUIR TODO EL GRUPO EN EL DOCUMENTO 
        If Mid(modVecCom, 95, 1) = "1" Then
            chkIncTodGpo.Checked = True
        Else
            chkIncTodGpo.Checked = False
        End If
        ' TIPO FACTURACION CONTINUA
        If Mid(modVecCom, 96, 1) = "1" Then
            chkTipFac.Checked = True
        Else
            chkTipFac.Checked = False
        End If
        ' DESHABILITAR VALIDACION DE COMPRAS, VENTAS, PRODUCCION ENTRE EMPRESAS - FACTURACION MULTI-EMPRESA
        If Mid(modVecCom, 98, 1) = "1" Then
            chkNoFecEST.Checked = True
        Else
            chkNoFecEST.Checked = False
        End If
        ' GRABAR DOCUMENTOS CORPORATIVO DE CUENTAS POR PAGAR
        If Mid(modVecCom, 108, 1) = "1" Then
            chkGrabDocSvrCorpCxp.Checked = True
        Else
            chkGrabDocSvrCorpCxp.Checked = False
        End If
        ' REGISTRAR FOLIOS FISCALES DE FACTURAS PARA RECEPCION DE ENTRADAS
        If Mid(modVecCom, 121, 1) = "1" Then
            chkReFolFis.Checked = True
        Else
            chkReFolFis.Checked = False
        End If
        ' NO PERMITIR REALIZAR EL FASE "COMPRAS, VENTAS, PRODUCCION: UPC". NO HABRÁ DESCUENTO
        If Mid(modVecCom, 134, 1) = "1" Then
            chkNoUpc.Checked = True
        Else
            chkNoUpc.Checked = False
        End If
        ' HABILITAR REMISIONES EN FACTURAS
        If Mid(modVecCom, 146, 1) = "1" Then
            chkHabRem.Checked = True
        Else
            chkHabRem.Checked = False
        End If
        ' ENVIAR INVENTARIO AL FINALIZAR LA FASE "COMPRAS, VENTAS, PRODUCCION: SIGNAR PICKING"
        If Mid(modVecCom, 148, 1) = "1" Then
            chkEnviar.Checked = True
        Else
            chkEnviar.Checked = False
        End If
        ' CONSIDERAR INVENTARIO INICIAL (AL FINAL DE VOLUMETRIA POR UM, CxP, IMPORTADOR, ETC.)
        If Mid(modVecCom, 168, 1) = "1" Then
            chkConsIns.Checked = True
        Else
            chkConsIns.Checked = False
        End If
        ' NO TOMAR EN CUENTA INVENTARIO INICIAL PARA LA VALIDACION DEL II/NUP EN ENTRADAS NORMALES
        If Mid(modVecCom, 169, 1) = "1" Then
            chkNoIniCom.Checked = True
        Else
            chkNoIniCom.Checked = False
        End If
        ' NO UTILIZAR CANTIDAD RESTANTE PARA VALIDACION DE II/NUP EN ENTRADAS NORMALES
        If Mid(modVecCom, 170, 1) = "1" Then
            chkNoRes.Checked = True
        Else
            chkNoRes.Checked = False
        End If

        ' modDias is stored 1-based and the list is 0-based, so "3" selects index 2. CInt throws
        ' on a non-numeric value. "0" gives -1, which leaves nothing selected. A value above the
        ' item count throws.
        cmbDias.SelectedIndex = CInt(modDias) - 1
        ' Unlike cmbDias, mTipFac is used as the index with no shift. Val returns 0 for an empty
        ' or non-numeric value, so that case falls back to the first entry.
        cmbTipoFac.SelectedIndex = CInt(Val(mTipFac))
        ' Withholding rates keep six decimals, so 0.106667 shows as "0.106667". A shorter format
        ' would round the rate the user sees.
        txtIsrRet.Text = Format(mdecPorRetIsr, "#0.000000")
        txtIvaRet.Text = Format(mdecPorRetIva, "#0.000000")
    End Sub

    ''' <summary>
    ''' Runs strDatos exactly as it stands, so the statement must be built before the call. The
    ''' connection is opened and disposed within this one call.
    ''' </summary>
    Private Sub Actualiza_datos()

        Try

            ' Abre conexion de datos
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            ' cnnBDOpe must refer to a connection object on entry. Finally calls Close and Dispose
            ' on it without checking for Nothing.
            cnnBDOpe.Open()
            ' Instruccion SQL: Actualiza datos del producto
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            ' Ejecuta instruccion
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            ' Passed on, so the screen shows it, writes no audit entry and stays open.
            Throw New Exception("Error al actualizar datos:" & Err.Number & " " & Err.Description, ex)
        Finally
            ' Cierra y libera objetos de conexion
            If cmdDatos IsNot Nothing Then
                cmdDatos.Dispose()
            End If
            ' Close is allowed on a connection that never opened, so this also runs when Open
            ' failed.
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

End Class
