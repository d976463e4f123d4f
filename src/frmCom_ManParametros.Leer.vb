' Loads the parameter row whose key is strClave from table OpePrm into form-level fields, and
' shows some of them in the form's text boxes. Columns are read by ordinal position. Each read is
' wrapped in its own Try, so a NULL or mistyped column falls back to a default value without
' stopping the other reads. bolExisteRegistro reports to callers whether a row was found and
' processed. The shared connection, command, adapter and reader are opened here and released in
' the Finally block at the end of each call.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class frmCom_ManParametros
    Inherits System.Windows.Forms.Form

    Private Sub Leer_Parametros()
        Try
            ' The flag is reset first, so any early failure or a missing row leaves it False.
            bolExisteRegistro = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            ' SELECT * is used, so every ordinal read below depends on the physical column order
            ' of OpePrm.
            strPrm = "SELECT * FROM OpePrm WHERE OpePrm_Cve = " & PreparaStr(strClave)

            'Comandos de ejecución
            cmdOpe = New SqlCommand(strPrm, cnnBDOpe)
            dapOpe.SelectCommand = New SqlCommand(strPrm, cnnBDOpe)
            darOpe = cmdOpe.ExecuteReader

            ' Only the first matching row is used. When there is no row, none of the fields below
            ' are touched and they keep whatever values they held before.
            If darOpe.HasRows() AndAlso darOpe.Read() Then
                Try
                    modMesOpe = darOpe.GetString(7)
                    ' Left-pads the trimmed value to two characters, so "3" becomes "03" and ""
                    ' becomes "00". A value longer than two characters gives StrDup a negative
                    ' count, which throws, and the Catch then sets "01".
                    modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim
                Catch ex As Exception
                    modMesOpe = "01"
                End Try
                ' GetDecimal throws on a NULL or non-decimal column, and the Catch supplies the
                ' default instead.
                Try
                    modTca = darOpe.GetDecimal(13)
                Catch ex As Exception
                    modTca = 1
                End Try
                Try
                    modAlmCom = darOpe.GetString(18)
                Catch ex As Exception
                    modAlmCom = "001"
                End Try
                Try
                    modAlmVta = darOpe.GetString(19)
                Catch ex As Exception
                    modAlmVta = "001"
                End Try
                Try
                    modAdu = darOpe.GetString(20)
                Catch ex As Exception
                    modAdu = ""
                End Try
                Try
                    modCtaIva = darOpe.GetString(21)
                Catch ex As Exception
                    modCtaIva = ""
                End Try
                Try
                    modNomCtaIva = darOpe.GetString(22)
                Catch ex As Exception
                    modNomCtaIva = ""
                End Try
                Try
                    modTipo = darOpe.GetString(23)
                Catch ex As Exception
                    modTipo = ""
                End Try
                Try
                    modCtaComPrv = darOpe.GetString(24)
                Catch ex As Exception
                    modCtaComPrv = ""
                End Try
                Try
                    modNomComPrv = darOpe.GetString(25)
                Catch ex As Exception
                    modNomComPrv = ""
                End Try
                Try
                    modVecCom = darOpe.GetString(26)
                    ' strVecSeg is updated only when the read succeeds. On fallback it keeps its
                    ' earlier value while modVecCom gets the zero-filled default.
                    strVecSeg = modVecCom
                Catch ex As Exception
                    modVecCom = StrDup(250, "0")
                End Try
                Try
                    modComent = darOpe.GetString(43).Trim
                Catch ex As Exception
                    modComent = ""
                End Try
                Try
                    modDias = darOpe.GetString(73)
                Catch ex As Exception
                    modDias = "30"
                End Try
                Try
                    modVecFac = darOpe.GetString(32)
                Catch ex As Exception
                    modVecFac = StrDup(250, "0")
                End Try
                Try
                    mIva0 = darOpe.GetDecimal(103)
                Catch ex As Exception
                    mIva0 = 16
                End Try
                Try
                    mIva1 = darOpe.GetDecimal(104)
                Catch ex As Exception
                    mIva1 = 11
                End Try
                Try
                    mIva2 = darOpe.GetDecimal(105)
                Catch ex As Exception
                    mIva2 = 0
                End Try
                Try
                    mIva3 = darOpe.GetDecimal(106)
                Catch ex As Exception
                    mIva3 = 0
                End Try
                Try
                    mTipFac = darOpe.GetString(123)
                Catch ex As Exception
                    mTipFac = "0"
                End Try
                Try
                    mdecPorRetIsr = darOpe.GetDecimal(124)
                Catch ex As Exception
                    mdecPorRetIsr = 0
                End Try
                Try
                    mdecPorRetIva = darOpe.GetDecimal(125)
                Catch ex As Exception
                    mdecPorRetIva = 0
                End Try
                Try
                    mdecPorDes = darOpe.GetDecimal(134)
                Catch ex As Exception
                    mdecPorDes = 100
                End Try
                ' The "##0.0000" format always shows four decimals, so the default 100 displays as
                ' "100.0000".
                txtPorDes.Text = Format(mdecPorDes, "##0.0000").ToString

                Try
                    mdecPorRecRes = darOpe.GetDecimal(135)
                Catch ex As Exception
                    mdecPorRecRes = 4
                End Try
                txtPorRecRes.Text = Format(mdecPorRecRes, "##0.0000").ToString

                Try
                    mdecPorFle = darOpe.GetDecimal(136)
                Catch ex As Exception
                    mdecPorFle = 4
                End Try
                txtPorFle.Text = Format(mdecPorFle, "##0.0000").ToString

                Try
                    mCveIdeCli = darOpe.GetString(138)
                Catch ex As Exception
                    mCveIdeCli = ""
                End Try
                txtIdeCli.Text = mCveIdeCli

                Try
                    mCveIdePrv = darOpe.GetString(139)
                Catch ex As Exception
                    mCveIdePrv = ""
                End Try
                txtIdePrv.Text = mCveIdePrv

                Try
                    strVecVarios = darOpe.GetString(140)
                Catch ex As Exception
                    ' The 500-space default keeps the Mid call below working on a string that is
                    ' long enough.
                    strVecVarios = StrDup(500, " ")
                End Try

                Try
                    ' Mid is 1-based, so this takes characters 10 through 89. A shorter string
                    ' yields only what exists, or "" when it ends before position 10, so it does
                    ' not throw for that reason.
                    mNombreComercial = Mid(strVecVarios, 10, 80).Trim
                Catch ex As Exception
                    mNombreComercial = ""
                End Try
                txtNomCom.Text = mNombreComercial

                Try
                    mstrIdSuc = darOpe.GetString(141).Trim
                Catch ex As Exception
                    mstrIdSuc = ""
                End Try
                txtIdSuc.Text = mstrIdSuc

                Try
                    mstrUrlSvrCorpCxp = darOpe.GetString(142).Trim
                Catch ex As Exception
                    mstrUrlSvrCorpCxp = ""
                End Try
                txtUrlSvrCorpCxp.Text = mstrUrlSvrCorpCxp

                Try
                    mstrLicSvrCorpCxp = darOpe.GetString(143).Trim
                Catch ex As Exception
                    mstrLicSvrCorpCxp = ""
                End Try
                txtLicSvrCorpCxp.Text = mstrLicSvrCorpCxp

                Try
                    mdecPorOut = darOpe.GetDecimal(157)
                Catch ex As Exception
                    mdecPorOut = 6
                End Try
                txtPorOut.Text = Format(mdecPorOut, "##0.0000").ToString

                Try
                    mdecPorRetIsrResico = darOpe.GetDecimal(158)
                Catch ex As Exception
                    ' The Decimal is built from the Double literal 1.25, which is shown as
                    ' "1.2500".
                    mdecPorRetIsrResico = New Decimal(1.25)
                End Try
                txtPorRetIsr.Text = Format(mdecPorRetIsrResico, "##0.0000").ToString

                Try
                    mTelRem = darOpe.GetString(161).Trim
                Catch ex As Exception
                    mTelRem = ""
                End Try
                txtTelRem.Text = mTelRem

                Try
                    mEmaRem = darOpe.GetString(162).Trim
                Catch ex As Exception
                    mEmaRem = ""
                End Try
                txtEma.Text = mEmaRem

                ' The flag is set only after every column has been processed, because each
                ' per-field Catch lets execution reach this point.
                bolExisteRegistro = True
            End If
            ' Exit Sub inside the Try still runs the Finally block, so the resources are released
            ' on success too.
            Exit Sub
        Catch ex As Exception
            ' This Catch receives only failures outside the per-field blocks, such as opening the
            ' connection or running the query. The error message is shown and bolExisteRegistro
            ' stays False.
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            cmdOpe.Dispose()
            dapOpe.Dispose()
            ' The reader is closed only when one was created, because a failure before
            ' ExecuteReader can leave darOpe as Nothing.
            If darOpe IsNot Nothing Then darOpe.Close()

            ' The connection is closed and disposed on every call, so the next call must set
            ' ConnectionString and open it again, as the start of this method does.
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

#Region " Windows Form Designer generated code "

#End Region

End Class
