' Defines the SOAP message shapes for the RegistrarVenta and RegistrarVentaCampoExtra operations,
' plus the credential header that both requests carry. Each request class holds an
' AuthenticationHeader as a SOAP header and its data as body elements whose order is fixed by
' Order values. The CampoExtra request repeats the same thirteen body members and appends two
' more. Each response class returns a Boolean result followed by three strings.
' AuthenticationHeader is shaped by XmlSerializer attributes and raises PropertyChanged from every
' property setter.
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.Xml.Serialization

Namespace com.milevex.ws
    
    ''' <summary>
    ''' XmlType places the header's elements in the service namespace; each property setter
    ''' announces its change through INotifyPropertyChanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.9157"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://milevex.com/")>  _
    Public Class AuthenticationHeader
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields: code inside the class that writes these directly, instead of going
        ''' through the properties, raises no PropertyChanged.
        ''' </summary>
        Private userNameField As String
        
        Private passwordField As String
        
        Private anyAttrField() As System.Xml.XmlAttribute
        
        ''' <summary>
        ''' The Order values put UserName before Password in the XML. XmlSerializer requires that
        ''' once one element member has an Order, all of them do, so a new element property needs
        ''' its own Order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
                ' Raised on every assignment, even when the new value equals the old one, because
                ' the setter does no comparison.
                Me.RaisePropertyChanged("UserName")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
                Me.RaisePropertyChanged("Password")
            End Set
        End Property
        
        ''' <summary>
        ''' On reading, collects any attributes on the header element that match no property; on
        ''' writing, puts them back. Nothing means there are no extra attributes.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
                Me.RaisePropertyChanged("AnyAttr")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so setters work on objects
            ' nobody listens to; the method is Protected, so a derived class can announce its own
            ' properties through the same event.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Request message for the RegistrarVenta operation. With IsWrapped true, the body members are
    ''' sent inside one RegistrarVenta element in the milevex namespace. The credentials travel
    ''' separately as a SOAP header, not inside that element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarVenta", WrapperNamespace:="http://milevex.com/", IsWrapped:=true)>  _
    Public Class RegistrarVentaRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
        ''' <summary>
        ''' Order 0 to 12 fixes the element sequence inside the wrapper; renumbering or changing an
        ''' Order changes the XML the service receives.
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
        ''' Single keeps about seven significant digits: 1234567.89 is held as 1234568, so amounts
        ''' are rounded before they are sent.
        ''' </summary>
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
        
        ''' <summary>
        ''' Leaves every field at its default: Nothing for the header and the strings, 0 for the
        ''' numbers, and Date.MinValue for fecha.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The parameters share the field names, so Me. is what makes each line write the field;
        ''' without it, each parameter would be assigned to itself.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal numero As String, ByVal estacion As Integer, ByVal fecha As Date, ByVal idbomba As Integer, ByVal idproducto As Integer, ByVal producto As String, ByVal precio As Single, ByVal preciopublico As Single, ByVal cantidad As Single, ByVal importe As Single, ByVal iva As Single, ByVal total As Single, ByVal tipo As String)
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
    ''' Reply to RegistrarVenta, read from a RegistrarVentaResponse wrapper element; it carries no
    ''' header.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarVentaResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarVentaResponse
        
        ''' <summary>
        ''' Four body elements in order: the Boolean result, then venta, respuesta and mensaje. An
        ''' instance built with the empty constructor has False and three Nothing strings.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public RegistrarVentaResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public venta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public respuesta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=3)>  _
        Public mensaje As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal RegistrarVentaResult As Boolean, ByVal venta As String, ByVal respuesta As String, ByVal mensaje As String)
            MyBase.New
            Me.RegistrarVentaResult = RegistrarVentaResult
            Me.venta = venta
            Me.respuesta = respuesta
            Me.mensaje = mensaje
        End Sub
    End Class
    
    ''' <summary>
    ''' Has the same thirteen body members with the same Order values as RegistrarVentaRequest,
    ''' followed by rfc at 13 and tipotarjeta at 14. The two requests therefore differ only in their
    ''' wrapper name and the two trailing elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarVentaCampoExtra", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarVentaCampoExtraRequest
        
        <System.ServiceModel.MessageHeaderAttribute(Namespace:="http://milevex.com/")>  _
        Public AuthenticationHeader As AuthenticationHeader
        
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
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=13)>  _
        Public rfc As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=14)>  _
        Public tipotarjeta As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Takes sixteen parameters: the header, the thirteen shared members in body order, then
        ''' rfc and tipotarjeta.
        ''' </summary>
        Public Sub New(ByVal AuthenticationHeader As AuthenticationHeader, ByVal numero As String, ByVal estacion As Integer, ByVal fecha As Date, ByVal idbomba As Integer, ByVal idproducto As Integer, ByVal producto As String, ByVal precio As Single, ByVal preciopublico As Single, ByVal cantidad As Single, ByVal importe As Single, ByVal iva As Single, ByVal total As Single, ByVal tipo As String, ByVal rfc As String, ByVal tipotarjeta As String)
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
            Me.rfc = rfc
            Me.tipotarjeta = tipotarjeta
        End Sub
    End Class
    
    ''' <summary>
    ''' Has the same four-element shape as RegistrarVentaResponse; only the wrapper and the name of
    ''' the result element differ, so the XML of one does not read as the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="RegistrarVentaCampoExtraResponse", WrapperNamespace:="http://milevex.com/", IsWrapped:=true),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RegistrarVentaCampoExtraResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=0)>  _
        Public RegistrarVentaCampoExtraResult As Boolean
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=1)>  _
        Public venta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=2)>  _
        Public respuesta As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://milevex.com/", Order:=3)>  _
        Public mensaje As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal RegistrarVentaCampoExtraResult As Boolean, ByVal venta As String, ByVal respuesta As String, ByVal mensaje As String)
            MyBase.New
            Me.RegistrarVentaCampoExtraResult = RegistrarVentaCampoExtraResult
            Me.venta = venta
            Me.respuesta = respuesta
            Me.mensaje = mensaje
        End Sub
    End Class
    
End Namespace
