''' <summary>
''' Edits the company's general address data kept in the OpePrm row with key '0001' and writes it
''' back. On load, Leer_Parametros reads that row by column position into fields and text boxes, and
''' resolves the stored city code through Leer_Ciudad. The same lookup runs when a three-character
''' city code is typed, when Down or Enter is pressed, or when a code is picked in the city query
''' form. Leer_Ciudad and its callers pass the code and the resulting city, state and country
''' through the shared module variables modCveCiu, modCiu, modEdo and modPai. Saving copies the
''' controls into module variables and runs a parameterized UPDATE through Actualiza_datos; only
''' when bolError stays False does it log the change and close the form.
''' </summary>
Public Class frmCom_ManDatGrl
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    Dim claExhibeLogo As New claseExhibeLogo

    ''' <summary>
    ''' Separate connections per task: cnnBDOpe for parameter reads and updates, cnnBDOpeCiu for
    ''' city lookups, cnnBDOpeCdx for combo data. Because Leer_Ciudad has its own connection, it can
    ''' run while Leer_Parametros still has a reader open on cnnBDOpe.
    ''' </summary>
    Dim cnnBDOpe As New SqlClient.SqlConnection
    Dim cnnBDOpeCdx As New SqlClient.SqlConnection
    Dim cnnBDOpeCiu As New SqlClient.SqlConnection

    Dim dapPrm As New SqlClient.SqlDataAdapter
    Dim darPrm As SqlClient.SqlDataReader
    Dim cmdPrm As New SqlClient.SqlCommand
    Dim strPrm As String

    Dim dapCdx As New SqlClient.SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlClient.SqlCommand
    Dim strCdx As String
    Dim davCdx As New DataView
    Dim datCdx As New DataTable

    Dim dapCiudades As New SqlClient.SqlDataAdapter
    Dim dasCiudades As New DataSet
    Dim cmdCiudades As New SqlClient.SqlCommand
    Dim darCiudades As SqlClient.SqlDataReader
    Dim strCiudades As String

    Dim cmdDatos As New SqlClient.SqlCommand
    Dim darDatos As SqlClient.SqlDataReader
    Dim strDatos As String
    ''' <summary>
    ''' Command text and parameter array consumed by Actualiza_datos; both must be set before
    ''' calling it.
    ''' </summary>
    Dim parDatos() As SqlClient.SqlParameter

    Dim strClave As String = "0001"

    ''' <summary>
    ''' Set True by Leer_Parametros and by Leer_Ciudad when their row is found. Leer_Ciudad resets
    ''' it to False first, so after a nested lookup it reflects the city row until Leer_Parametros
    ''' sets it again at its end.
    ''' </summary>
    Dim bolExisteRegistro As Boolean
    Dim strEmp As String
    Dim strDom As String
    Dim strCol As String
    Dim strCiu As String
    Dim strRfc As String
    Dim strImp As String
    Dim staCnx As String
    Dim strMsg As String
    Dim strVecSeg As String
    Dim strCveCiu As String
    Dim strNum As String
    Dim strCp As String
    Dim strEdo As String
    Dim strPai As String
    Dim strMun As String
    Dim strCadOri As String
    ''' <summary>
    ''' Eleven slots, 0 to 10; Msg_Error fills 0 to 7 and leaves the rest Nothing.
    ''' </summary>
    Dim MsgErr(10) As String

    ''' <summary>
    ''' Failure flag: cleared at the start of Grabar_parametros, set on any exception there or in
    ''' Actualiza_datos, and checked by the save button before logging and closing.
    ''' </summary>
    Dim bolError As Boolean

    Dim strTemporal As String
    Dim intI As Integer

    Dim stmRuta As System.IO.Stream
    Dim opfExplorador As New OpenFileDialog
    Dim strCad As String

    Dim datFec As Date
    Dim intAno As Integer
    Dim intMes As Integer
    Dim intDia As Integer
    Dim bLoad As Boolean = True
    Dim datFecCad As Date
    Dim strFecCad As String

    Dim strTipCmb As String
    Dim strDes As String
    Dim intTipCmb As Integer
    Dim intC As Integer
    Dim intRegFis As Integer
    Dim intForPag As Integer
    Dim intMetPag As Integer
    Dim strCtaPag As String
    Dim dr1 As DataRow
#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#End Region

#Region "Load del formulario"

    ''' <summary>
    ''' Order matters: the messages are filled first, then the row is loaded into the controls, and
    ''' only then is the form resized, centered and given its logo.
    ''' </summary>
    Private Sub frmCnt_DatGrl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Msg_Error()
        Me.Leer_Parametros()
        bLoad = False

        Dim oResize As New claseResizeForm
        oResize.ResizeForm(Me, mWidht, mHeight)

        CenterToScreen()

        Dim oLogo As New claseLogoSierra
        oLogo.clase_ExhibeLogo()
        ' The logo image and the icon each have their own Try, so a failure in one leaves the
        ' designer default for that control without stopping the other.
        Try
            PicLogo.Image = oLogo.clase_picLogo1c
        Catch ex As Exception

        End Try

        Try
            Me.Icon = oLogo.clase_icon
        Catch ex As Exception

        End Try

        ' Set last because filling txtCiu in Leer_Parametros can fire TextChanged, and
        ' Exhibe_Ciudad then moves focus to txtCp.
        Me.txtDom.Focus()

    End Sub

#End Region

#Region "Evento textbox"

    Private Sub txtCiu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCiu.TextChanged

        ' Looks up only at exactly three characters. Typing 'A', 'AB', 'ABC' triggers one lookup,
        ' on the third key; codes of other lengths need Down or Enter.
        If Len(txtCiu.Text) = 3 Then
            Me.Exhibe_Ciudad()
        End If

    End Sub

#End Region

#Region "KeyDown"

    Private Sub txtCiu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCiu.KeyDown
        ' Lets the user force the lookup for a code of any length.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Me.Exhibe_Ciudad()
        End If
    End Sub

#End Region

#Region "Exhibe_Ciudad"

    ''' <summary>
    ''' When no city row matches, modCiu, modEdo and modPai are cleared, so the labels show no
    ''' city.
    ''' </summary>
    Private Sub Exhibe_Ciudad()
        ' Leer_Ciudad takes its key from modCveCiu, so it is set before the call.
        modCveCiu = txtCiu.Text.Trim
        modCiu = ""
        modEdo = ""
        modPai = ""
        Me.Leer_Ciudad()
        lblCiu.Text = modCiu.Trim
        lblEdo.Text = modEdo.Trim
        lblPai.Text = modPai.Trim
        Me.txtCp.Focus()
    End Sub

#End Region

#Region "Leer_Parametros"

    ''' <summary>
    ''' Columns are read by ordinal with GetString, so positions 9 to 12 and 90 to 93 depend on the
    ''' table's column order under SELECT *. A NULL makes GetString throw, and each inner Try turns
    ''' that into an empty string.
    ''' </summary>
    Private Sub Leer_Parametros()

        Try
            Me.bolExisteRegistro = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' PreparaStr("0001") returns the quoted literal, so the filter becomes OpePrm_Cve =
            ' '0001'.
            strPrm = "SELECT * FROM OpePrm WHERE OpePrm_Cve = " & PreparaStr("0001")
            cmdPrm = New SqlClient.SqlCommand(strPrm, cnnBDOpe)
            dapPrm.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDOpe)

            darPrm = cmdPrm.ExecuteReader

            ' If no row matches, nothing is filled, bolExisteRegistro stays False and the controls
            ' keep their designer values.
            If darPrm.HasRows Then
                If darPrm.Read() Then
                    Try
                        ' The company name comes from the module variable, not from the row.
                        strEmp = modNombreEmpresa.Trim

                        Try
                            strDom = darPrm.GetString(9).Trim
                        Catch EX As Exception
                            strDom = ""
                        End Try

                        Try
                            strCol = darPrm.GetString(10).Trim
                        Catch EX As Exception
                            strCol = ""
                        End Try

                        Try
                            strCiu = darPrm.GetString(11).Trim
                        Catch EX As Exception
                            strCiu = ""
                        End Try

                        Try
                            strRfc = darPrm.GetString(12).Trim
                        Catch EX As Exception
                            strRfc = ""
                        End Try

                        Try
                            modNum = darPrm.GetString(90).Trim
                        Catch ex As Exception
                            modNum = ""
                        End Try
                        strNum = modNum

                        Try
                            modCodPos = darPrm.GetString(91).Trim
                        Catch ex As Exception
                            modCodPos = ""
                        End Try
                        strCp = modCodPos

                        Try
                            modMun = darPrm.GetString(92).Trim
                        Catch ex As Exception
                            modMun = ""
                        End Try
                        strMun = modMun

                        ' Leer_Ciudad catches its own exceptions, so this Catch fires only when
                        ' column 93 cannot be read as a string, and it then blanks every city
                        ' field. If the code reads but no city row matches, modCiu, modEdo and
                        ' modPai keep whatever they held before.
                        Try
                            strCveCiu = darPrm.GetString(93).Trim
                            modCveCiu = strCveCiu
                            Me.Leer_Ciudad()
                        Catch ex As Exception
                            modCveCiu = ""
                            strCveCiu = ""
                            modCiu = ""
                            modEdo = ""
                            modPai = ""
                            strEdo = ""
                            strPai = ""
                        End Try

                        strEdo = modEdo
                        strPai = modPai

                        Me.lblEmp.Text = strEmp
                        Me.txtDom.Text = strDom
                        Me.txtCol.Text = strCol
                        ' Assigning the code fires txtCiu_TextChanged, so a three-character code
                        ' runs Exhibe_Ciudad again before the labels below are set.
                        Me.txtCiu.Text = modCveCiu
                        Me.txtRfc.Text = strRfc
                        Me.txtNum.Text = strNum
                        Me.txtCp.Text = strCp
                        Me.lblCiu.Text = modCiu.Trim
                        Me.txtMun.Text = strMun
                        Me.lblEdo.Text = Me.strEdo
                        Me.lblPai.Text = Me.strPai

                        ' Reached only after every control has been filled without an exception.
                        bolExisteRegistro = True

                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every path; the reader is closed only if ExecuteReader got as far as
            ' creating it.
            cmdPrm.Dispose()
            dapPrm.Dispose()
            If darPrm IsNot Nothing Then darPrm.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

