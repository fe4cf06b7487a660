Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace at.gv.erb.test
    
    ''' <summary>
    ''' SOAP client for the deliverInvoice operation of the binding namespace shown. The endpoint
    ''' comes from the application setting read in New, and Url can be changed on an instance before
    ''' a call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WSInvoiceDeliveryBinding", [Namespace]:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class WSInvoiceDeliveryService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate handed to InvokeAsync. It stays Nothing until the first
        ''' deliverInvoiceAsync call creates it, and every later asynchronous call on the same
        ''' instance then reuses it.
        ''' </summary>
        Private deliverInvoiceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has set UseDefaultCredentials; the Url setter then leaves the
        ''' credentials alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' For a localhost endpoint on port 1024 or above, default credentials are switched on
        ''' without counting as set explicitly. A later change to a remote Url can therefore turn
        ''' them off again.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The endpoint setting is read once per instance and passes through the shadowed Url
            ' setter below. A relative or malformed value makes New Uri throw inside
            ' IsLocalFileSystemWebService, so construction itself fails.
            Me.Url = My.MySettings.Default.eRechnung_at_gv_erb_test_WSInvoiceDeliveryService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigning through the shadowed property also sets
                ' useDefaultCredentialsSetExplicitly to True. The next line must reset it to
                ' False, or a later move to a remote Url could no longer clear the credentials.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' With the flag True from the start, the Url setter never clears credentials on
                ' this instance. That holds even if Url is later pointed at localhost and then
                ' back to a remote host.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base property. When moving from a local endpoint to a non-local one, default
        ''' credentials that were switched on automatically are cleared, so they are not sent to the
        ''' new host. A value the caller set explicitly is kept.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly, so the explicit flag stays False.
                    ' Default credentials are not switched back on if Url later returns to
                    ' localhost.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, even False, counts as explicit and stops the Url setter from changing
        ''' the credentials.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base value is written first; then the flag is raised, so the Url setter
                ' stops touching credentials from now on.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by OndeliverInvoiceOperationCompleted when an asynchronous deliverInvoice call
        ''' ends. The sender is this client instance. With no handler attached, the outcome of an
        ''' async call is dropped.
        ''' </summary>
        Public Event deliverInvoiceCompleted As deliverInvoiceCompletedEventHandler
        
        ''' <summary>
        ''' Bare literal style: the DeliveryType object becomes the body element itself with no
        ''' wrapper, and the reply is the single deliverInvoiceInvoiceOutput element. A SOAP fault
        ''' surfaces as an exception from Invoke. An error reported in the body arrives instead as a
        ''' DeliveryErrorType in the response Item.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("deliverInvoice", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function deliverInvoice(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")> ByVal deliverInvoiceInvoiceInput As DeliveryType) As <System.Xml.Serialization.XmlElementAttribute("deliverInvoiceInvoiceOutput", [Namespace]:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")> DeliveryResponseType
            ' Invoke serializes the single argument as the message body and posts it synchronously
            ' to the current Url. It blocks until the reply arrives and returns the deserialized
            ' return values, with the response element at index 0.
            Dim results() As Object = Me.Invoke("deliverInvoice", New Object() {deliverInvoiceInvoiceInput})
            ' The caller still has to test Item on the returned object: a DeliverySuccessType
            ' means accepted, a DeliveryErrorType means rejected in the body.
            Return CType(results(0),DeliveryResponseType)
        End Function
        
        Public Overloads Sub deliverInvoiceAsync(ByVal deliverInvoiceInvoiceInput As DeliveryType)
            ' Starting without a userState means the completed event reports Nothing as UserState.
            Me.deliverInvoiceAsync(deliverInvoiceInvoiceInput, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion delegate is created on the first call and reused by later ones. userState
        ''' identifies the call for CancelAsync and comes back in the completed event.
        ''' </summary>
        Public Overloads Sub deliverInvoiceAsync(ByVal deliverInvoiceInvoiceInput As DeliveryType, ByVal userState As Object)
            ' Lazy creation means the delegate is built only if asynchronous calls are actually
            ' used; after that the same delegate instance is passed each time.
            If (Me.deliverInvoiceOperationCompleted Is Nothing) Then
                Me.deliverInvoiceOperationCompleted = AddressOf Me.OndeliverInvoiceOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class later calls the delegate with an
            ' InvokeCompletedEventArgs when the call ends, whether by reply, fault or
            ' cancellation.
            Me.InvokeAsync("deliverInvoice", New Object() {deliverInvoiceInvoiceInput}, Me.deliverInvoiceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raised only when a handler is attached. Results, Error and Cancelled are passed on
        ''' exactly as received.
        ''' </summary>
        Private Sub OndeliverInvoiceOperationCompleted(ByVal arg As Object)
            ' deliverInvoiceCompletedEvent is the delegate field Visual Basic declares implicitly
            ' for the event; Nothing means no handler is attached.
            If (Not (Me.deliverInvoiceCompletedEvent) Is Nothing) Then
                ' The callback receives the argument as Object, so it is cast back to the base
                ' class's completion arguments before its parts are read.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A new event-argument object is built per completion. Error is passed on without
                ' being thrown, so handlers should check Error and Cancelled before using the
                ' results.
                RaiseEvent deliverInvoiceCompleted(Me, New deliverInvoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels only the pending call that was started with the same userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Pass the same object that was given to deliverInvoiceAsync. For the one-argument
            ' overload, that object is Nothing.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only for host localhost, in any letter case, on port 1024 or above. Port 8080
        ''' counts; port 80 does not, and neither does 127.0.0.1. Nothing or an empty string gives
        ''' False, while a relative or malformed Url makes New Uri throw.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The whole string must form an absolute Uri; otherwise the constructor throws and
            ' neither True nor False is returned.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uri.Port falls back to the scheme default when no port is written. For example, an
            ' http address on localhost with no port gives 80, and an https one gives 443. Both
            ' are below 1024, so both give False, while localhost with port 1024 or 8080 gives
            ' True. The host comparison ignores case only, so "LOCALHOST" matches and
            ' "localhost.example" does not.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Request body for deliverInvoice: one invoice, any number of embedded and external
    ''' attachments, and delivery settings. With the bare parameter style, this object's elements
    ''' sit directly in the SOAP body.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliveryType
        
        ''' <summary>
        ''' A Nothing reference here writes no Invoice element at all, rather than an empty one.
        ''' </summary>
        Private invoiceField As DeliveryInvoiceType
        
        ''' <summary>
        ''' A Nothing or empty array writes no EmbeddedAttachment elements. On reading, the array is
        ''' built from the elements found and stays Nothing when there are none.
        ''' </summary>
        Private embeddedAttachmentField() As DeliveryEmbeddedAttachmentType
        
        Private externalAttachmentField() As DeliveryExternalAttachmentType
        
        Private settingsField As DeliverySettingsType
        
        Public Property Invoice() As DeliveryInvoiceType
            Get
                Return Me.invoiceField
            End Get
            Set
                Me.invoiceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each array entry becomes its own EmbeddedAttachment element, in array order, with no
        ''' enclosing wrapper element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("EmbeddedAttachment")>  _
        Public Property EmbeddedAttachment() As DeliveryEmbeddedAttachmentType()
            Get
                Return Me.embeddedAttachmentField
            End Get
            Set
                Me.embeddedAttachmentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same repeated-element layout as EmbeddedAttachment: one ExternalAttachment element per
        ''' entry and none when the array is Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("ExternalAttachment")>  _
        Public Property ExternalAttachment() As DeliveryExternalAttachmentType()
            Get
                Return Me.externalAttachmentField
            End Get
            Set
                Me.externalAttachmentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Settings is written as a single child element after the attachments, following the order
        ''' the properties are declared in.
        ''' </summary>
        Public Property Settings() As DeliverySettingsType
            Get
                Return Me.settingsField
            End Get
            Set
                Me.settingsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The invoice document itself, carried as base64 text inside the element, plus an attribute
    ''' naming its character encoding.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliveryInvoiceType
        
        Private encodingField As String
        
        Private valueField() As Byte
        
        Public Sub New()
            MyBase.New
            ' The constructor default matches the DefaultValue below. Because XmlSerializer omits
            ' an attribute equal to its DefaultValue, "UTF-8" is never written, and the receiver
            ' sees no attribute. The comparison is exact, so "utf-8" would be written.
            Me.encodingField = "UTF-8"
        End Sub
        
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute("UTF-8")>  _
        Public Property encoding() As String
            Get
                Return Me.encodingField
            End Get
            Set
                Me.encodingField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The byte array is written as base64 text directly in the element, not in a child
        ''' element. On reading, the text is decoded back into bytes.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute(DataType:="base64Binary")>  _
        Public Property Value() As Byte()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One entry of an error reply. Its three strings are separate child elements, and each is left
    ''' out when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliveryErrorDetailType
        
        Private errorCodeField As String
        
        Private fieldField As String
        
        Private messageField As String
        
        Public Property ErrorCode() As String
            Get
                Return Me.errorCodeField
            End Get
            Set
                Me.errorCodeField = value
            End Set
        End Property
        
        Public Property Field() As String
            Get
                Return Me.fieldField
            End Get
            Set
                Me.fieldField = value
            End Set
        End Property
        
        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Body of the Error branch of a response. It holds a list of error details and free-form
    ''' name/value extensions, both as repeated elements with no wrapper.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliveryErrorType
        
        ''' <summary>
        ''' On reading, this stays Nothing when the reply has no ErrorDetail element, so callers
        ''' must check it before looping.
        ''' </summary>
        Private errorDetailField() As DeliveryErrorDetailType
        
        Private extensionField() As DeliveryPropertyType
        
        <System.Xml.Serialization.XmlElementAttribute("ErrorDetail")>  _
        Public Property ErrorDetail() As DeliveryErrorDetailType()
            Get
                Return Me.errorDetailField
            End Get
            Set
                Me.errorDetailField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Extension")>  _
        Public Property Extension() As DeliveryPropertyType()
            Get
                Return Me.extensionField
            End Get
            Set
                Me.extensionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Name/value pair written as an element whose name attribute holds the key and whose text
    ''' holds the value. It is used for Extension lists in both error and success replies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliveryPropertyType
        
        Private nameField As String
        
        Private valueField As String
        
        ''' <summary>
        ''' A Nothing name writes no name attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The value is the element's text content, so an empty string and Nothing are hard to tell
        ''' apart after a round trip.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Printable copy of the invoice returned on success. Its content is base64 text, and
    ''' attributes describe its media type, size, hash and creation time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliveryPrintableInvoiceType
        
        Private mimetypeField As String
        
        ''' <summary>
        ''' originalsize has no Specified flag, so it is always written, zero included.
        ''' </summary>
        Private originalsizeField As UInteger
        
        ''' <summary>
        ''' No Specified flag exists for hashalgo, so the attribute is always written with whatever
        ''' value the field holds, including the enum's default.
        ''' </summary>
        Private hashalgoField As DeliveryHashAlgorithmType
        
        ''' <summary>
        ''' hashvalue is a plain string attribute. It is written as given and omitted when Nothing.
        ''' </summary>
        Private hashvalueField As String
        
        ''' <summary>
        ''' Only meaningful when creationFieldSpecified is True; otherwise the attribute is omitted
        ''' on writing and this field keeps Date's default after reading.
        ''' </summary>
        Private creationField As Date
        
        Private creationFieldSpecified As Boolean
        
        Private valueField() As Byte
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property mimetype() As String
            Get
                Return Me.mimetypeField
            End Get
            Set
                Me.mimetypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property originalsize() As UInteger
            Get
                Return Me.originalsizeField
            End Get
            Set
                Me.originalsizeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property hashalgo() As DeliveryHashAlgorithmType
            Get
                Return Me.hashalgoField
            End Get
            Set
                Me.hashalgoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property hashvalue() As String
            Get
                Return Me.hashvalueField
            End Get
            Set
                Me.hashvalueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property creation() As Date
            Get
                Return Me.creationField
            End Get
            Set
                Me.creationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' creation is written only when creationSpecified is True, so a Date left at its default
        ''' is not sent. This flag is not itself serialized; on reading, it is True only if the
        ''' reply contained the attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property creationSpecified() As Boolean
            Get
                Return Me.creationFieldSpecified
            End Get
            Set
                Me.creationFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Base64 text content of the element, decoded into bytes on reading, the same as
        ''' DeliveryInvoiceType.Value.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute(DataType:="base64Binary")>  _
        Public Property Value() As Byte()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Body of the Success branch of a response. It holds identifiers for the delivered document,
    ''' the supplier and the order, optional e-mail addresses, an optional printable copy and
    ''' extensions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliverySuccessType
        
        Private documentIDField As String
        
        Private supplierIDField As String
        
        ''' <summary>
        ''' SupplierEmail repeats once per address with no wrapper element. It stays Nothing when
        ''' the reply lists none.
        ''' </summary>
        Private supplierEmailField() As String
        
        Private supplierInvoiceNumberField As String
        
        Private orderIDField As String
        
        ''' <summary>
        ''' Nothing when the reply has no PrintableInvoice element, so check it before reading the
        ''' content or the hash.
        ''' </summary>
        Private printableInvoiceField As DeliveryPrintableInvoiceType
        
        Private extensionField() As DeliveryPropertyType
        
        Public Property DocumentID() As String
            Get
                Return Me.documentIDField
            End Get
            Set
                Me.documentIDField = value
            End Set
        End Property
        
        Public Property SupplierID() As String
            Get
                Return Me.supplierIDField
            End Get
            Set
                Me.supplierIDField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("SupplierEmail")>  _
        Public Property SupplierEmail() As String()
            Get
                Return Me.supplierEmailField
            End Get
            Set
                Me.supplierEmailField = value
            End Set
        End Property
        
        Public Property SupplierInvoiceNumber() As String
            Get
                Return Me.supplierInvoiceNumberField
            End Get
            Set
                Me.supplierInvoiceNumberField = value
            End Set
        End Property
        
        Public Property OrderID() As String
            Get
                Return Me.orderIDField
            End Get
            Set
                Me.orderIDField = value
            End Set
        End Property
        
        Public Property PrintableInvoice() As DeliveryPrintableInvoiceType
            Get
                Return Me.printableInvoiceField
            End Get
            Set
                Me.printableInvoiceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Extension")>  _
        Public Property Extension() As DeliveryPropertyType()
            Get
                Return Me.extensionField
            End Get
            Set
                Me.extensionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply to deliverInvoice. It wraps exactly one outcome chosen by element name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/")>  _
    Public Class DeliveryResponseType
        
        Private itemField As Object
        
        ''' <summary>
        ''' The element name selects the type: an Error element yields a DeliveryErrorType, and a
        ''' Success element a DeliverySuccessType. When writing, the runtime type of Item picks the
        ''' element name, and an object of any other type makes serialization throw. Readers test
        ''' the outcome with TypeOf.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Error", GetType(DeliveryErrorType)),  _
         System.Xml.Serialization.XmlElementAttribute("Success", GetType(DeliverySuccessType))>  _
        Public Property Item() As Object
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
    End Class
    
End Namespace
