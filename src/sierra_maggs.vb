' Validates a supplier by RFC and submits purchase orders to a remote SOAP service, then tries to
' record each attempt in SQL Server audit tables and in a text log. Each public entry point first
' loads credentials with ReadCfgFile, points the shared opeConnStr at the operations database, and
' calls RevisarBdOpe, which creates the audit tables when they are missing and remembers success
' for each connection string. The service is called through ValidarProveedor or EnviarOrdenCompra
' only if that check succeeds. A Guardar...Cdx method then inserts the outcome into whichever
' database opeConnStr names. When character 108 of the string from GetVecCom is "1", opeConnStr is
' repointed at a corporate database and the same row is inserted there as well.
Imports System
Imports System.IO
Imports System.Threading.Thread
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports System.Security.Cryptography.X509Certificates
Imports System.Data.SqlClient
Imports System.IO.Compression
Imports System.Net.Security
Imports System.Security.Cryptography

Module sierra_maggs

    ''' <summary>
    ''' Both values are set together only after RevisarBdOpe succeeds, so a True flag means at least
    ''' one connection string is in the set. The set is what tells the operations database apart
    ''' from the corporate one.
    ''' </summary>
    Dim bolBDCheck As Boolean = False
    Dim bdCheckConns As New System.Collections.Generic.HashSet(Of String)
    ''' <summary>
    ''' Holds the exception message from the most recent failed RevisarBdOpe, which the entry points
    ''' copy into the response's Mensaje. It is not cleared on later success, so it is meaningful
    ''' only right after a False return.
    ''' </summary>
    Dim BdMsgError As String
    ''' <summary>
    ''' This is the one connection string that RevisarBdOpe and both Guardar...Cdx methods use.
    ''' Callers must set it before calling them. The entry points reset it to modstrcnnBDOpe at
    ''' their start, and their corporate branch leaves it pointing at the corporate database
    ''' afterwards.
    ''' </summary>
    Dim opeConnStr As String = modstrcnnBDOpe

    ''' <summary>
    ''' These are placeholder defaults. ReadCfgFile writes them to the config file when that file
    ''' does not exist, and otherwise replaces them with the file's first three lines, in this
    ''' order.
    ''' </summary>
    Public MaggsUsername As String = "YOUR_USERNAME"
    Public MaggsPassword As String = "YOUR_PASSWORD"
    ''' <summary>
    ''' Sent as the user argument of every purchase order and stored in the
    ''' OpeMaggsCxpEnvio_Request_Usuario column, which is varchar(10).
    ''' </summary>
    Public MaggsUsuario As String = "122"
    ''' <summary>
    ''' Base folder. ReadCfgFile uses its Data subfolder and WriteLog uses its Logs subfolder.
    ''' </summary>
    Public mRootPath As String = "C:\SierraDocs\WebApi_Maggs"
    Public mCfgFile As String = "EnvioMaggs.cfg"
    Public mLogFile As String = "EnvioMaggs.log"

    ''' <summary>
    ''' Always returns a filled response and never throws for a database or service failure. Estado
    ''' is False with the error text in Mensaje when the database could not be prepared or the
    ''' service call failed.
    ''' </summary>
    Public Function SierraMaggsValidarProveedor(rfc As String) As ConsultarProveedorResponse
        Dim xEstado As Boolean
        Dim xMensaje As String
        Dim xRespuesta As String
        Dim result As New ConsultarProveedorResponse
        Dim Resultado As Object
        Dim status As Integer
        Dim mVecCom As String

        ' Refreshes the credentials from disk on every call, so edits to the config file take
        ' effect without a restart. If reading fails, the current values stay in use.
        ReadCfgFile()

        ' Needed because an earlier call's corporate branch may have left opeConnStr pointing at
        ' the corporate database.
        opeConnStr = modstrcnnBDOpe
        ' When preparation fails the service is not contacted at all. The attempt is still logged,
        ' with status 0.
        If RevisarBdOpe() Then
            ' Resultado is declared As Object, so the Estado, Mensaje and Respuesta reads below
            ' are late-bound property accesses.
            Resultado = ValidarProveedor(rfc)
            xEstado = Resultado.Estado
            xMensaje = Resultado.Mensaje
            xRespuesta = Resultado.Respuesta
            status = 1
        Else
            xEstado = False
            xMensaje = BdMsgError
            xRespuesta = "Error al preparar la base de datos"
            status = 0
        End If
        ' status records whether the service was reached: 1 after a call, 0 when the database was
        ' not ready. The return value of this insert is ignored.
        GuardarValidarProveedorCdx(status, rfc, xEstado, xMensaje, xRespuesta, mstrIdSuc)
        WriteLog("SierraMaggsValidarProveedor -- " & "rfc: " & rfc & ", estado: " & xEstado & ", mensaje: " & xMensaje & ", respuesta: " & xRespuesta & "")

        ' The returned response is fixed here. Changes the corporate branch makes to xEstado,
        ' xMensaje or xRespuesta reach only its log line, not the result.
        result.Estado = xEstado
        result.Mensaje = xMensaje
        result.Respuesta = xRespuesta

        mVecCom = GetVecCom()
        ' Substring(107, 1) is the 108th character. GetVecCom falls back to 250 zeros when its
        ' query fails, so in that case this branch is skipped.
        If mVecCom.Substring(107, 1) = "1" Then
            ' Assigns modstrBDOpe, which is not local, so the corporate database name stays set
            ' after this method returns.
            modstrBDOpe = "BDOpe_" & mstrLicSvrCorpCxp & "_" & modAno
            opeConnStr = "Data Source=" & mstrUrlSvrCorpCxp & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDOpe & ";POOLING=FALSE;Connection Timeout=10"
            If RevisarBdOpe() Then
                ' The corporate database receives the same values as the local row. Its timestamp
                ' comes from a separate Date.Now, so the two rows can differ by the time between
                ' the inserts.
                GuardarValidarProveedorCdx(status, rfc, xEstado, xMensaje, xRespuesta, mstrIdSuc)
            Else
                xEstado = False
                xMensaje = BdMsgError
                xRespuesta = "Error al preparar la base de datos corporativo"
                status = 0
            End If
            WriteLog("SierraMaggsValidarProveedor corporativo -- " & "rfc: " & rfc & ", estado: " & xEstado & ", mensaje: " & xMensaje & ", respuesta: " & xRespuesta & "")
        End If

        Return result

    End Function

    ''' <summary>
    ''' Same flow as SierraMaggsEnvioOrdenCompra's sibling for suppliers, with the addition of an
    ''' order id, which is empty whenever the service was not reached or failed.
    ''' </summary>
    Public Function SierraMaggsEnvioOrdenCompra(compra As String, fechaCompra As Date, almacen As String, rfcproveedor As String,
                                                tipoMoneda As Integer, subtotal As Decimal, descuento As Decimal, ieps As Decimal,
                                                impuesto As Decimal, total As Decimal) As EnvioOrdenCompraResponse
        Dim xEstado As Boolean
        Dim xMensaje As String
        Dim xRespuesta As String
        Dim result As New EnvioOrdenCompraResponse
        Dim Resultado As Object
        Dim status As Integer
        Dim xIdOrdenCompra As String
        Dim mVecCom As String
        Dim comentario As String

        ' For example, compra "A12" gives "C/A12" followed by two spaces and the purchase date as
        ' day/month/year. In a custom format string the "/" is replaced by the current culture's
        ' date separator.
        comentario = "C/" & compra & "  " & fechaCompra.ToString("dd/MM/yyyy")
        ReadCfgFile()

        opeConnStr = modstrcnnBDOpe
        If RevisarBdOpe() Then
            ' comentario is built by this method and not taken from the caller. It is sent to the
            ' service and also stored, and its column allows 255 characters.
            Resultado = EnviarOrdenCompra(almacen, rfcproveedor, tipoMoneda, subtotal, descuento, ieps, impuesto, total, comentario)
            xEstado = Resultado.Estado
            xMensaje = Resultado.Mensaje
            xRespuesta = Resultado.Respuesta
            xIdOrdenCompra = Resultado.IdOrdenCompra
            status = 1
        Else
            xEstado = False
            xMensaje = BdMsgError
            xRespuesta = "Error al preparar la base de datos"
            ' An empty id keeps the NOT NULL OpeMaggsCxpEnvio_OrdenMaggs column satisfied when the
            ' row is inserted.
            xIdOrdenCompra = ""
            status = 0
        End If
        ' The same compra value fills both the OrdenSierra and Compra columns. See
        ' GuardarEnvioOrdenCompraCdx.
        GuardarEnvioOrdenCompraCdx(compra, fechaCompra, status, almacen, rfcproveedor, tipoMoneda, subtotal, descuento, ieps, impuesto, total, comentario, xEstado, xIdOrdenCompra, xMensaje, xRespuesta, mstrIdSuc)
        WriteLog("SierraMaggsEnvioOrdenCompra -- " & "compra: " & compra & ", fechaCompra: " &
                 fechaCompra.ToString("dd/MM/yyyy") & ", status: " & status &
                 ", sucursal: " & almacen & ", rfcproveedor: " & rfcproveedor &
                 ", tipoMoneda: " & tipoMoneda & ", subtotal: " & subtotal &
                 ", descuento: " & descuento & ", ieps: " & ieps &
                 ", impuesto: " & impuesto & ", total: " & total & ", comentario: " &
                 comentario & ", estado: " & xEstado & ", idordencompra: " & xIdOrdenCompra &
                 ", mensaje: " & xMensaje & ", respuesta: " & xRespuesta & ", suc: " & mstrIdSuc & "")

        result.IdOrdenCompra = xIdOrdenCompra
        result.Estado = xEstado
        result.Mensaje = xMensaje
        result.Respuesta = xRespuesta

        ' The suffix is added after the insert and the log, so the stored row and the log keep the
        ' service's original text. Only the caller sees the longer message.
        If String.Equals(result.Respuesta, "RFC del Proveedor no Encontrado", StringComparison.OrdinalIgnoreCase) Then
            result.Respuesta = result.Respuesta & " en Servicio MILEVEX."
        End If

        mVecCom = GetVecCom()
        ' The corporate copy follows the same rule as in SierraMaggsValidarProveedor. It also
        ' reassigns modstrBDOpe and leaves opeConnStr on the corporate database.
        If mVecCom.Substring(107, 1) = "1" Then
            modstrBDOpe = "BDOpe_" & mstrLicSvrCorpCxp & "_" & modAno
            opeConnStr = "Data Source=" & mstrUrlSvrCorpCxp & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDOpe & ";POOLING=FALSE;Connection Timeout=10"
            If RevisarBdOpe() Then
                GuardarEnvioOrdenCompraCdx(compra, fechaCompra, status, almacen, rfcproveedor, tipoMoneda, subtotal, descuento, ieps, impuesto, total, comentario, xEstado, xIdOrdenCompra, xMensaje, xRespuesta, mstrIdSuc)
            Else
                xEstado = False
                xMensaje = BdMsgError
                xRespuesta = "Error al preparar la base de datos corporativo"
                xIdOrdenCompra = ""
                status = 0
            End If
            WriteLog("SierraMaggsEnvioOrdenCompra Corporativo -- " & "compra: " & compra & ", fechaCompra: " &
                     fechaCompra.ToString("dd/MM/yyyy") & ", status: " & status &
                     ", sucursal: " & almacen & ", rfcproveedor: " & rfcproveedor &
                     ", tipoMoneda: " & tipoMoneda & ", subtotal: " & subtotal &
                     ", descuento: " & descuento & ", ieps: " & ieps &
                     ", impuesto: " & impuesto & ", total: " & total & ", comentario: " &
                     comentario & ", estado: " & xEstado & ", idordencompra: " & xIdOrdenCompra &
                     ", mensaje: " & xMensaje & ", respuesta: " & xRespuesta & ", suc: " & mstrIdSuc & "")
        End If

        Return result

    End Function

    ''' <summary>
    ''' Returns Estado True only when the service's reply converts to True. Any exception, including
    ''' a reply that CBool cannot convert, gives Estado False with Respuesta "Error".
    ''' </summary>
    Public Function ValidarProveedor(ByVal rfc As String) As ConsultarProveedorResponse

        Dim result As New ConsultarProveedorResponse()
        Dim header As Object
        Dim consultaProveedor As Object
        Dim respuesta As String
        Dim mensaje As String

        Try
            ' The credentials loaded by ReadCfgFile are sent in the SOAP authentication header on
            ' each call.
            header = New com.milevex.ws.AuthenticationHeader With {.UserName = MaggsUsername, .Password = MaggsPassword}

            consultaProveedor = New com.milevex.ws.ContadosServiceSoapClient()

            ' respuesta and mensaje start empty and are read back after the call as the service's
            ' output arguments.
            respuesta = String.Empty
            mensaje = String.Empty

            ' The rfc is trimmed before sending, so " ABC " is sent as "ABC". The stored audit row
            ' keeps the caller's untrimmed value.
            Dim response As Object = consultaProveedor.consultaProveedor(header, rfc.Trim(), respuesta, mensaje)

            ' The reply is converted through its string form, so "True" or "False" are accepted
            ' regardless of case. Any other text throws and is handled by the Catch block.
            result.Estado = CBool(response.ToString())
            result.Mensaje = mensaje
            result.Respuesta = respuesta

        Catch ex As Exception
            result.Estado = False
            result.Mensaje = ex.Message
            result.Respuesta = "Error"
            WriteLog("ValidarProveedor Error: " & ex.Message)
        Finally
            ' Close can throw on a faulted WCF channel. Abort then tears the channel down without
            ' the graceful handshake, so the client is released either way.
            If consultaProveedor IsNot Nothing Then
                Try
                    consultaProveedor.Close()
                Catch
                    consultaProveedor.Abort()
                End Try
            End If
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Every field of the result is initialised first, so a failed call still returns empty strings
    ''' rather than Nothing.
    ''' </summary>
    Public Function EnviarOrdenCompra(sucursal As String, rfcproveedor As String, tipoMoneda As Integer, subtotal As Decimal, descuento As Decimal, ieps As Decimal, impuesto As Decimal, total As Decimal, comentario As String) As EnvioOrdenCompraResponse

        Dim result As New EnvioOrdenCompraResponse()
        result.Estado = False
        result.IdOrdenCompra = ""
        result.Mensaje = ""
        result.Respuesta = ""

        Dim header As Object
        Dim nuevaOrdenCompra As Object
        Dim idOrden As String
        Dim respuesta As String
        Dim mensaje As String

        Try

            header = New com.milevex.ws.AuthenticationHeader With {.UserName = MaggsUsername, .Password = MaggsPassword}

            nuevaOrdenCompra = New com.milevex.ws.ContadosServiceSoapClient()

            respuesta = String.Empty
            mensaje = String.Empty
            idOrden = String.Empty

            ' idOrden, respuesta and mensaje are filled by the service as output arguments.
            ' MaggsUsuario is sent as the ordering user.
            Dim response As Object = nuevaOrdenCompra.nuevaOrdenCompra(header, sucursal, rfcproveedor, MaggsUsuario, tipoMoneda, subtotal, descuento, ieps, impuesto, total, comentario, idOrden, respuesta, mensaje)

            result.Estado = CBool(response.ToString())
            result.IdOrdenCompra = idOrden
            result.Mensaje = mensaje
            result.Respuesta = respuesta

        Catch ex As Exception
            result.Estado = False
            result.Mensaje = ex.Message
            ' This fixed text distinguishes a communication or conversion failure from a rejection
            ' by the service, which comes back through respuesta.
            result.Respuesta = "Error de comunicacion al solicitar ID orden de compra a Milevex"
            result.IdOrdenCompra = ""
            WriteLog("EnviarOrdenCompra Error: " & ex.Message)
        Finally
            If nuevaOrdenCompra IsNot Nothing Then
                Try
                    nuevaOrdenCompra.Close()
                Catch
                    nuevaOrdenCompra.Abort()
                End Try
            End If
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Inserts one row into OpeMaggsValidaPrv of the database named by opeConnStr. Returns True on
    ''' success; on any error it logs and returns False without throwing.
    ''' </summary>
    Public Function GuardarValidarProveedorCdx(status As Integer,
                                               rfc As String,
                                               estado As Boolean,
                                               mensaje As String,
                                               respuesta As String,
                                               suc As String) As Boolean

        Dim result As Boolean = False
        Dim est As Integer

        ' This only turns Nothing into an empty string. A SqlParameter whose value is Nothing
        ' counts as not supplied, which would make the INSERT fail.
        If String.IsNullOrEmpty(suc) = True Then suc = String.Empty

        Try

            ' The Boolean is stored as 1 or 0 in an int column.
            If estado Then
                est = 1
            Else
                est = 0
            End If

            Using conexion As New SqlConnection(opeConnStr)
                Using comando As New SqlCommand

                    With comando
                        .Connection = conexion
                        .CommandType = CommandType.Text
                        .CommandText = "INSERT INTO OpeMaggsValidaPrv " &
                            "( OpeMaggsValidaPrv_Fec, OpeMaggsValidaPrv_Status, OpeMaggsValidaPrv_Request_Rfc, " &
                            "OpeMaggsValidaPrv_Response_Status,OpeMaggsValidaPrv_Response_Respuesta, " &
                            "OpeMaggsValidaPrv_Response_Mensaje, OpeMaggsValidaPrv_Suc ) " &
                            "VALUES ( @OpeMaggsValidaPrv_Fec, @OpeMaggsValidaPrv_Status, @OpeMaggsValidaPrv_Request_Rfc, " &
                            "@OpeMaggsValidaPrv_Response_Status,@OpeMaggsValidaPrv_Response_Respuesta, @OpeMaggsValidaPrv_Response_Mensaje, @OpeMaggsValidaPrv_Suc ); "

                        ' The row time is the local clock at insert time, not the time of the
                        ' service call.
                        .Parameters.Add("@OpeMaggsValidaPrv_Fec", SqlDbType.DateTime).Value = Date.Now
                        .Parameters.Add("@OpeMaggsValidaPrv_Status", SqlDbType.Int).Value = status
                        .Parameters.Add("@OpeMaggsValidaPrv_Request_Rfc", SqlDbType.VarChar).Value = rfc
                        .Parameters.Add("@OpeMaggsValidaPrv_Response_Status", SqlDbType.Int).Value = est
                        .Parameters.Add("@OpeMaggsValidaPrv_Response_Respuesta", SqlDbType.VarChar).Value = respuesta
                        .Parameters.Add("@OpeMaggsValidaPrv_Response_Mensaje", SqlDbType.VarChar).Value = mensaje
                        .Parameters.Add("@OpeMaggsValidaPrv_Suc", SqlDbType.VarChar).Value = suc

                    End With

                    conexion.Open()
                    comando.ExecuteNonQuery()
                    comando.Parameters.Clear()

                    result = True

                End Using
            End Using
        Catch ex As Exception
            WriteLog("GuardarValidarProveedorCdx Error: " & ex.Message)
            result = False
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Inserts one row into OpeMaggsCxpEnvio. Values longer than the columns created by
    ''' RevisarBdOpe make the INSERT fail; for example, the Request_Sucursal column holds 5
    ''' characters and Suc holds 3. That error is logged and the method returns False.
    ''' </summary>
    Public Function GuardarEnvioOrdenCompraCdx(compra As String,
                                               fecCompra As Date,
                                               status As Integer,
                                               sucursal As String,
                                               rfcproveedor As String,
                                               tipomoneda As Integer,
                                               subtotal As Decimal,
                                               descuento As Decimal,
                                               ieps As Decimal,
                                               impuesto As Decimal,
                                               total As Decimal,
                                               comentario As String,
                                               estado As Boolean,
                                               idordencompra As String,
                                               mensaje As String,
                                               respuesta As String,
                                               suc As String) As Boolean

        Dim result As Boolean = False
        Dim est As Integer

        Try

            If String.IsNullOrEmpty(suc) = True Then suc = String.Empty

            If estado Then
                est = 1
            Else
                est = 0
            End If

            Using conexion As New SqlConnection(opeConnStr)
                Using comando As New SqlCommand

                    With comando
                        .Connection = conexion
                        .CommandType = CommandType.Text
                        ' Column and parameter names must stay paired one to one. The table itself
                        ' is created by RevisarBdOpe, so a new column needs changes in both
                        ' places.
                        .CommandText = "INSERT INTO OpeMaggsCxpEnvio " &
