' Defines plain data classes that XmlSerializer maps to and from the elements and attributes of an
' invoice delivery web service message, plus the event types for an asynchronous deliverInvoice
' call. DeliverySettingsType is the root of the settings tree: it holds an optional callback
' description, optional e-mail settings, free-form extension properties and two attributes with
' defaults. Attachments come in two shapes: external ones referenced by URI with optional size and
' hash data, and embedded ones carrying their bytes as base64 text. No settable property validates
' or copies anything; each one reads or writes its backing field, so the serializer and callers
' share the same arrays and objects. deliverInvoiceCompletedEventArgs carries the outcome of the
' asynchronous call to handlers of the delegate declared alongside it.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace at.gv.erb.test
    
    ''' <summary>
    ''' Holds the e-mail routing options of a delivery. Each array property carries XmlElement with
    ''' its own name, so the serializer writes one repeated sibling element per array entry rather
    ''' than a wrapping container element, and a Nothing array produces no elements at all.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliveryEmailSettingsType
        
        ''' <summary>
        ''' An empty array and Nothing both serialize to no AlternateResponseEmail elements, so the
        ''' two cannot be told apart after a round trip.
        ''' </summary>
        Private alternateResponseEmailField() As String
        
        Private additionalResponseEmailField() As String
        
        Private responseEmailCCField() As String
        
        Private responseEmailBCCField() As String
        
        ''' <summary>
        ''' SubjectPrefix has no XML attribute, so it is serialized as a child element named after
        ''' the property and omitted when Nothing.
        ''' </summary>
        Private subjectPrefixField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("AlternateResponseEmail")>  _
        Public Property AlternateResponseEmail() As String()
            Get
                ' Returns the stored array instance itself, so edits a caller makes to its entries
                ' change this object too.
                Return Me.alternateResponseEmailField
            End Get
            Set
                Me.alternateResponseEmailField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("AdditionalResponseEmail")>  _
        Public Property AdditionalResponseEmail() As String()
            Get
                Return Me.additionalResponseEmailField
            End Get
            Set
                Me.additionalResponseEmailField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ResponseEmailCC")>  _
        Public Property ResponseEmailCC() As String()
            Get
                Return Me.responseEmailCCField
            End Get
            Set
                ' The CC and BCC lists are independent arrays; nothing here checks for overlap or
                ' duplicates between them or with the other address lists.
                Me.responseEmailCCField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ResponseEmailBCC")>  _
        Public Property ResponseEmailBCC() As String()
            Get
                Return Me.responseEmailBCCField
            End Get
            Set
                Me.responseEmailBCCField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SubjectPrefix() As String
            Get
                Return Me.subjectPrefixField
            End Get
            Set
                Me.subjectPrefixField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliveryCallbackType
        
        ''' <summary>
        ''' PassThrough entries become repeated PassThrough child elements of the callback element,
        ''' while url, version and soapaction below are written as attributes on that same element.
        ''' </summary>
        Private passThroughField() As DeliveryPropertyType
        
        ''' <summary>
        ''' Mapped as an anyURI attribute in the XML, but held as a plain string with no format
        ''' check in this class.
        ''' </summary>
        Private urlField As String
        
        Private versionField As String
        
        ''' <summary>
        ''' The lower-case property names are the exact attribute names written to XML, so renaming
        ''' a property changes the message format.
        ''' </summary>
        Private soapactionField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("PassThrough")>  _
        Public Property PassThrough() As DeliveryPropertyType()
            Get
                Return Me.passThroughField
            End Get
            Set
                Me.passThroughField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")>  _
        Public Property url() As String
            Get
                Return Me.urlField
            End Get
            Set
                Me.urlField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property soapaction() As String
            Get
                Return Me.soapactionField
            End Get
            Set
                Me.soapactionField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliverySettingsType
        
        ''' <summary>
        ''' Callback and EmailSettings are nested objects; when left Nothing the serializer omits
        ''' their elements entirely.
        ''' </summary>
        Private callbackField As DeliveryCallbackType
        
        Private emailSettingsField As DeliveryEmailSettingsType
        
        ''' <summary>
        ''' Serialized as a child element named TechnicalContact because the property has no XML
        ''' attribute.
        ''' </summary>
        Private technicalContactField As String
        
        ''' <summary>
        ''' Extension entries are written as repeated Extension elements directly under the settings
        ''' element, one per array item.
        ''' </summary>
        Private extensionField() As DeliveryPropertyType
        
        ''' <summary>
        ''' Starts as False to match the DefaultValue on test, so the serializer leaves the test
        ''' attribute out unless it was set to True, and a message without it reads back as False.
        ''' </summary>
        Private testField As Boolean = False
        
        ''' <summary>
        ''' Starts as "de" to agree with the DefaultValue on language: a value of "de" is not
        ''' written out, and a message lacking the attribute still reads back as "de" because the
        ''' field initializer runs before deserialization fills properties.
        ''' </summary>
        Private languageField As String = "de"
        
        '''<remarks/>
        Public Property Callback() As DeliveryCallbackType
            Get
                Return Me.callbackField
            End Get
            Set
                Me.callbackField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EmailSettings() As DeliveryEmailSettingsType
            Get
                Return Me.emailSettingsField
            End Get
            Set
                Me.emailSettingsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TechnicalContact() As String
            Get
                Return Me.technicalContactField
            End Get
            Set
                Me.technicalContactField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Extension")>  _
        Public Property Extension() As DeliveryPropertyType()
            Get
                Return Me.extensionField
            End Get
            Set
                Me.extensionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(False)>  _
        Public Property test() As Boolean
            Get
                Return Me.testField
            End Get
            Set
                Me.testField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute("de")>  _
        Public Property language() As String
            Get
                Return Me.languageField
            End Get
            Set
                Me.languageField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliveryExternalAttachmentType
        
        ''' <summary>
        ''' Every serialized member of this class is an XML attribute of a single element; the two
        ''' Specified properties are XmlIgnore and only steer output.
        ''' </summary>
        Private uriField As String
        
        ''' <summary>
        ''' musthave has no Specified companion, so it is always written, as false when never set.
        ''' </summary>
        Private musthaveField As Boolean
        
        Private encodingField As String
        
        ''' <summary>
        ''' size is a value type, so the serializer relies on sizeSpecified: it writes the size
        ''' attribute only when sizeSpecified is True and sets sizeSpecified to True after reading
        ''' one. Setting size = 2048 while sizeSpecified stays False emits no size attribute.
        ''' </summary>
        Private sizeField As UInteger
        
        Private sizeFieldSpecified As Boolean
        
        ''' <summary>
        ''' When absent from the message this reads as MD5, the enum's first value; XmlEnum names
        ''' map the other values to "SHA-1", "SHA-256", "SHA-384" and "SHA-512" in the XML.
        ''' </summary>
        Private hashalgoField As DeliveryHashAlgorithmType
        
        ''' <summary>
        ''' Must be set to True alongside hashalgo, otherwise the chosen algorithm is silently
        ''' dropped on output; after reading, False means the message carried no hashalgo attribute.
        ''' </summary>
        Private hashalgoFieldSpecified As Boolean
        
        ''' <summary>
        ''' Stored independently of hashalgo; this class does not check that a hash value and
        ''' algorithm are supplied together or that they match.
        ''' </summary>
        Private hashvalueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")>  _
        Public Property uri() As String
            Get
                Return Me.uriField
            End Get
            Set
                Me.uriField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property musthave() As Boolean
            Get
                Return Me.musthaveField
            End Get
            Set
                Me.musthaveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property encoding() As String
            Get
                Return Me.encodingField
            End Get
            Set
                Me.encodingField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property size() As UInteger
            Get
                Return Me.sizeField
            End Get
            Set
                Me.sizeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property sizeSpecified() As Boolean
            Get
                Return Me.sizeFieldSpecified
            End Get
            Set
                Me.sizeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property hashalgo() As DeliveryHashAlgorithmType
            Get
                Return Me.hashalgoField
            End Get
            Set
                Me.hashalgoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property hashalgoSpecified() As Boolean
            Get
                Return Me.hashalgoFieldSpecified
            End Get
            Set
                Me.hashalgoFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property hashvalue() As String
            Get
                Return Me.hashvalueField
            End Get
            Set
                Me.hashvalueField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Enum DeliveryHashAlgorithmType
        
        '''<remarks/>
        MD5
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("SHA-1")>  _
        SHA1
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("SHA-256")>  _
        SHA256
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("SHA-384")>  _
        SHA384
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("SHA-512")>  _
        SHA512
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub deliverInvoiceCompletedEventHandler(ByVal sender As Object, ByVal e As deliverInvoiceCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class deliverInvoiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw result slots from the completed asynchronous call; only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in the same assembly can build these arguments when the call
        ''' finishes.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the error, cancellation flag and user state that
            ' RaiseExceptionIfNecessary inspects before any result is handed out.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As DeliveryResponseType
            Get
                ' Throws before results is touched when the call failed or was cancelled: the base
                ' implementation raises TargetInvocationException wrapping the stored error, or
                ' InvalidOperationException on cancellation, so handlers should check Error and
                ' Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' The first slot is cast to DeliveryResponseType; CType throws
                ' InvalidCastException if it holds some other type, and a Nothing slot yields
                ' Nothing.
                Return CType(Me.results(0),DeliveryResponseType)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliveryEmbeddedAttachmentType
        
        ''' <summary>
        ''' Written as the name attribute of the embedded attachment element, next to its base64
        ''' content.
        ''' </summary>
        Private nameField As String
        
        Private valueField() As Byte
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlTextAttribute(DataType:="base64Binary")>  _
        Public Property Value() As Byte()
            Get
                ' XmlText with base64Binary makes these bytes the element's text content, encoded
                ' as base64 characters; for example bytes 1, 2, 3 become the text AQID, and
                ' reading decodes that text back into the array.
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
End Namespace
