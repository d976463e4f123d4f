' Declares the client-side WCF service contract for a SOAP web service, with one operation per
' remote call that registers sales, statuses or tank records, runs queries, logs users in or
' handles purchase orders. Each operation takes a single request message object and returns a
' single response message object. Callers build the request type, invoke the method through a
' channel or client that implements this interface, and read the response. The interface holds no
' state; the binding and endpoint address come from configuration.
Namespace com.milevex.ws
    
    ''' <summary>
    ''' The Namespace value becomes the XML namespace of the contract and its messages.
    ''' ConfigurationName is the string an endpoint's contract attribute in the application
    ''' configuration must match. Renaming the interface alone leaves that lookup unchanged, while
    ''' editing this string breaks it unless the configuration changes too.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://milevex.com/", ConfigurationName:="com.milevex.ws.ContadosServiceSoap")>  _
    Public Interface ContadosServiceSoap
        
        ''' <summary>
        ''' XmlSerializerFormat makes WCF serialize the request and response with XmlSerializer
        ''' instead of DataContractSerializer, so the message classes' XML serialization attributes
        ''' decide the wire shape. The Action must equal the SOAPAction the service expects, and
        ''' ReplyAction "*" lets the client accept a reply carrying any action.
        ''' </summary>
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/RegistrarVenta", ReplyAction:="*")>  _
        Function RegistrarVenta(ByVal request As AlviLio.com.milevex.ws.RegistrarVentaRequest) As AlviLio.com.milevex.ws.RegistrarVentaResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/RegistrarVentaCampoExtra", ReplyAction:="*")>  _
        Function RegistrarVentaCampoExtra(ByVal request As AlviLio.com.milevex.ws.RegistrarVentaCampoExtraRequest) As AlviLio.com.milevex.ws.RegistrarVentaCampoExtraResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/RegistrarVentaCampoExtrayPromocion", ReplyAction:="*")>  _
        Function RegistrarVentaCampoExtrayPromocion(ByVal request As AlviLio.com.milevex.ws.RegistrarVentaCampoExtrayPromocionRequest) As AlviLio.com.milevex.ws.RegistrarVentaCampoExtrayPromocionResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/RegistrarEstatusUCCVPs2Activo", ReplyAction:="*")>  _
        Function RegistrarEstatusUCCVPs2Activo(ByVal request As AlviLio.com.milevex.ws.RegistrarEstatusUCCVPs2ActivoRequest) As AlviLio.com.milevex.ws.RegistrarEstatusUCCVPs2ActivoResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/RegistrarVentaProducto", ReplyAction:="*")>  _
        Function RegistrarVentaProducto(ByVal request As AlviLio.com.milevex.ws.RegistrarVentaProductoRequest) As AlviLio.com.milevex.ws.RegistrarVentaProductoResponse
        
        ''' <summary>
        ''' The contract itself imposes no order between operations, and each call stands alone with
        ''' its own request and response. Any required sequence between calls is enforced, if at
        ''' all, outside this interface.
        ''' </summary>
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/RegistrarEstatus", ReplyAction:="*")>  _
        Function RegistrarEstatus(ByVal request As AlviLio.com.milevex.ws.RegistrarEstatusRequest) As AlviLio.com.milevex.ws.RegistrarEstatusResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/RegistrarTanqueAutoabasto", ReplyAction:="*")>  _
        Function RegistrarTanqueAutoabasto(ByVal request As AlviLio.com.milevex.ws.RegistrarTanqueAutoabastoRequest) As AlviLio.com.milevex.ws.RegistrarTanqueAutoabastoResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/RegistrarVentaMina", ReplyAction:="*")>  _
        Function RegistrarVentaMina(ByVal request As AlviLio.com.milevex.ws.RegistrarVentaMinaRequest) As AlviLio.com.milevex.ws.RegistrarVentaMinaResponse
        
        ''' <summary>
        ''' Query operations follow the same single-request, single-response pattern as the
        ''' registration ones. What data comes back is defined entirely by the fields of each
        ''' response message class.
        ''' </summary>
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/ConsultarVentas", ReplyAction:="*")>  _
        Function ConsultarVentas(ByVal request As AlviLio.com.milevex.ws.ConsultarVentasRequest) As AlviLio.com.milevex.ws.ConsultarVentasResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/ConsultaMapa", ReplyAction:="*")>  _
        Function ConsultaMapa(ByVal request As AlviLio.com.milevex.ws.ConsultaMapaRequest) As AlviLio.com.milevex.ws.ConsultaMapaResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/ConsultaCompras", ReplyAction:="*")>  _
        Function ConsultaCompras(ByVal request As AlviLio.com.milevex.ws.ConsultaComprasRequest) As AlviLio.com.milevex.ws.ConsultaComprasResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/ConsultaConco", ReplyAction:="*")>  _
        Function ConsultaConco(ByVal request As AlviLio.com.milevex.ws.ConsultaConcoRequest) As AlviLio.com.milevex.ws.ConsultaConcoResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/ConsultaVentasUtil", ReplyAction:="*")>  _
        Function ConsultaVentasUtil(ByVal request As AlviLio.com.milevex.ws.ConsultaVentasUtilRequest) As AlviLio.com.milevex.ws.ConsultaVentasUtilResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/LoginUsuarios", ReplyAction:="*")>  _
        Function LoginUsuarios(ByVal request As AlviLio.com.milevex.ws.LoginUsuariosRequest) As AlviLio.com.milevex.ws.LoginUsuariosResponse
        
        ''' <summary>
        ''' Action strings are compared exactly. The lowercase first letter here and in the next two
        ''' operations must stay as it is, even though the other operations start with a capital.
        ''' </summary>
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/consultaProveedor", ReplyAction:="*")>  _
        Function consultaProveedor(ByVal request As AlviLio.com.milevex.ws.consultaProveedorRequest) As AlviLio.com.milevex.ws.consultaProveedorResponse
        
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/consultaOrdenEstatus", ReplyAction:="*")>  _
        Function consultaOrdenEstatus(ByVal request As AlviLio.com.milevex.ws.consultaOrdenEstatusRequest) As AlviLio.com.milevex.ws.consultaOrdenEstatusResponse
        
        ''' <summary>
        ''' Adding an operation means adding a method here with its own Action, plus matching
        ''' request and response message classes. If the Action does not match the one the service
        ''' publishes, the service will not dispatch the call to the intended operation.
        ''' </summary>
        <System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://milevex.com/nuevaOrdenCompra", ReplyAction:="*")>  _
        Function nuevaOrdenCompra(ByVal request As AlviLio.com.milevex.ws.nuevaOrdenCompraRequest) As AlviLio.com.milevex.ws.nuevaOrdenCompraResponse
        
    End Interface
    
End Namespace
