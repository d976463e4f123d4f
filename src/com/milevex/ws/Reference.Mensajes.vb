' Holds the request and response message types for a SOAP service's operations, one pair per
' operation. A caller fills a request, either through its positional constructor or field by
' field. The service channel then writes the header field as a SOAP header and the body fields as
' ordered children of a wrapper element named by WrapperName, and reads the reply into the
' matching response type. Every response here starts with a Boolean result at Order 0, followed by
' text fields. The types hold no logic and share no state beyond the common header type. No body
' or header member sets a Name, so each field name is itself the element name, and names, types
' and Order values together form the wire format.
Namespace com.milevex.ws
    
    ''' <summary>
    ''' IsWrapped:=True puts all body members inside one wrapper element whose name is WrapperName,
    ''' in WrapperNamespace. That name has to agree with the operation element the service expects,
    ''' so renaming the class does not change the wire, but editing WrapperName does.
    ''' DebuggerStepThrough makes the debugger step over the members of this class instead of
    ''' stopping inside them.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarVentaCampoExtrayPromocion", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarVentaCampoExtrayPromocionRequest
        
        ''' <summary>
        ''' MessageHeader sends this field as a SOAP header rather than inside the wrapper. Every
        ''' request class in this namespace declares the same header type, so a caller can build one
        ''' header instance and assign it to each request it sends.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        ''' <summary>
        ''' The explicit Order values 0 to 16 fix where each element sits inside the wrapper,
        ''' independent of field declaration order. numero is a String here, whereas
        ''' RegistrarVentaMinaRequest declares numero as Integer, so the two operations cannot share
        ''' a value without conversion.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public numero As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public estacion As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public fecha As Date
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=3)>  _
        Public idbomba As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=4)>  _
        Public idproducto As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=5)>  _
        Public producto As String
        
        ''' <summary>
        ''' Amounts from precio to total are Single, which keeps about seven significant digits. For
        ''' example, an importe of 123456.78 is stored as the nearest Single, 123456.78125, and that
        ''' stored value is what gets serialized. Use a wider type on the caller's side if exact
        ''' cents matter before assignment.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=6)>  _
        Public precio As Single
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=7)>  _
        Public preciopublico As Single
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=8)>  _
        Public cantidad As Single
        
        ''' <summary>
        ''' importe, iva and total are stored independently. Nothing in this class computes one from
        ''' the others or checks that total equals importe plus iva, so the caller has to supply
        ''' consistent values.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=9)>  _
        Public importe As Single
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=10)>  _
        Public iva As Single
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=11)>  _
        Public total As Single
        
        ''' <summary>
        ''' The five trailing String members can be Nothing, because neither constructor substitutes
        ''' a default. Whatever the caller assigns, including Nothing, is what this object holds
        ''' when it is serialized.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=12)>  _
        Public tipo As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=13)>  _
        Public rfc As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=14)>  _
        Public tipotarjeta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=15)>  _
        Public promocion As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=16)>  _
        Public ventauccv As String
        
        ''' <summary>
        ''' Leaves every field at its default: Nothing for the header and strings, 0 for the numeric
        ''' fields and Date.MinValue for fecha. A request built this way and sent without assigning
        ''' fields therefore carries those defaults.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Parameters follow the body Order exactly and are copied one to one. Six Single
        ''' parameters run from precio to total and five String parameters from tipo to ventauccv,
        ''' so swapping two neighbours compiles and silently sends each value under the other
        ''' element's name.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal numero As String, ByVal estacion As Integer, ByVal fecha As Date, ByVal idbomba As Integer, ByVal idproducto As Integer, ByVal producto As String, ByVal precio As Single, ByVal preciopublico As Single, ByVal cantidad As Single, ByVal importe As Single, ByVal iva As Single, ByVal total As Single, ByVal tipo As String, ByVal rfc As String, ByVal tipotarjeta As String, ByVal promocion As String, ByVal ventauccv As String)
            MyBase.New
            ' Me. is required because each parameter has the same name as its field. Without the
            ' qualifier, the statement would assign the parameter to itself and leave the field at
            ' its default.
            Me.AuthenticationHeader = AuthenticationHeader
            Me.numero = numero
            Me.estacion = estacion
            Me.fecha = fecha
            Me.idbomba = idbomba
            Me.idproducto = idproducto
            Me.producto = producto
            Me.precio = precio
            Me.preciopublico = preciopublico
            Me.cantidad = cantidad
            Me.importe = importe
            Me.iva = iva
            Me.total = total
            Me.tipo = tipo
            Me.rfc = rfc
            Me.tipotarjeta = tipotarjeta
            Me.promocion = promocion
            Me.ventauccv = ventauccv
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply type for the operation above. The Boolean result comes first, then three strings,
    ''' matched to elements by field name inside the wrapper named
    ''' RegistrarVentaCampoExtrayPromocionResponse.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarVentaCampoExtrayPromocionResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarVentaCampoExtrayPromocionResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public RegistrarVentaCampoExtrayPromocionResult As Boolean
        
        ''' <summary>
        ''' venta appears only in this reply and in RegistrarVentaMinaResponse among the responses
        ''' here. Check the Boolean result before relying on it, since the string fields can be
        ''' Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public venta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public respuesta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=3)>  _
        Public mensaje As String
        
        ''' <summary>
        ''' Fields start as False and Nothing until assigned. A response created this way reports
        ''' failure by default.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Argument order is result, venta, respuesta, mensaje, matching the Order values. The
        ''' three consecutive String parameters mean a swapped argument is not caught by the type
        ''' checker.
        ''' </summary>
        Public Sub New(ByVal RegistrarVentaCampoExtrayPromocionResult As Boolean, ByVal venta As String, ByVal respuesta As String, ByVal mensaje As String)
            MyBase.New
            Me.RegistrarVentaCampoExtrayPromocionResult = RegistrarVentaCampoExtrayPromocionResult
            Me.venta = venta
            Me.respuesta = respuesta
            Me.mensaje = mensaje
        End Sub
    End Class
    
    ''' <summary>
    ''' Same wrapped layout as the sale request, but with six body members and a single date. The
    ''' two Single members, volumen and temperatura, hold only about seven significant digits: a
    ''' volume of 20000.37 is stored as 20000.369140625.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarEstatusUCCVPs2Activo", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarEstatusUCCVPs2ActivoRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        ''' <summary>
        ''' notanque is a String, while RegistrarTanqueAutoabastoRequest identifies its tank with
        ''' the Integer idtanque. Values moved between the two operations need explicit conversion.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public notanque As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public claveProducto As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public estacion As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=3)>  _
        Public fecha As Date
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=4)>  _
        Public volumen As Single
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=5)>  _
        Public temperatura As Single
        
        ''' <summary>
        ''' Leaves estacion at 0, fecha at Date.MinValue and both Singles at 0. All of these are
        ''' sent unless assigned before the call.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' volumen comes before temperatura in both the parameter list and the Order values. Both
        ''' are Single, so reversing them at a call site compiles and sends each value under the
        ''' other element.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal notanque As String, ByVal claveProducto As String, ByVal estacion As Integer, ByVal fecha As Date, ByVal volumen As Single, ByVal temperatura As Single)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.notanque = notanque
            Me.claveProducto = claveProducto
            Me.estacion = estacion
            Me.fecha = fecha
            Me.volumen = volumen
            Me.temperatura = temperatura
        End Sub
    End Class
    
    ''' <summary>
    ''' Unlike RegistrarVentaCampoExtrayPromocionResponse and RegistrarEstatusResponse, this reply
    ''' puts mensaje at Order 1 and respuesta at Order 2. Code that reads the elements by position
    ''' would pick the wrong one.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarEstatusUCCVPs2ActivoResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarEstatusUCCVPs2ActivoResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public RegistrarEstatusUCCVPs2ActivoResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public mensaje As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public respuesta As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The second and third parameters are mensaje then respuesta, the reverse of
        ''' RegistrarEstatusResponse. A call copied from one constructor to the other must swap
        ''' those two arguments.
        ''' </summary>
        Public Sub New(ByVal RegistrarEstatusUCCVPs2ActivoResult As Boolean, ByVal mensaje As String, ByVal respuesta As String)
            MyBase.New
            Me.RegistrarEstatusUCCVPs2ActivoResult = RegistrarEstatusUCCVPs2ActivoResult
            Me.mensaje = mensaje
            Me.respuesta = respuesta
        End Sub
    End Class
    
    ''' <summary>
    ''' The shortest sale request in this namespace. Only a product key, station, date and volume
    ''' travel in the body, with no price, tax or pump fields, so any amounts must be derived
    ''' elsewhere.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarVentaProducto", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarVentaProductoRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public claveProducto As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public estacion As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public fecha As Date
        
        ''' <summary>
        ''' volumen is Single, like the other volume and amount fields except lecturalitros. A value
        ''' such as 20000.37 is serialized as 20000.369140625.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=3)>  _
        Public volumen As Single
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Parameter order matches Order 0 to 3. claveProducto is the only String and estacion the
        ''' only Integer, so the compiler catches most misplaced arguments here, although Option
        ''' Strict Off would let numeric types convert silently.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal claveProducto As String, ByVal estacion As Integer, ByVal fecha As Date, ByVal volumen As Single)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.claveProducto = claveProducto
            Me.estacion = estacion
            Me.fecha = fecha
            Me.volumen = volumen
        End Sub
    End Class
    
    ''' <summary>
    ''' Same result-then-mensaje-then-respuesta order as RegistrarEstatusUCCVPs2ActivoResponse,
    ''' differing from RegistrarEstatusResponse. Keep that in mind when sharing reply-handling code.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarVentaProductoResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarVentaProductoResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public RegistrarVentaProductoResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public mensaje As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public respuesta As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal RegistrarVentaProductoResult As Boolean, ByVal mensaje As String, ByVal respuesta As String)
            MyBase.New
            Me.RegistrarVentaProductoResult = RegistrarVentaProductoResult
            Me.mensaje = mensaje
            Me.respuesta = respuesta
        End Sub
    End Class
    
    ''' <summary>
    ''' The body has a single member, estacion at Order 0. The authentication header still travels
    ''' separately as a SOAP header.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarEstatus", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarEstatusRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        ''' <summary>
        ''' A request built with New() and not assigned sends estacion as 0. The class does not
        ''' reject that value.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public estacion As Integer
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal estacion As Integer)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.estacion = estacion
        End Sub
    End Class
    
    ''' <summary>
    ''' This reply orders respuesta before mensaje, the opposite of the other two status-style
    ''' responses above. The constructor below follows the same order.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarEstatusResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarEstatusResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public RegistrarEstatusResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public respuesta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public mensaje As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal RegistrarEstatusResult As Boolean, ByVal respuesta As String, ByVal mensaje As String)
            MyBase.New
            Me.RegistrarEstatusResult = RegistrarEstatusResult
            Me.respuesta = respuesta
            Me.mensaje = mensaje
        End Sub
    End Class
    
    ''' <summary>
    ''' Mixes Integer members with one Decimal member, lecturalitros. Decimal keeps decimal
    ''' fractions exactly: 1234.56 is sent as 1234.56, unlike the Single amounts in the sale
    ''' requests.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarTanqueAutoabasto", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarTanqueAutoabastoRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public idcliente As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public idtanque As Integer
        
        ''' <summary>
        ''' capacidad and lecturaocio are whole numbers. A fractional source value has to be
        ''' converted before assignment, and CInt rounds half to even, so 2.5 becomes 2 and 3.5
        ''' becomes 4.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public capacidad As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=3)>  _
        Public lecturaocio As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=4)>  _
        Public lecturalitros As Decimal
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' idcliente, idtanque, capacidad and lecturaocio are four Integer parameters in a row, so
        ''' their relative order at a call site is not checked by type. Only lecturalitros differs,
        ''' being Decimal.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal idcliente As Integer, ByVal idtanque As Integer, ByVal capacidad As Integer, ByVal lecturaocio As Integer, ByVal lecturalitros As Decimal)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.idcliente = idcliente
            Me.idtanque = idtanque
            Me.capacidad = capacidad
            Me.lecturaocio = lecturaocio
            Me.lecturalitros = lecturalitros
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply order is the Boolean result, then respuesta, then mensaje. This matches
    ''' RegistrarEstatusResponse, and the constructor follows the same sequence.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarTanqueAutoabastoResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarTanqueAutoabastoResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public RegistrarTanqueAutoabastoResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public respuesta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public mensaje As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal RegistrarTanqueAutoabastoResult As Boolean, ByVal respuesta As String, ByVal mensaje As String)
            MyBase.New
            Me.RegistrarTanqueAutoabastoResult = RegistrarTanqueAutoabastoResult
            Me.respuesta = respuesta
            Me.mensaje = mensaje
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries the same price, quantity and tax members as
    ''' RegistrarVentaCampoExtrayPromocionRequest at the same Order values 6 to 11, with tipo at 12.
    ''' numero is Integer, idbomba Byte and idproducto Short here, and the rfc, card, promotion and
    ''' ventauccv members are absent.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarVentaMina", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarVentaMinaRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public numero As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public estacion As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public fecha As Date
        
        ''' <summary>
        ''' Byte holds only 0 to 255. CByte(256) throws OverflowException, so a pump number coming
        ''' from an Integer source must be range-checked before assignment.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=3)>  _
        Public idbomba As Byte
        
        ''' <summary>
        ''' Short holds -32768 to 32767. CShort(40000) throws OverflowException, while the sale
        ''' request with the promotion fields accepts the same value because its idproducto is
        ''' Integer.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=4)>  _
        Public idproducto As Short
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=5)>  _
        Public producto As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=6)>  _
        Public precio As Single
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=7)>  _
        Public preciopublico As Single
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=8)>  _
        Public cantidad As Single
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=9)>  _
        Public importe As Single
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=10)>  _
        Public iva As Single
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=11)>  _
        Public total As Single
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=12)>  _
        Public tipo As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' idbomba and idproducto are narrower than Integer. Passing Integer variables needs an
        ''' explicit CByte or CShort when Option Strict is On, and an out-of-range value fails at
        ''' that conversion rather than in this constructor.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal numero As Integer, ByVal estacion As Integer, ByVal fecha As Date, ByVal idbomba As Byte, ByVal idproducto As Short, ByVal producto As String, ByVal precio As Single, ByVal preciopublico As Single, ByVal cantidad As Single, ByVal importe As Single, ByVal iva As Single, ByVal total As Single, ByVal tipo As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.numero = numero
            Me.estacion = estacion
            Me.fecha = fecha
            Me.idbomba = idbomba
            Me.idproducto = idproducto
            Me.producto = producto
            Me.precio = precio
            Me.preciopublico = preciopublico
            Me.cantidad = cantidad
            Me.importe = importe
            Me.iva = iva
            Me.total = total
            Me.tipo = tipo
        End Sub
    End Class
    
    ''' <summary>
    ''' Same reply layout as RegistrarVentaCampoExtrayPromocionResponse: Boolean result, venta,
    ''' respuesta, mensaje at Orders 0 to 3.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarVentaMinaResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarVentaMinaResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public RegistrarVentaMinaResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public venta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public respuesta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=3)>  _
        Public mensaje As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal RegistrarVentaMinaResult As Boolean, ByVal venta As String, ByVal respuesta As String, ByVal mensaje As String)
            MyBase.New
            Me.RegistrarVentaMinaResult = RegistrarVentaMinaResult
            Me.venta = venta
            Me.respuesta = respuesta
            Me.mensaje = mensaje
        End Sub
    End Class
    
    ''' <summary>
    ''' Range query over two dates. fechainicial and fechafinal are sent exactly as given, and
    ''' nothing here checks that the first is not after the second or that either is set, so New()
    ''' alone sends Date.MinValue for both.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarVentas", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ConsultarVentasRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public fechainicial As Date
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public fechafinal As Date
        
        ''' <summary>
        ''' empresa is the only String in the body and may be Nothing. The constructor copies it
        ''' without checking.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public empresa As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The two Date parameters are adjacent, so passing fechafinal first compiles and sends a
        ''' reversed range.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal fechainicial As Date, ByVal fechafinal As Date, ByVal empresa As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.fechainicial = fechainicial
            Me.fechafinal = fechafinal
            Me.empresa = empresa
        End Sub
    End Class
    
    ''' <summary>
    ''' The query answer comes back as the respuesta String after the Boolean result. mensaje
    ''' follows at Order 2.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultarVentasResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ConsultarVentasResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public ConsultarVentasResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public respuesta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public mensaje As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal ConsultarVentasResult As Boolean, ByVal respuesta As String, ByVal mensaje As String)
            MyBase.New
            Me.ConsultarVentasResult = ConsultarVentasResult
            Me.respuesta = respuesta
            Me.mensaje = mensaje
        End Sub
    End Class
    
    ''' <summary>
    ''' Its body shape, a date plus usuarioconsulta, is identical to ConsultaComprasRequest and
    ''' ConsultaVentasUtilRequest. Only WrapperName tells the service which query is meant, so a
    ''' copied class keeps the old operation's name until WrapperName is changed.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaMapa", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ConsultaMapaRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public fecha As Date
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public usuarioconsulta As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' fecha and usuarioconsulta have different types, so the compiler catches a swap between
        ''' them. A default Date value is still accepted unchanged.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal fecha As Date, ByVal usuarioconsulta As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.fecha = fecha
            Me.usuarioconsulta = usuarioconsulta
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply layout: Boolean result, respuesta, mensaje, the same as ConsultarVentasResponse.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaMapaResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ConsultaMapaResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public ConsultaMapaResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public respuesta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public mensaje As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal ConsultaMapaResult As Boolean, ByVal respuesta As String, ByVal mensaje As String)
            MyBase.New
            Me.ConsultaMapaResult = ConsultaMapaResult
            Me.respuesta = respuesta
            Me.mensaje = mensaje
        End Sub
    End Class
    
    ''' <summary>
    ''' Shares the body layout of ConsultaMapaRequest; only the wrapper and operation name differ.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaCompras", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ConsultaComprasRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public fecha As Date
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public usuarioconsulta As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal fecha As Date, ByVal usuarioconsulta As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.fecha = fecha
            Me.usuarioconsulta = usuarioconsulta
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply order is result, respuesta, mensaje, matching the other query responses in this
    ''' namespace.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaComprasResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ConsultaComprasResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public ConsultaComprasResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public respuesta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public mensaje As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal ConsultaComprasResult As Boolean, ByVal respuesta As String, ByVal mensaje As String)
            MyBase.New
            Me.ConsultaComprasResult = ConsultaComprasResult
            Me.respuesta = respuesta
            Me.mensaje = mensaje
        End Sub
    End Class
    
    ''' <summary>
    ''' The body is only usuarioconsulta, with no date. A request built with New() sends that
    ''' element with whatever the field holds, Nothing included.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaConco", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ConsultaConcoRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public usuarioconsulta As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal usuarioconsulta As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.usuarioconsulta = usuarioconsulta
        End Sub
    End Class
    
    ''' <summary>
    ''' Same three-member reply layout as the other query responses: Boolean, respuesta, mensaje.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaConcoResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ConsultaConcoResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public ConsultaConcoResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public respuesta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public mensaje As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal ConsultaConcoResult As Boolean, ByVal respuesta As String, ByVal mensaje As String)
            MyBase.New
            Me.ConsultaConcoResult = ConsultaConcoResult
            Me.respuesta = respuesta
            Me.mensaje = mensaje
        End Sub
    End Class
    
    ''' <summary>
    ''' Same body layout as ConsultaMapaRequest and ConsultaComprasRequest, but its reply differs,
    ''' as the next class shows.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaVentasUtil", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ConsultaVentasUtilRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public fecha As Date
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public usuarioconsulta As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal fecha As Date, ByVal usuarioconsulta As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.fecha = fecha
            Me.usuarioconsulta = usuarioconsulta
        End Sub
    End Class
    
    ''' <summary>
    ''' The only reply here that splits its answer across two String members before mensaje, so code
    ''' written for the single-respuesta replies does not fit it unchanged.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="ConsultaVentasUtilResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ConsultaVentasUtilResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public ConsultaVentasUtilResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public respuestaGasolineros As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public respuestaindustriales As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=3)>  _
        Public mensaje As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' respuestaGasolineros and respuestaindustriales are consecutive String parameters.
        ''' Swapping them compiles and stores each answer under the other field.
        ''' </summary>
        Public Sub New(ByVal ConsultaVentasUtilResult As Boolean, ByVal respuestaGasolineros As String, ByVal respuestaindustriales As String, ByVal mensaje As String)
            MyBase.New
            Me.ConsultaVentasUtilResult = ConsultaVentasUtilResult
            Me.respuestaGasolineros = respuestaGasolineros
            Me.respuestaindustriales = respuestaindustriales
            Me.mensaje = mensaje
        End Sub
    End Class
    
    ''' <summary>
    ''' Body carries usuario at Order 0 and password at Order 1, next to the same authentication
    ''' header every other request sends.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(WrapperName:="LoginUsuarios", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class LoginUsuariosRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public usuario As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public password As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Copies both strings as given, including Nothing. Because both parameters are String,
        ''' passing them in reverse order compiles and sends the user name as the password.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AlviLio.com.milevex.ws.AuthenticationHeader, ByVal usuario As String, ByVal password As String)
            MyBase.New
            Me.AuthenticationHeader = AuthenticationHeader
            Me.usuario = usuario
            Me.password = password
        End Sub
    End Class
    
End Namespace