#End Region

#Region "Actualiza_datos"

    ''' <summary>
    ''' Runs strDatos with parDatos, both set by the caller. Errors are shown and not rethrown;
    ''' bolError is set so the caller can stop after a failed update.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDOpe)
            ' A SqlParameter can belong to only one command's collection, so the caller must build
            ' a fresh parDatos for each call, as Grabar_parametros does.
            If parDatos IsNot Nothing Then cmdDatos.Parameters.AddRange(parDatos)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' Inside the Catch, Err holds the caught exception, so its number and text describe
            ' this failure.
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolError = True
        Finally
            cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

#End Region

#Region "Grabar_parametros"

    Private Sub Grabar_parametros()
        Try
            bolError = False
            ' Controls are copied into module variables first, so other code sees the saved
            ' values. State and country are copied too, but they are not columns in the UPDATE
            ' below.
            modDom = txtDom.Text.Trim()
            modCol = txtCol.Text.Trim
            modCveCiu = txtCiu.Text.Trim
            ' The city name comes from the label, which holds the last lookup result, not from the
            ' typed code.
            modCiu = lblCiu.Text.Trim
            modRfc = txtRfc.Text.Trim
            modNum = txtNum.Text.Trim
            modCodPos = txtCp.Text.Trim
            modMun = txtMun.Text.Trim
            modEdo = lblEdo.Text.Trim
            modPai = lblPai.Text.Trim

            ' Only the fixed key is a literal; every edited value goes in as a parameter, so
            ' quotes in user text need no escaping.
            strPrm = "UPDATE OpePrm SET OpePrm_Dom = @Dom" & _
                " ,OpePrm_Col = @Col" & _
                " ,OpePrm_Ciu = @Ciu" & _
                " ,OpePrm_Rfc = @Rfc" & _
                " ,OpePrm_Num = @Num" & _
                " ,OpePrm_Cp = @Cp" & _
                " ,OpePrm_Mun = @Mun" & _
                " ,OpePrm_CveCiu = @CveCiu" & _
                          " WHERE OpePrm_Cve = " & PreparaStr("0001")

            ' ValorParametro maps blank text to DBNull, so an emptied field is stored as NULL. For
            ' example, a blank txtNum writes NULL to OpePrm_Num.
            parDatos = New SqlClient.SqlParameter() { _
                New SqlClient.SqlParameter("@Dom", ValorParametro(modDom)), _
                New SqlClient.SqlParameter("@Col", ValorParametro(modCol)), _
                New SqlClient.SqlParameter("@Ciu", ValorParametro(modCiu)), _
                New SqlClient.SqlParameter("@Rfc", ValorParametro(modRfc)), _
                New SqlClient.SqlParameter("@Num", ValorParametro(modNum)), _
                New SqlClient.SqlParameter("@Cp", ValorParametro(modCodPos)), _
                New SqlClient.SqlParameter("@Mun", ValorParametro(modMun)), _
                New SqlClient.SqlParameter("@CveCiu", ValorParametro(modCveCiu))}

            dapPrm.UpdateCommand = New SqlClient.SqlCommand(strPrm, cnnBDOpe)

            ' Actualiza_datos reads strDatos and parDatos, so both are set before the call.
            strDatos = strPrm
            Me.Actualiza_datos()
            ' The beep signals success; on failure Actualiza_datos has already shown the error.
            If Not bolError Then Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolError = True
        Finally
            dapPrm.Dispose()
        End Try

    End Sub

#End Region

#Region "PreparaStr"

    ''' <summary>
    ''' Builds a SQL literal. Blank or whitespace input gives the bare word NULL; otherwise single
    ''' quotes are doubled and the trimmed value is wrapped in quotes. For example, " ab'c " becomes
    ''' " ab''c ", then "ab''c", then 'ab''c'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        Dim strCadena As String

        If strValor.Trim = "" Then
            PreparaStr = "NULL"
            Exit Function
        End If

        strValor = Replace(strValor, "'", "''")
        strCadena = "'" & strValor.Trim & "'"

        PreparaStr = strCadena
    End Function

    ''' <summary>
    ''' Applies the same blank rule for parameters: whitespace-only text becomes DBNull.Value, and
    ''' anything else is trimmed, so "  12 " becomes "12".
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            Return DBNull.Value
        End If
        Return strValor.Trim
    End Function