"(OpeMaggsCxpEnvio_Fec," &
"OpeMaggsCxpEnvio_Status," &
"OpeMaggsCxpEnvio_OrdenSierra," &
"OpeMaggsCxpEnvio_OrdenMaggs," &
"OpeMaggsCxpEnvio_Compra," &
"OpeMaggsCxpEnvio_Fec_Compra," &
"OpeMaggsCxpEnvio_Request_Sucursal," &
"OpeMaggsCxpEnvio_Request_RfcProveedor," &
"OpeMaggsCxpEnvio_Request_Usuario," &
"OpeMaggsCxpEnvio_Request_TipoMoneda," &
"OpeMaggsCxpEnvio_Request_Subtotal," &
"OpeMaggsCxpEnvio_Request_Descuento," &
"OpeMaggsCxpEnvio_Request_Ieps," &
"OpeMaggsCxpEnvio_Request_Impuesto," &
"OpeMaggsCxpEnvio_Request_Total," &
"OpeMaggsCxpEnvio_Request_Comentario," &
"OpeMaggsCxpEnvio_Response_IdOrdenCompra," &
"OpeMaggsCxpEnvio_Response_Respuesta," &
"OpeMaggsCxpEnvio_Response_Mensaje," &
"OpeMaggsCxpEnvio_Suc )" &
"VALUES " &
"(" &
"@OpeMaggsCxpEnvio_Fec," &
"@OpeMaggsCxpEnvio_Status," &
"@OpeMaggsCxpEnvio_OrdenSierra," &
"@OpeMaggsCxpEnvio_OrdenMaggs," &
"@OpeMaggsCxpEnvio_Compra," &
"@OpeMaggsCxpEnvio_Fec_Compra," &
"@OpeMaggsCxpEnvio_Request_Sucursal," &
"@OpeMaggsCxpEnvio_Request_RfcProveedor," &
"@OpeMaggsCxpEnvio_Request_Usuario," &
"@OpeMaggsCxpEnvio_Request_TipoMoneda," &
"@OpeMaggsCxpEnvio_Request_Subtotal," &
"@OpeMaggsCxpEnvio_Request_Descuento," &
"@OpeMaggsCxpEnvio_Request_Ieps," &
"@OpeMaggsCxpEnvio_Request_Impuesto," &
"@OpeMaggsCxpEnvio_Request_Total," &
"@OpeMaggsCxpEnvio_Request_Comentario," &
"@OpeMaggsCxpEnvio_Response_IdOrdenCompra," &
"@OpeMaggsCxpEnvio_Response_Respuesta," &
"@OpeMaggsCxpEnvio_Response_Mensaje," &
"@OpeMaggsCxpEnvio_Suc );"


                        .Parameters.Add("@OpeMaggsCxpEnvio_Fec", SqlDbType.DateTime).Value = Date.Now
                        .Parameters.Add("@OpeMaggsCxpEnvio_Status", SqlDbType.Int).Value = status
                        ' compra is written to both OrdenSierra and Compra. idordencompra is
                        ' likewise written to both OrdenMaggs and Response_IdOrdenCompra below.
                        .Parameters.Add("@OpeMaggsCxpEnvio_OrdenSierra", SqlDbType.VarChar).Value = compra
                        .Parameters.Add("@OpeMaggsCxpEnvio_OrdenMaggs", SqlDbType.VarChar).Value = idordencompra
                        .Parameters.Add("@OpeMaggsCxpEnvio_Compra", SqlDbType.VarChar).Value = compra
                        .Parameters.Add("@OpeMaggsCxpEnvio_Fec_Compra", SqlDbType.DateTime).Value = fecCompra
                        .Parameters.Add("@OpeMaggsCxpEnvio_Request_Sucursal", SqlDbType.VarChar).Value = sucursal
                        .Parameters.Add("@OpeMaggsCxpEnvio_Request_RfcProveedor", SqlDbType.VarChar).Value = rfcproveedor
                        .Parameters.Add("@OpeMaggsCxpEnvio_Request_Usuario", SqlDbType.VarChar).Value = MaggsUsuario
                        .Parameters.Add("@OpeMaggsCxpEnvio_Request_TipoMoneda", SqlDbType.Int).Value = tipomoneda
                        .Parameters.Add("@OpeMaggsCxpEnvio_Request_Subtotal", SqlDbType.Decimal).Value = subtotal
                        .Parameters.Add("@OpeMaggsCxpEnvio_Request_Descuento", SqlDbType.Decimal).Value = descuento
                        .Parameters.Add("@OpeMaggsCxpEnvio_Request_Ieps", SqlDbType.Decimal).Value = ieps
                        .Parameters.Add("@OpeMaggsCxpEnvio_Request_Impuesto", SqlDbType.Decimal).Value = impuesto
                        .Parameters.Add("@OpeMaggsCxpEnvio_Request_Total", SqlDbType.Decimal).Value = total
                        .Parameters.Add("@OpeMaggsCxpEnvio_Request_Comentario", SqlDbType.VarChar).Value = comentario
                        .Parameters.Add("@OpeMaggsCxpEnvio_Response_IdOrdenCompra", SqlDbType.VarChar).Value = idordencompra
                        .Parameters.Add("@OpeMaggsCxpEnvio_Response_Respuesta", SqlDbType.VarChar).Value = respuesta
                        .Parameters.Add("@OpeMaggsCxpEnvio_Response_Mensaje", SqlDbType.VarChar).Value = mensaje
                        .Parameters.Add("@OpeMaggsCxpEnvio_Suc", SqlDbType.VarChar).Value = suc
                    End With

                    conexion.Open()
                    comando.ExecuteNonQuery()
                    comando.Parameters.Clear()

                    result = True

                End Using
            End Using
        Catch ex As Exception
            WriteLog("GuardarEnvioOrdenCompraCdx Error: " & ex.Message)
            result = False
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Makes sure the three audit tables and their Suc columns exist in the database named by
    ''' opeConnStr. Returns False and sets BdMsgError on any failure. Success is cached by the early
    ''' return below.
    ''' </summary>
    Public Function RevisarBdOpe() As Boolean
        Dim strSql As String
        Dim dt As DataTable
        Dim cmd As SqlCommand
        Dim cnx As SqlConnection

        ' Once a check has succeeded for the connection string in opeConnStr, this returns True
        ' for that connection string for the rest of the process. Any other database, such as the
        ' corporate one, is inspected and prepared on its own first call.
        If bolBDCheck AndAlso bdCheckConns.Contains(opeConnStr) Then
            Return True
        End If

        Try
            cnx = New SqlConnection
            cmd = New SqlCommand

            Dim icnx As SqlConnection = New SqlConnection
            icnx.ConnectionString = opeConnStr
            cnx = icnx
            cnx.Open()

            cmd.Connection = cnx

            ' GetSchema("Columns") returns one row per column for every table in the catalog. A
            ' table therefore counts as missing when no row carries its TABLE_NAME.
            dt = cnx.GetSchema("Columns")

            If dt.Select("TABLE_NAME = 'OpeMaggsCxpEnvio'").Length = 0 Then
                strSql = "CREATE TABLE [dbo].[OpeMaggsCxpEnvio](" &
vbTab & " [OpeMaggsCxpEnvio_id] [int] IDENTITY(1,1) NOT NULL," &
vbTab & " [OpeMaggsCxpEnvio_Fec] [datetime] NOT NULL," &
vbTab & " [OpeMaggsCxpEnvio_Status] [int] NOT NULL," &
vbTab & " [OpeMaggsCxpEnvio_OrdenSierra] [varchar](30) NOT NULL," &
vbTab & " [OpeMaggsCxpEnvio_OrdenMaggs] [varchar](30) NOT NULL," &
"  [OpeMaggsCxpEnvio_Compra] [varchar](30) NULL," &
"  [OpeMaggsCxpEnvio_Fec_Compra] [datetime] NOT NULL," &
vbTab & " [OpeMaggsCxpEnvio_Request_Sucursal] [varchar](5) NULL," &
vbTab & " [OpeMaggsCxpEnvio_Request_RfcProveedor] [varchar](15) NULL," &
vbTab & " [OpeMaggsCxpEnvio_Request_Usuario] [varchar](10) NULL," &
vbTab & " [OpeMaggsCxpEnvio_Request_TipoMoneda] [int] NULL," &
vbTab & " [OpeMaggsCxpEnvio_Request_Subtotal] [decimal](18, 2) NULL," &
vbTab & " [OpeMaggsCxpEnvio_Request_Descuento] [decimal](18, 2) NULL," &
vbTab & " [OpeMaggsCxpEnvio_Request_Ieps] [decimal](18, 2) NULL," &
vbTab & " [OpeMaggsCxpEnvio_Request_Impuesto] [decimal](18, 2) NULL," &
vbTab & " [OpeMaggsCxpEnvio_Request_Total] [decimal](18, 2) NULL," &
vbTab & " [OpeMaggsCxpEnvio_Request_Comentario] [varchar](255) NULL," &
vbTab & " [OpeMaggsCxpEnvio_Response_IdOrdenCompra] [varchar](30) NULL," &
vbTab & " [OpeMaggsCxpEnvio_Response_Respuesta] [varchar](255) NULL," &
vbTab & " [OpeMaggsCxpEnvio_Response_Mensaje] [varchar](255) NULL," &
"  CONSTRAINT [PK_OpeMaggsCxpEnvio] PRIMARY KEY CLUSTERED " &
"( [OpeMaggsCxpEnvio_id] ASC " &
") ) ON [PRIMARY];" &
"ALTER TABLE [dbo].[OpeMaggsCxpEnvio] ADD DEFAULT (getdate()) FOR [OpeMaggsCxpEnvio_Fec];" &
"ALTER TABLE [dbo].[OpeMaggsCxpEnvio] ADD DEFAULT (getdate()) FOR [OpeMaggsCxpEnvio_Fec_Compra];" &
"ALTER TABLE [dbo].[OpeMaggsCxpEnvio] ADD DEFAULT ((0)) FOR [OpeMaggsCxpEnvio_Status];" &
"CREATE NONCLUSTERED INDEX [IX_OpeMaggsCxpEnvio_OrdenMaggs] On [dbo].[OpeMaggsCxpEnvio] " &
"( [OpeMaggsCxpEnvio_OrdenMaggs] ASC );" &
"CREATE NONCLUSTERED INDEX [IX_OpeMaggsCxpEnvio_OrdenSierra] On [dbo].[OpeMaggsCxpEnvio] " &
"( [OpeMaggsCxpEnvio_OrdenSierra] ASC );"

                cmd.CommandText = strSql
                cmd.ExecuteNonQuery()
            End If

            ' The schema is read again after each possible CREATE, so later checks see the tables
            ' created earlier in this call.
            dt = cnx.GetSchema("Columns")

            If dt.Select("TABLE_NAME = 'OpeMaggsCxpRecep'").Length = 0 Then
                strSql = "CREATE TABLE [dbo].[OpeMaggsCxpRecep](" &
vbTab & " [OpeMaggsCxpRecep_id] [int] IDENTITY(1,1) NOT NULL," &
vbTab & " [OpeMaggsCxpRecep_Fec] [datetime] NOT NULL," &
vbTab & " [OpeMaggsCxpRecep_Status] [int] NOT NULL," &
vbTab & " [OpeMaggsCxpRecep_OrdenSierra] [varchar](30) NULL," &
vbTab & " [OpeMaggsCxpRecep_OrdenMaggs] [varchar](30) NULL," &
vbTab & " [OpeMaggsCxpRecep_Request_IdOrdenCompra] [varchar](30) NULL," &
vbTab & " [OpeMaggsCxpRecep_Request_Rfc] [varchar](15) NULL," &
vbTab & " [OpeMaggsCxpRecep_Request_Total] [decimal](18, 2) NULL," &
vbTab & " [OpeMaggsCxpRecep_Request_TipoMoneda] [int] NULL," &
vbTab & " [OpeMaggsCxpRecep_Request_TipoCambio] [decimal](18, 2) NULL," &
vbTab & " [OpeMaggsCxpRecep_Response_Status] [int] NOT NULL," &
vbTab & " [OpeMaggsCxpRecep_Response_Respuesta] [varchar](255) NULL," &
vbTab & " [OpeMaggsCxpRecep_Response_Mensaje] [varchar](255) NULL," &
vbTab & " [OpeMaggsCxpRecep_Response_Guid] [varchar](255) NULL," &
"  CONSTRAINT [PK_OpeMaggsCxpRecep] PRIMARY KEY CLUSTERED  " &
" ( [OpeMaggsCxpRecep_id] ASC " &
") ) ON [PRIMARY];" &
"ALTER TABLE [dbo].[OpeMaggsCxpRecep] ADD DEFAULT (getdate()) FOR [OpeMaggsCxpRecep_Fec];" &
"ALTER TABLE [dbo].[OpeMaggsCxpRecep] ADD DEFAULT ((0)) FOR [OpeMaggsCxpRecep_Status];" &
"ALTER TABLE [dbo].[OpeMaggsCxpRecep] ADD DEFAULT ((0)) FOR [OpeMaggsCxpRecep_Response_Status];" &
"CREATE NONCLUSTERED INDEX [IX_OpeMaggsCxpRecep_OrdenMaggs] ON [dbo].[OpeMaggsCxpRecep] " &
"( [OpeMaggsCxpRecep_OrdenMaggs] ASC );"

                cmd.CommandText = strSql
                cmd.ExecuteNonQuery()
            End If

            dt = cnx.GetSchema("Columns")

            If dt.Select("TABLE_NAME = 'OpeMaggsValidaPrv'").Length = 0 Then
                strSql = "CREATE TABLE [dbo].[OpeMaggsValidaPrv](" &
vbTab & " [OpeMaggsValidaPrv_id] [int] IDENTITY(1,1) NOT NULL," &
vbTab & " [OpeMaggsValidaPrv_Fec] [datetime] NOT NULL," &
vbTab & " [OpeMaggsValidaPrv_Status] [int] NOT NULL," &
vbTab & " [OpeMaggsValidaPrv_Request_Rfc] [varchar](15) NULL," &
vbTab & " [OpeMaggsValidaPrv_Response_Status] [int] NOT NULL," &
vbTab & " [OpeMaggsValidaPrv_Response_Respuesta] [varchar](255) NULL," &
vbTab & " [OpeMaggsValidaPrv_Response_Mensaje] [varchar](255) NULL," &
"  CONSTRAINT [PK_OpeMaggsValidaPrv] PRIMARY KEY CLUSTERED " &
" ( [OpeMaggsValidaPrv_id] ASC " &
") ) ON [PRIMARY];" &
"ALTER TABLE [dbo].[OpeMaggsValidaPrv] ADD DEFAULT (getdate()) FOR [OpeMaggsValidaPrv_Fec];" &
"ALTER TABLE [dbo].[OpeMaggsValidaPrv] ADD DEFAULT ((0)) FOR [OpeMaggsValidaPrv_Status];" &
"ALTER TABLE [dbo].[OpeMaggsValidaPrv] ADD DEFAULT ((0)) FOR [OpeMaggsValidaPrv_Response_Status];" &
"CREATE NONCLUSTERED INDEX [IX_OpeMaggsValidaPrv] ON [dbo].[OpeMaggsValidaPrv] " &
"( [OpeMaggsValidaPrv_Request_Rfc] ASC );"

                cmd.CommandText = strSql
                cmd.ExecuteNonQuery()
            End If

            ' dt was last read before OpeMaggsValidaPrv might have been created. A table created
            ' just now has no rows in it, but none of the three CREATE statements define a Suc
            ' column, so the ALTER is needed either way. On an empty database, all three tables
            ' are created and then all three Suc columns are added.
            If dt.Select("COLUMN_NAME = 'OpeMaggsValidaPrv_Suc' AND TABLE_NAME = 'OpeMaggsValidaPrv'").Length = 0 Then
                strSql = "ALTER TABLE [OpeMaggsValidaPrv] ADD [OpeMaggsValidaPrv_Suc] varchar (3);"
                cmd.CommandText = strSql
                cmd.ExecuteNonQuery()
            End If

            If dt.Select("COLUMN_NAME = 'OpeMaggsCxpRecep_Suc' AND TABLE_NAME = 'OpeMaggsCxpRecep'").Length = 0 Then
                strSql = "ALTER TABLE [OpeMaggsCxpRecep] ADD [OpeMaggsCxpRecep_Suc] varchar (3);"
                cmd.CommandText = strSql
                cmd.ExecuteNonQuery()
            End If

            If dt.Select("COLUMN_NAME = 'OpeMaggsCxpEnvio_Suc' AND TABLE_NAME = 'OpeMaggsCxpEnvio'").Length = 0 Then
                strSql = "ALTER TABLE [OpeMaggsCxpEnvio] ADD [OpeMaggsCxpEnvio_Suc] varchar (3);"
                cmd.CommandText = strSql
                cmd.ExecuteNonQuery()
            End If

            ' The connection is closed before the success is recorded, so a failure while closing
            ' leaves the connection string uncached and it is checked again next time.
            cnx.Close()
            cnx.Dispose()

            ' The function returns its result through its own name. Adding a connection string to
            ' the set more than once has no effect.
            RevisarBdOpe = True
            bolBDCheck = True
            bdCheckConns.Add(opeConnStr)

        Catch ex As Exception
            WriteLog("RevisarBdOpe Error: " & ex.Message())
            RevisarBdOpe = False
            BdMsgError = ex.Message
        Finally
            ' These are reached on both paths. Disposing again after the Close and Dispose above
            ' does nothing.
            If cmd IsNot Nothing Then cmd.Dispose()
            If cnx IsNot Nothing Then cnx.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns the OpePrm_VecCom value from the last row read, always from modstrcnnBDOpe and never
    ''' from opeConnStr. If the table is empty the result is 250 zeros. If any error occurs, it is
    ''' whatever was set before the error.
    ''' </summary>
    Public Function GetVecCom() As String
        Dim VecCom As String = StrDup(250, "0")
        Dim strSql = "SELECT OpePrm_VecCom FROM OpePrm"

        Try
            Using connection As New SqlConnection(modstrcnnBDOpe)
                Using command As New SqlCommand(strSql, connection)

                    command.CommandType = CommandType.Text
                    connection.Open()

                    Using reader As SqlDataReader = command.ExecuteReader()
                        If reader.HasRows Then
                            While reader.Read()
                                ' If several rows exist, each overwrites the previous one, so only
                                ' the last row's value is kept.
                                VecCom = CStr(reader(0))
                            End While
                        End If
                    End Using

                    connection.Close()

                End Using
            End Using
        Catch ex As Exception
            WriteLog("GetVecCom Error: " & ex.Message)
        End Try

        Return VecCom

    End Function

    ''' <summary>
    ''' Returns True when the credentials were read, or written and then read back. On any I/O error
    ''' it logs and keeps the current in-memory values.
    ''' </summary>
    Public Function ReadCfgFile() As Boolean

        Dim result As Boolean = False

        Try

            IO.Directory.CreateDirectory(mRootPath & "\Data\")

            'Leer Configuracion
            If System.IO.File.Exists(mRootPath & "\Data\" & mCfgFile) Then
                Dim fs As IO.FileStream
                Dim r As Object

                ' FileShare.ReadWrite lets the file be opened while another process has it open
                ' for writing.
                fs = New IO.FileStream(mRootPath & "\Data\" & mCfgFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)

                r = New IO.StreamReader(fs)
                ' Disposing the reader also closes fs. If the file has fewer than three lines,
                ' ReadLine returns Nothing for the missing ones.
                Using r
                    MaggsUsername = r.ReadLine
                    MaggsPassword = r.ReadLine
                    MaggsUsuario = r.ReadLine
                End Using

            Else
                ' On first run the current defaults are written out as three lines, in the same
                ' order they are read.
                Using s As New IO.StreamWriter(mRootPath & "\Data\" & mCfgFile, False)
                    s.WriteLine(MaggsUsername)
                    s.WriteLine(MaggsPassword)
                    s.WriteLine(MaggsUsuario)
                End Using
                ' Recurses once: the file now exists, so the nested call takes the read branch.
                ' Its own Boolean result is not used.
                ReadCfgFile()
            End If
            result = True
        Catch ex As Exception
            result = False
            WriteLog("Error: " & ex.Message)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Appends one timestamped line to the log file. Any exception is swallowed, so logging never
    ''' interrupts the caller.
    ''' </summary>
    Public Sub WriteLog(str As String)
        Try
            Dim currentTime As String
            IO.Directory.CreateDirectory(mRootPath & "\Logs\")
            ' The "/" and ":" in the pattern are replaced by the current culture's date and time
            ' separators, and ffff gives ten-thousandths of a second.
            currentTime = Date.Now.ToString("yyyy/MM/dd HH:mm:ss:ffff")
            Dim sw = New System.IO.StreamWriter(mRootPath & "\Logs\" & mLogFile, True)
            sw.WriteLine("<<- " + currentTime + " ->> " + str)
            sw.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Changes the table in place and returns the same instance. Only columns typed String are
    ''' touched.
    ''' </summary>
    Friend Function Trim_Datatable(ByVal dt As DataTable) As DataTable


        Dim dr As DataRow
        Dim dc As DataColumn

        For Each dr In dt.Rows
            For Each dc In dt.Columns
                ' Type objects are unique per type, so the reference comparison with IsNot
                ' correctly selects string columns.
                If dc.DataType IsNot Type.GetType("System.String") Then Continue For
                ' DBNull becomes "", and other values are trimmed at both ends, so "  AB " becomes
                ' "AB". Numeric and date columns are skipped by the check above.
                If IsDBNull(dr(dc.ColumnName)) Then dr(dc.ColumnName) = "" Else dr(dc.ColumnName) = dr(dc.ColumnName).trim()
            Next
        Next

        Return dt

    End Function

End Module
