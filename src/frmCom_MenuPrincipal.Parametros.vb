' Loads one row of the OpePrm parameter table into the form's shared fields so the rest of the
' application can read company data, account numbers, tax rates, mail settings and packed flag
' strings from them. Leer_Parametros opens cnnBDOpe, runs a query keyed by strClave, and copies
' each column by its fixed ordinal into a field. Each field gets its own fallback when its column
' is null, of another type or absent. The fields, the connection and the data objects are declared
' elsewhere in the partial class and are shared with its other parts. Afterwards,
' bolExisteRegistro tells callers whether a row was actually loaded.
Imports System.ServiceModel
Imports System.Reflection.Assembly
Imports System.Security.Cryptography
Imports System.Text.Encoding
Imports System.Management
Partial Public Class frmCom_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the parameter row for strClave and fills the shared fields. modstrcnnBDOpe and
    ''' strClave must be set beforehand, and dapOpe must already exist because it is used without a
    ''' null check. A failure to connect or query is shown in a message box and is not raised to the
    ''' caller.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            ' Cleared first so that a missing row, or an exception outside the per-field handlers,
            ' leaves it False. It becomes True only after every column has been attempted.
            bolExisteRegistro = False

            'Se carga la conexion con la base de datos
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            ' Opened here and closed and disposed in the Finally block, so each call opens
            ' cnnBDOpe afresh.
            cnnBDOpe.Open()
            ' SELECT * means every ordinal read below depends on the physical column order of
            ' OpePrm. Inserting or reordering a column shifts values into the wrong fields, with
            ' no error unless the types clash.
            strPrm = "SELECT * FROM OpePrm WHERE OpePrm_Cve = " & PreparaStr(strClave)
            cmdOpe = New SqlClient.SqlCommand(strPrm, cnnBDOpe)

            dapOpe.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDOpe)
            ' The values come from the reader, not the adapter, and only the first row returned is
            ' used.
            darOpe = cmdOpe.ExecuteReader

            ' With no matching row nothing below runs, and every field keeps whatever value it had
            ' before the call.
            If darOpe.HasRows Then
                If darOpe.Read Then
                    'Ponemos los datos en el objeto VECTOR para su uso en toda la aplicacion
                    Try
                        ' Each field has its own Try so that one null, mistyped or missing column
                        ' falls back to its default without stopping the others. GetString throws
                        ' on a database null, on a non-string column and on an ordinal beyond the
                        ' column count.
                        modMesOpe = darOpe.GetString(7).Trim
                        ' Left-pads the month to two digits: "3" becomes "03", and "12" stays "12"
                        ' because StrDup(0) adds nothing. A value longer than two characters gives
                        ' a negative count, StrDup throws, and the catch sets "01".
                        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim
                    Catch ex As Exception
                        modMesOpe = "01"
                    End Try
                    Try
                        modDom = darOpe.GetString(9).Trim
                    Catch ex As Exception
                        modDom = ""
                    End Try
                    Try
                        modCol = darOpe.GetString(10).Trim
                    Catch ex As Exception
                        modCol = ""
                    End Try
                    Try
                        modCiu = darOpe.GetString(11).Trim
                    Catch ex As Exception
                        modCiu = ""
                    End Try
                    Try
                        modRfc = darOpe.GetString(12).Trim
                    Catch ex As Exception
                        modRfc = ""
                    End Try
                    Try
                        ' GetDecimal throws on a null or on a column of another numeric type, so
                        ' such a column falls back to 1.
                        modTca = darOpe.GetDecimal(13)
                    Catch ex As Exception
                        modTca = 1
                    End Try
                    Try
                        ' Stored without trimming, unlike most text fields here; the fallback is
                        ' "001".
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
                        modCtaIva = darOpe.GetString(21).Trim
                    Catch ex As Exception
                        modCtaIva = ""
                    End Try
                    Try
                        modNomCtaIva = darOpe.GetString(22).Trim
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
                        ' This text is read by position further on. Its fallback is 250 "0"
                        ' characters so that positional reads still find characters.
                        modVecCom = darOpe.GetString(26)
                    Catch ex As Exception
                        modVecCom = StrDup(250, "0")
                    End Try
                    Try
                        ' Takes characters 150 through 161, since Mid is one-based. With the
                        ' 250-zero fallback this yields twelve zeros. A stored string shorter than
                        ' 150 characters yields an empty string, because Mid does not throw for a
                        ' start past the end.
                        mMesAud = Mid(modVecCom, 150, 12)
                    Catch
                        mMesAud = StrDup(12, "0")
                    End Try
                    Try
                        modCtaIvaF = darOpe.GetString(27)
                    Catch ex As Exception
                        modCtaIvaF = ""
                    End Try
                    Try
                        modNomCtaIvaF = darOpe.GetString(28)
                    Catch ex As Exception
                        modNomCtaIvaF = ""
                    End Try
                    Try
                        ' Follows the same pattern as modVecCom, with the same 250-zero fallback.
                        modVecFac = darOpe.GetString(32)
                    Catch ex As Exception
                        modVecFac = StrDup(250, "0")
                    End Try
                    Try
                        modLugExp = darOpe.GetString(39).Trim
                    Catch ex As Exception
                        modLugExp = ""
                    End Try
                    Try
                        modMensaje2 = darOpe.GetString(40).Trim
                    Catch ex As Exception
                        modMensaje2 = ""
                    End Try
                    Try
                        modComent = darOpe.GetString(43).Trim
                    Catch ex As Exception
                        modComent = ""
                    End Try
                    Try
                        modForPre = darOpe.GetString(45).Trim
                    Catch ex As Exception
                        modForPre = ""
                    End Try
                    Try
                        modAge = darOpe.GetString(47).Trim
                    Catch ex As Exception
                        modAge = ""
                    End Try
                    Try
                        modCtaFle = darOpe.GetString(48).Trim
                    Catch ex As Exception
                        modCtaFle = ""
                    End Try
                    Try
                        modNomCtaFle = darOpe.GetString(49).Trim
                    Catch ex As Exception
                        modNomCtaFle = ""
                    End Try
                    Try
                        mCtaIsrRetC = darOpe.GetString(50).Trim
                    Catch ex As Exception
                        mCtaIsrRetC = ""
                    End Try
                    Try
                        mNomCtaIsrRetC = darOpe.GetString(51).Trim
                    Catch ex As Exception
                        mNomCtaIsrRetC = ""
                    End Try
                    Try
                        mCtaIvaRetC = darOpe.GetString(52).Trim
                    Catch ex As Exception
                        mCtaIvaRetC = ""
                    End Try
                    Try
                        mNomCtaIvaRetC = darOpe.GetString(53).Trim
                    Catch ex As Exception
                        mNomCtaIvaRetC = ""
                    End Try
                    Try
                        ' Kept as text rather than a number; the fallback is the string "30".
                        modDias = darOpe.GetString(73)
                    Catch ex As Exception
                        modDias = "30"
                    End Try
                    Try
                        modForFac = darOpe.GetString(74)
                    Catch ex As Exception
                        modForFac = "000"
                    End Try
                    Try
                        ' The mail settings are read as trimmed strings. On failure the host,
                        ' security flag and port take the literal defaults below, and the other
                        ' mail fields become empty.
                        mSvrSmtp = darOpe.GetString(94).Trim
                    Catch ex As Exception
                        mSvrSmtp = "smtp.live.com"
                    End Try
                    Try
                        mCveSmtp = darOpe.GetString(95).Trim
                    Catch ex As Exception
                        mCveSmtp = ""
                    End Try
                    Try
                        mSegSmtp = darOpe.GetString(96).Trim
                    Catch ex As Exception
                        mSegSmtp = "0"
                    End Try
                    Try
                        mPtoSmtp = darOpe.GetString(97).Trim
                    Catch ex As Exception
                        mPtoSmtp = "587"
                    End Try
                    Try
                        mDeEmi = darOpe.GetString(98).Trim
                    Catch ex As Exception
                        mDeEmi = ""
                    End Try
                    Try
                        mPswEmi = darOpe.GetString(99).Trim
                    Catch ex As Exception
                        mPswEmi = ""
                    End Try
                    Try
                        mAsuEmi = darOpe.GetString(100).Trim
                    Catch ex As Exception
                        mAsuEmi = ""
                    End Try
                    Try
                        mMsgEmi = darOpe.GetString(101).Trim
                    Catch ex As Exception
                        mMsgEmi = ""
                    End Try
                    Try
                        mCopia = darOpe.GetString(102).Trim
                    Catch ex As Exception
                        mCopia = ""
                    End Try
                    Try
                        ' The four rate columns fall back independently: 16 and 11 for the first
                        ' two, 0 for the other two.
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
                        ' Branch number and name both fall back to "000" and are not trimmed.
                        mNumSuc = darOpe.GetString(119)
                    Catch ex As Exception
                        mNumSuc = "000"
                    End Try
                    Try
                        mNOmSuc = darOpe.GetString(120)
                    Catch ex As Exception
                        mNOmSuc = "000"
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
                        mCtaIsrRet = darOpe.GetString(126).Trim
                    Catch ex As Exception
                        mCtaIsrRet = ""
                    End Try
                    Try
                        mNomCtaIsrRet = darOpe.GetString(127).Trim
                    Catch ex As Exception
                        mNomCtaIsrRet = ""
                    End Try
                    Try
                        mCtaIvaRet = darOpe.GetString(128).Trim
                    Catch ex As Exception
                        mCtaIvaRet = ""
                    End Try
                    Try
                        mNomCtaIvaRet = darOpe.GetString(129).Trim
                    Catch ex As Exception
                        mNomCtaIvaRet = ""
                    End Try
                    Try
                        mdecPorDes = darOpe.GetDecimal(134)
                    Catch ex As Exception
                        mdecPorDes = 0
                    End Try
                    Try
                        mdecPorRecRes = darOpe.GetDecimal(135)
                    Catch ex As Exception
                        mdecPorRecRes = 0
                    End Try
                    Try
                        mdecPorFle = darOpe.GetDecimal(136)
                    Catch ex As Exception
                        mdecPorFle = 0
                    End Try
                    Try
                        mCveIdeCli = darOpe.GetString(138)
                    Catch ex As Exception
                        mCveIdeCli = ""
                    End Try
                    Try
                        mCveIdePrv = darOpe.GetString(139)
                    Catch ex As Exception
                        mCveIdePrv = ""
                    End Try
                    Try
                        ' Another positional string, 500 characters long; its fallback is spaces,
                        ' not zeros.
                        strVecVarios = darOpe.GetString(140)
                    Catch ex As Exception
                        strVecVarios = StrDup(500, " ")
                    End Try
                    Try
                        ' The first three characters of strVecVarios; with the space fallback this
                        ' gives three spaces.
                        modAlmRem = Mid(strVecVarios, 1, 3)
                    Catch ex As Exception
                        modAlmRem = "010"
                    End Try
                    Try
                        ' Characters 10 through 89 hold the commercial name padded with zeros.
                        mNombreComercial = Mid(strVecVarios, 10, 80)
                        ' Every "0" becomes a space before trimming, so padding disappears but
                        ' zeros inside the name also turn into spaces. A slice "ABC000" gives
                        ' "ABC", and "A0B" gives "A B".
                        mNombreComercial = Replace(mNombreComercial, "0", " ").Trim
                    Catch ex As Exception
                        mNombreComercial = ""
                    End Try
                    Try
                        mstrIdSuc = darOpe.GetString(141).Trim
                    Catch ex As Exception
                        mstrIdSuc = ""
                    End Try
                    Try
                        mstrUrlSvrCorpCxp = darOpe.GetString(142).Trim
                    Catch ex As Exception
                        mstrUrlSvrCorpCxp = ""
                    End Try
                    Try
                        mstrLicSvrCorpCxp = darOpe.GetString(143).Trim
                    Catch ex As Exception
                        mstrLicSvrCorpCxp = ""
                    End Try
                    Try
                        ' A null or non-date column falls back to today's date with no time part.
                        datFecCon1 = darOpe.GetDateTime(144)
                    Catch ex As Exception
                        datFecCon1 = Now.Date
                    End Try
                    ' Copied outside the Try so the second field gets the value whether it came
                    ' from the row or from the fallback. The same copy follows for the second
                    ' date.
                    mdatConFec1 = datFecCon1
                    Try
                        datFecCon2 = darOpe.GetDateTime(145)
                    Catch ex As Exception
                        datFecCon2 = Now.Date
                    End Try
                    mdatConFec2 = datFecCon2
                    Try
                        mCtaIvaRetOut = darOpe.GetString(155).Trim
                    Catch ex As Exception
                        mCtaIvaRetOut = ""
                    End Try
                    Try
                        mNomCtaIvaRetOut = darOpe.GetString(156).Trim
                    Catch ex As Exception
                        mNomCtaIvaRetOut = ""
                    End Try
                    Try
                        mdecPorOut = darOpe.GetDecimal(157)
                    Catch ex As Exception
                        mdecPorOut = 0
                    End Try
                    Try
                        ' Unlike the other percentage fields, which fall back to 0, this one
                        ' defaults to 1.25.
                        mdecPorRetIsrResico = darOpe.GetDecimal(158)
                    Catch ex As Exception
                        mdecPorRetIsrResico = 1.25D
                    End Try
                    Try
                        mCtaIeps = darOpe.GetString(159).Trim
                    Catch ex As Exception
                        mCtaIeps = ""
                    End Try
                    Try
                        mNomCtaIeps = darOpe.GetString(160).Trim
                    Catch ex As Exception
                        mNomCtaIeps = ""
                    End Try
                    Try
                        ' Falls back to a single period rather than empty text, and so does the
                        ' next field.
                        mTelRem = darOpe.GetString(161).Trim
                    Catch ex As Exception
                        mTelRem = "."
                    End Try
                    Try
                        mEmaRem = darOpe.GetString(162).Trim
                    Catch ex As Exception
                        mEmaRem = "."
                    End Try
                    ' Reached only after the row was read. Because each column has its own
                    ' handler, a failure on a single column does not stop this from being set.
                    bolExisteRegistro = True
                End If
            End If
        Catch Excepcion As Exception
            'Mostramos el Mensaje de la Excepcion 
            MessageBox.Show(Excepcion.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Cleanup runs even when Open or ExecuteReader failed, which is why cmdOpe and darOpe
            ' are checked for Nothing: they may never have been assigned.
            If cmdOpe IsNot Nothing Then cmdOpe.Dispose()
            dapOpe.Dispose()
            ' The reader is closed before the connection it reads from.
            If darOpe IsNot Nothing Then darOpe.Close()
            ' Closing and disposing releases the connection. The next call assigns the connection
            ' string again before opening.
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
End Class