#End Region

#Region "ValidaCampos"

    ''' <summary>
    ''' Always returns True, so the save button never stops on validation.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        ValidaCampos = True
    End Function


#End Region

#Region "Errores"

    Private Sub Msg_Error()
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub

#End Region

#Region "Leer_Ciudad"

    ''' <summary>
    ''' Looks up the OpeCiu row whose key equals modCveCiu and puts columns 1, 2 and 3 into modCiu,
    ''' modEdo and modPai, each blank when NULL. On no match it assigns nothing, so callers that
    ''' need blanks clear those variables first. Errors are shown and not rethrown.
    ''' </summary>
    Private Sub Leer_Ciudad()

        Try

            bolExisteRegistro = False
            cnnBDOpeCiu.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCiu.Open()
            strCiudades = "SELECT * FROM OpeCiu WHERE OpeCiu_Cve = @Cve"
            cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDOpeCiu)
            ' A blank code becomes DBNull, and an equality test against NULL matches no row under
            ' default SQL settings.
            cmdCiudades.Parameters.AddWithValue("@Cve", ValorParametro(modCveCiu))
            dapCiudades.SelectCommand = New SqlClient.SqlCommand(strCiudades, cnnBDOpeCiu)

            darCiudades = cmdCiudades.ExecuteReader

            If darCiudades.HasRows Then
                If darCiudades.Read() Then

                    Try
                        modCiu = darCiudades.GetString(1).Trim
                    Catch EX As Exception
                        modCiu = ""
                    End Try

                    Try
                        modEdo = darCiudades.GetString(2).Trim
                    Catch EX As Exception
                        modEdo = ""
                    End Try

                    Try
                        modPai = darCiudades.GetString(3).Trim
                    Catch EX As Exception
                        modPai = ""
                    End Try

                    bolExisteRegistro = True

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDOpeCiu.Close()
            cnnBDOpeCiu.Dispose()
        End Try

    End Sub

#End Region

#Region "Consultar ciudades"

    Private Sub mncCiu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncCiu.Click
        Me.Proceso_consultarCiudades()
        Me.txtCiu.Focus()
    End Sub

#End Region

#Region "Alta de ciudades"

    Private Sub mncAltaCiudades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncAltaCiudades.Click
        Dim frmAlta As New frmCom_AltaCiudades
        ' Modal; on return only focus is restored, and the current city code is not looked up
        ' again.
        frmAlta.ShowDialog()
        Me.txtCiu.Focus()
    End Sub

#End Region

#Region "Consulta ciudades"

    Private Sub Proceso_consultarCiudades()
        Dim frmConsulta As New frmCom_ConsultaCiudades
        frmConsulta.ShowDialog()
        ' Read after the modal dialog closes; blank means no selection, and the current code and
        ' labels are left unchanged.
        If modClaveCiudad = "" Then
            Me.txtCiu.Focus()
            Exit Sub
        End If
        ' Setting the text also fires TextChanged, which runs Exhibe_Ciudad for a three-character
        ' code before the explicit lookup below.
        Me.txtCiu.Text = modClaveCiudad
        modCveCiu = modClaveCiudad
        Me.Leer_Ciudad()
        lblCiu.Text = modCiu.Trim
        lblEdo.Text = modEdo.Trim
        lblPai.Text = modPai.Trim
        Me.txtCp.Focus()
    End Sub

#End Region

#Region "Exhibir_Combo"

    ''' <summary>
    ''' Loads the vwCmb rows whose aCve matches strTipCmb, ordered by aOrd, into datCdx and the view
    ''' davCdx. A blank strTipCmb becomes the literal NULL, so aCve = NULL returns no rows.
    ''' </summary>
    Private Sub Exhibir_Combo()
        Try
            cnnBDOpeCdx.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx.Open()
            strCdx = "SELECT * FROM vwCmb WHERE aCve = " & PreparaStr(strTipCmb) & " ORDER BY aOrd"
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDOpeCdx)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try

    End Sub
#End Region

#Region "GuardarToolStripButton_Click"

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click

        ' Any exception while saving, logging or closing is caught and dropped without a message.
        Try

            ' If the update failed, the save stops with the form still open; otherwise the
            ' activity is recorded and the form closes.
            If Me.ValidaCampos() = True Then
                Grabar_parametros()
                If bolError Then Exit Sub
                strMsg = ""
                ' The activity type and text go into shared variables before Registra_seguridad
                ' runs. With strMsg empty the text is fixed, and Mid keeps at most its first 200
                ' characters.
                strTipo = "M"
                strActividad = "Modificación parámetros" & strMsg
                strActividad = Mid(strActividad, 1, 200).Trim
                Registra_seguridad()
                Me.Close()
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
