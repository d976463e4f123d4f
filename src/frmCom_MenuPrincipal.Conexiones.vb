' Rotates the menu's logo on a timer, checks that the security, operational and point-of-sale
' databases can be reached, enables menu items from a string of "1"/"0" flags, and builds the SQL
' Server connection strings from values read through claLic. Timer2 counts ticks and switches on
' Timer1, which draws the logo one degree further on each tick until a full turn is done. Each
' PruebaConexion_ method opens its connection only as a probe and closes it again. Two of them
' record success in one character of mVecCnx. Define_conexion has to run before the probes because
' it fills in the connection strings they use. It also calls Asigna_modCnx, which sets the
' connection-type name shown in the status bar.
Option Explicit On 
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ServiceModel
Imports System.Security.Cryptography
Imports System.Management

Partial Public Class frmCom_MenuPrincipal
    Inherits System.Windows.Forms.Form

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim bitImagen, bitImagen2 As Bitmap
        Dim ptosPrinc() As Point
        Dim X0, Y0, anguloRot As Single
        Dim g As Graphics
        Dim k As Integer
        Dim nBitmapx, nBitmapy As Single
        Dim sin_theta, cos_theta As Single
        Dim x, y As Single
        Dim xmin, ymin As Single

        ' strRota holds the angle for this tick as text, and Single.Parse reads it back below.
        ' intIr moves forward by one degree per tick.
        strRota = intIr
        intIr = intIr + 1
        ' Each tick starts again from the unrotated source image in PicLogoF. Rotating the last
        ' result again would add up rounding and blur.
        bitImagen = New Bitmap(PicLogoF.Image)
        ''''''''''''''
        nBitmapx = bitImagen.Width
        nBitmapy = bitImagen.Height
        '''''''''''''''

        'rellena puntos 
        ReDim ptosPrinc(0 To 3)
        ' These are the four corners of the source image: top-left, top-right, bottom-left and
        ' bottom-right. The first three must stay in this order because DrawImage reads them as
        ' the destinations for the source's upper-left, upper-right and lower-left corners.
        ptosPrinc(0).X = 0 : ptosPrinc(0).Y = 0
        ptosPrinc(1).X = nBitmapx : ptosPrinc(1).Y = 0
        ptosPrinc(2).X = 0 : ptosPrinc(2).Y = nBitmapy
        ptosPrinc(3).X = nBitmapx : ptosPrinc(3).Y = nBitmapy

        ' The corners are moved so the image centre is at the origin, so the rotation turns the
        ' image about its centre. Point fields are Integer, so each coordinate is rounded when it
        ' is stored.
        X0 = nBitmapx / 2 : Y0 = nBitmapy / 2
        'transtalada los puntos al centro 
        For k = 0 To 3
            ptosPrinc(k).X = ptosPrinc(k).X - X0
            ptosPrinc(k).Y = ptosPrinc(k).Y - Y0
        Next k

        'rotacion
        anguloRot = Single.Parse(strRota) * Math.PI / 180.0
        sin_theta = Math.Sin(anguloRot)
        cos_theta = Math.Cos(anguloRot)
        For k = 0 To 3
            x = ptosPrinc(k).X
            y = ptosPrinc(k).Y
            ' Rotation matrix: x' = x·cos + y·sin and y' = −x·sin + y·cos. Worked example with a
            ' 100×50 image at 90°: the centred corners (−50,−25), (50,−25), (−50,25), (50,25)
            ' become (−25,50), (−25,−50), (25,50), (25,−50).
            ptosPrinc(k).X = x * cos_theta + y * sin_theta
            ptosPrinc(k).Y = -x * sin_theta + y * cos_theta
        Next k

        ' The smallest x and y of the rotated corners give the offset that moves the whole rotated
        ' box into positive coordinates. In the 90° example this gives xmin = −25 and ymin = −50.
        xmin = ptosPrinc(0).X
        ymin = ptosPrinc(0).Y
        For k = 1 To 3
            If xmin > ptosPrinc(k).X Then xmin = ptosPrinc(k).X
            If ymin > ptosPrinc(k).Y Then ymin = ptosPrinc(k).Y
        Next k

        ' After the shift, the 90° example's corners are (0,100), (0,0), (50,100) and (50,0), so
        ' they all fit inside the new bitmap.
        For k = 0 To 3
            ptosPrinc(k).X = ptosPrinc(k).X - xmin
            ptosPrinc(k).Y = ptosPrinc(k).Y - ymin
        Next k

        ' The rotated box is symmetric about the centre, so its width and height are twice the
        ' distance from the centre to the minimum. In the example that is 50×100, the original
        ' size swapped. At 0° it equals the original size.
        bitImagen2 = New Bitmap(CInt(-2 * xmin), CInt(-2 * ymin))
        g = Graphics.FromImage(bitImagen2)
        ' Only the first three corners are kept because DrawImage with a point array takes exactly
        ' three destination points. The fourth corner is implied as the end of a parallelogram.
        ReDim Preserve ptosPrinc(0 To 2)
        g.DrawImage(bitImagen, ptosPrinc)
        g.Dispose()
        bitImagen.Dispose()

        ' The previous rotated frame is disposed once it is replaced, so bitmaps do not pile up
        ' over 360 ticks. It is not disposed when it is the same object as PicLogoF's image,
        ' because that image is still the source for the next tick.
        Dim imgAnterior As Image = PicLogo.Image
        PicLogo.Image = bitImagen2
        If imgAnterior IsNot Nothing AndAlso imgAnterior IsNot PicLogoF.Image Then imgAnterior.Dispose()
        ' The animation stops once the counter passes 360. intIr is reset to 1, so the next run
        ' enabled by Timer2 draws angles 1 through 360 again.
        If intIr > 360 Then
            Timer1.Enabled = False
            intIr = 1
        End If

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        'si se dan las condiciones, se inicia Timer 1 
        intJr = intJr + 1
        ' Only an exact match with intSegundos starts the animation. The counter goes back to 1
        ' and is incremented before the check, so after the first trigger each wait takes
        ' intSegundos − 1 ticks. With intSegundos = 10, the values are 2 through 10, which is nine
        ' ticks.
        If intJr = intSegundos Then
            Timer1.Enabled = True
            intJr = 1
        End If

    End Sub

    Public Function PruebaConexion_BDSeg(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        ' The probe runs only when the connection is not already open. An open connection is left
        ' alone and counts as success.
        If cnnBDSEG.State <> ConnectionState.Open Then
            Try
                cnnBDSEG.ConnectionString = modstrCnnBDSEG
                ' The Finally block closes and disposes the connection even after the successful
                ' Return. The open is only a check, and later code has to open the connection
                ' again.
                cnnBDSEG.Open()
                Return ""
            Catch ex As Exception
                ' On failure the user sees the database name from the connection, and the caller
                ' gets the exception text. An empty return value means the probe succeeded.
                MessageBox.Show("No puede abrir la Base de Datos " & vbCr & cnnBDSEG.Database, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ex.Message
            Finally
                cnnBDSEG.Close()
                cnnBDSEG.Dispose()
            End Try
        End If
        Return ""
    End Function

    Public Function PruebaConexion_BDOpe(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        'Se intenta abrir la conexión a la base de datos
        'para avisar en el momento que no se puede abrir
        'y evitar que sea hasta que se intente.
        Mid(mVecCnx, 2, 1) = "0"
        If cnnBDOpe.State <> ConnectionState.Open Then
            Try
                cnnBDOpe.ConnectionString = modstrcnnBDOpe
                cnnBDOpe.Open()
                Mid(mVecCnx, 2, 1) = "1"
                Return ""
            Catch ex As Exception
                ' Unlike the security probe, this one shows the exception text itself, not the
                ' database name.
                MessageBox.Show(ex.Message, "Error...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ex.Message
            Finally
                cnnBDOpe.Close()
                cnnBDOpe.Dispose()
            End Try
        End If
        Return ""
    End Function

    Public Function PruebaConexion_BDPdv(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        'Se intenta abrir la conexión a la base de datos
        'para avisar en el momento que no se puede abrir
        'y evitar que sea hasta que se intente.
        Mid(mVecCnx, 1, 1) = "0"
        If cnnBDPdv.State <> ConnectionState.Open Then
            Try
                cnnBDPdv.ConnectionString = modstrcnnBDPdv
                cnnBDPdv.Open()
                Mid(mVecCnx, 1, 1) = "1"
                Return ""
            Catch ex As Exception
                Return ex.Message
            Finally
                cnnBDPdv.Close()
                cnnBDPdv.Dispose()
            End Try
        End If
        Return ""
    End Function

    Private Sub Autoriza_Opciones()
        ' Each character position of strVectorOpciones switches one menu item on ("1") or off (any
        ' other value). The Mid function returns an empty string past the end of the string, so a
        ' short vector disables every item whose position it does not reach.
        If Mid(strVectorOpciones, 1, 1) = "1" Then
            ComprasToolStripMenuItem.Enabled = True
        Else
            ComprasToolStripMenuItem.Enabled = False
        End If
        'Compras
        If Mid(strVectorOpciones, 2, 1) = "1" Then
            OrdenDeCompraToolStripMenuItem.Enabled = True
        Else
            OrdenDeCompraToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 3, 1) = "1" Then
            InsumosToolStripMenuItem.Enabled = True
        Else
            InsumosToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 4, 1) = "1" Then
            ProveedoresToolStripMenuItem.Enabled = True
        Else
            ProveedoresToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 5, 1) = "1" Then
            AlmacenesToolStripMenuItem.Enabled = True
        Else
            AlmacenesToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 6, 1) = "1" Then
            CiudadesToolStripMenuItem.Enabled = True
        Else
            CiudadesToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 7, 1) = "1" Then
            TablasDeIvaToolStripMenuItem.Enabled = True
        Else
            TablasDeIvaToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 8, 1) = "1" Then
            GruposToolStripMenuItem.Enabled = True
        Else
            GruposToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 9, 1) = "1" Then
            SeleccionesToolStripMenuItem.Enabled = True
        Else
            SeleccionesToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 10, 1) = "1" Then
            AgrupacionesToolStripMenuItem.Enabled = True
        Else
            AgrupacionesToolStripMenuItem.Enabled = False
        End If

        'ALTAS DE INSUMOS EN CATALOGOS
        If Mid(strVectorOpciones, 11, 1) = "1" Then
            InsumosToolStripMenuItem1.Enabled = True
        Else
            InsumosToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 12, 1) = "1" Then
            ProveedoresToolStripMenuItem1.Enabled = True
        Else
            ProveedoresToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 13, 1) = "1" Then
            AlmacenesToolStripMenuItem1.Enabled = True
        Else
            AlmacenesToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 14, 1) = "1" Then
            CiudadesToolStripMenuItem1.Enabled = True
        Else
            CiudadesToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 15, 1) = "1" Then
            TablasDeIvaToolStripMenuItem1.Enabled = True
        Else
            TablasDeIvaToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 16, 1) = "1" Then
            GruposToolStripMenuItem1.Enabled = True
        Else
            GruposToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 17, 1) = "1" Then
            SeleccionesToolStripMenuItem1.Enabled = True
        Else
            SeleccionesToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 18, 1) = "1" Then
            AgrupacionesToolStripMenuItem1.Enabled = True
        Else
            AgrupacionesToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 19, 1) = "1" Then
            PorImporteToolStripMenuItem.Enabled = True
        Else
            PorImporteToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 20, 1) = "1" Then
            PorFechaToolStripMenuItem.Enabled = True
        Else
            PorFechaToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 21, 1) = "1" Then
            PorProveedorToolStripMenuItem.Enabled = True
        Else
            PorProveedorToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 22, 1) = "1" Then
            PorInsumoToolStripMenuItem.Enabled = True
        Else
            PorInsumoToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 23, 1) = "1" Then
            PorFacturaToolStripMenuItem.Enabled = True
        Else
            PorFacturaToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 24, 1) = "1" Then
            PorGrupoToolStripMenuItem.Enabled = True
        Else
            PorGrupoToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 25, 1) = "1" Then
            PorClasificaciónToolStripMenuItem.Enabled = True
        Else
            PorClasificaciónToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 26, 1) = "1" Then
            PorTipoDeIvaToolStripMenuItem.Enabled = True
        Else
            PorTipoDeIvaToolStripMenuItem.Enabled = False
        End If

        'REPORTES DE INSUMOS 	

        If Mid(strVectorOpciones, 27, 1) = "1" Then
            PorGrupoToolStripMenuItem1.Enabled = True
        Else
            PorGrupoToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 28, 1) = "1" Then
            PorProveedorToolStripMenuItem1.Enabled = True
        Else
            PorProveedorToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 29, 1) = "1" Then
            PorGrupoToolStripMenuItem1.Enabled = True
        Else
            PorGrupoToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 30, 1) = "1" Then
            PorClasificaciónToolStripMenuItem1.Enabled = True
        Else
            PorClasificaciónToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 31, 1) = "1" Then
            ProveedoresPorInsumoToolStripMenuItem.Enabled = True
        Else
            ProveedoresPorInsumoToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 32, 1) = "1" Then
            InsumosPorProveedorToolStripMenuItem.Enabled = True
        Else
            InsumosPorProveedorToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 33, 1) = "1" Then
            CambioEnCostosToolStripMenuItem.Enabled = True
        Else
            CambioEnCostosToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 34, 1) = "1" Then
            UltimoCambioEnCostosToolStripMenuItem.Enabled = True
        Else
            UltimoCambioEnCostosToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 35, 1) = "1" Then
            ComprasugeridaToolStripMenuItem.Enabled = True
        Else
            ComprasugeridaToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 36, 1) = "1" Then
            FacturasDeCompraToolStripMenuItem1.Enabled = True
        Else
            FacturasDeCompraToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 37, 1) = "1" Then
            OrdenesDeCompraToolStripMenuItem.Enabled = True
        Else
            OrdenesDeCompraToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 38, 1) = "1" Then
            ParámetrosToolStripMenuItem.Enabled = True
        Else
            ParámetrosToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 39, 1) = "1" Then
            PeríodoToolStripMenuItem1.Enabled = True
        Else
            PeríodoToolStripMenuItem1.Enabled = False
        End If

        '2020-09-14
        If Mid(strVectorOpciones, 40, 1) = "1" Then
            ALtaDeZonasToolStripMenuItem.Enabled = True
        Else
            ALtaDeZonasToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 41, 1) = "1" Then
            CuentasParaAplicaciónContableToolStripMenuItem.Enabled = True
        Else
            CuentasParaAplicaciónContableToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 42, 1) = "1" Then
            AltaDeGruposParaPólizaDeComprasToolStripMenuItem.Enabled = True
        Else
            AltaDeGruposParaPólizaDeComprasToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 43, 1) = "1" Then
            AsignarGrupoAInsumosToolStripMenuItem.Enabled = True
        Else
            AsignarGrupoAInsumosToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 44, 1) = "1" Then
            DefinirTablaParaAplicaciónContableToolStripMenuItem.Enabled = True
        Else
            DefinirTablaParaAplicaciónContableToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 45, 1) = "1" Then
            GrupoAInsumosToolStripMenuItem.Enabled = True
        Else
            GrupoAInsumosToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 46, 1) = "1" Then
            SeleccionesAInsumosToolStripMenuItem.Enabled = True
        Else
            SeleccionesAInsumosToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 47, 1) = "1" Then
            FacturasDeCompraToolStripMenuItem1.Enabled = True
        Else
            FacturasDeCompraToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 48, 1) = "1" Then
            OrdenesDeCompraToolStripMenuItem1.Enabled = True
        Else
            OrdenesDeCompraToolStripMenuItem1.Enabled = False
        End If

        If Mid(strVectorOpciones, 49, 1) = "1" Then
            ClasificaciónContableToolStripMenuItem.Enabled = True
        Else
            ClasificaciónContableToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 50, 1) = "1" Then
            FacturasDeCompraToolStripMenuItem2.Enabled = True
        Else
            FacturasDeCompraToolStripMenuItem2.Enabled = False
        End If

        If Mid(strVectorOpciones, 51, 1) = "1" Then
            OrdenesDeCompraToolStripMenuItem2.Enabled = True
        Else
            OrdenesDeCompraToolStripMenuItem2.Enabled = False
        End If

        If Mid(strVectorOpciones, 52, 1) = "1" Then
            ConsultarSeguridadToolStripMenuItem.Enabled = True
        Else
            ConsultarSeguridadToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 53, 1) = "1" Then
            BorrarSeguridadToolStripMenuItem.Enabled = True
        Else
            BorrarSeguridadToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 54, 1) = "1" Then
            AuditoríaCOMCXPToolStripMenuItem.Enabled = True
        Else
            AuditoríaCOMCXPToolStripMenuItem.Enabled = False
        End If

        If Mid(strVectorOpciones, 55, 1) = "1" Then
            AuditoríaCOMCNTToolStripMenuItem.Enabled = True
        Else
            AuditoríaCOMCNTToolStripMenuItem.Enabled = False
        End If


        ' This check must come after the per-position loop above, because it can only turn the
        ' item off again. For example, a vector with "1" at position 2 still disables
        ' OrdenDeCompraToolStripMenuItem when character 13 of modAutorizaciones is "0" or missing.
        If Mid(strVectorOpciones, 2, 1) = "1" Then
            If Mid(modAutorizaciones, 13, 1) <> "1" Then
                OrdenDeCompraToolStripMenuItem.Enabled = False
            End If
        End If

    End Sub

    Private Sub Define_conexion()

        claLic.Leer_servidor()

        ' An empty server name after reading the license means there is no usable configuration.
        ' The form closes and no connection strings are built.
        If modSvrSql = vbNullString Then
            MessageBox.Show("Estructura de licencia inválida" & Chr(13) & "Actualizar en Utilerias de Bases de Datos SQL.", "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        Else
            'base seguridad
            modstrBDSEG = "BDSeg"
            ' POOLING=FALSE makes each Open create a new physical connection and each Close end
            ' it. This lets the open-and-close probes report whether the server can really be
            ' reached right now.
            modstrCnnBDSEG = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDSEG & ";POOLING=FALSE"
            'base operativa
            modstrBDOpe = "BDOpe"
            modstrcnnBDOpe = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDOpe & ";POOLING=FALSE"
            ' Asigna_modCnx must run before the status panels are filled because it sets
            ' strNomSvr, which panel 4 shows. Panel 5 shows the server taken from the license.
            Asigna_modCnx()
            sbaPrincipal.Panels(4).Text = strNomSvr
            sbaPrincipal.Panels(5).Text = modSvrSql
        End If
    End Sub

    Private Sub Asigna_modCnx()

        ' The six-character access code picks the connection mode index and its display name. Any
        ' code not listed, including an empty one, falls back to Local with index 0.
        Select Case modAccBD
            Case "010010"
                modCnx = 0
                strNomSvr = "Local"
            Case "010110"
                modCnx = 1
                strNomSvr = "Red"
            Case "011010"
                modCnx = 2
                strNomSvr = "Internet"
            Case Else
                modCnx = 0
                strNomSvr = "Local"
        End Select
        'Seleccionar BD
        mTipCnx = strNomSvr
    End Sub

    Private Sub Modifica_LicSvr()

        'Lee Servidores
        claLic.Leer_servidor()
        ' The assignment comes after the read, so modPswSql ends up holding modPswSqlNew whatever
        ' the read left in it.
        modPswSql = modPswSqlNew

    End Sub

    Private Sub Crear_carpeta()
        Dim strCadena As String

        strCadena = "c:\Prueba"
        ' Each folder is created only when it does not exist. CreateDirectory also creates the
        ' parent Prueba2 folder for the nested path.
        If Not Directory.Exists(strCadena) Then
            Directory.CreateDirectory(strCadena)
        End If

        strCadena = "c:\Prueba2\SubPrueba"
        If Not Directory.Exists(strCadena) Then
            Directory.CreateDirectory(strCadena)
        End If


    End Sub

    Private Sub ModificaPasswordSql()
        Try
            cnnBDOpe.ConnectionString = strcnnBDOpe
            cnnBDOpe.Open()
            ' sp_password takes the old password, the new password and the login name, in that
            ' order. PreparaStr is applied to each value before it is joined into the statement
            ' text.
            strParametros = "EXEC sp_password " & PreparaStr(modPswSql) & ", " & PreparaStr(modPswSqlNew) & ", " & PreparaStr(modSa)
            cmdParametros = New SqlClient.SqlCommand(strParametros, cnnBDSEG)
            dapParametros.UpdateCommand = New SqlClient.SqlCommand(strParametros, cnnBDSEG)
            cmdParametros.ExecuteNonQuery()
        Catch ex As Exception

        Finally
            ' The Finally block disposes the adapter and the command and closes the operational
            ' connection on every path, including after an exception in the Try block.
            dapParametros.Dispose()
            cmdParametros.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    Private Function EliminaComillas(ByVal strValor As String) As String
        ' Input that is empty or only whitespace becomes the literal text NULL. Any other input
        ' has all single quotes removed and is trimmed, so " O'Brien " becomes "OBrien". Passing
        ' Nothing throws, because Trim is called on the argument directly.
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            Return Replace(strValor, "'", "").Trim
        End If
    End Function

End Class
