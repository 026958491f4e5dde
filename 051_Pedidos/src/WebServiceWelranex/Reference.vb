' Maps the request and response XML of a quotation-by-client call onto plain classes that
' XmlSerializer reads and writes, and declares a service contract for a freight calculation call.
' The request side nests station origin and destination, cargo with its packing list and collect
' and delivery points, and a payment form plus payment information. The response side nests a
' quotation list holding one quotation with collect and delivery acceptance, accounting rates and
' taxes, and charges. Every property only reads or writes its private backing field, so the XML
' shape is set entirely by the serialization attributes. Asynchronous calls hand the response back
' through the completed-event arguments, whose Result rethrows any failure before returning the
' first result, while the second namespace's interface lets a WCF channel call the freight
' operation either blocking or as a Task.
Namespace WebServiceWelranex
    
    ''' <summary>
    ''' Holds the origin and destination codes as free text; nothing here checks their length or
    ''' format, so whatever string is set is written. AnonymousType maps the class to an unnamed
    ''' inline complex type in the service namespace, so its element name comes from the property
    ''' that holds it, not from the class name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQDocumentLocationStationIata
        
        Private originField As String
        
        Private destinationField As String
        
        ''' <summary>
        ''' Unqualified form writes the child element with no namespace, so this property appears as
        ''' a bare origin element inside its parent. Renaming the property renames the element on
        ''' the wire and breaks the exchange.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property origin() As String
            Get
                ' A Nothing value makes XmlSerializer leave the element out entirely rather than
                ' write an empty one.
                Return Me.originField
            End Get
            Set
                Me.originField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property destination() As String
            Get
                Return Me.destinationField
            End Get
            Set
                Me.destinationField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Groups what is shipped (the packing list and commodity) with where it is picked up and where
    ''' it is delivered. Each child is a separate reference that can be left as Nothing, and in that
    ''' case its element is not written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQCargo
        
        ''' <summary>
        ''' An array rather than a list, so callers must build the whole array before assigning it;
        ''' items cannot be appended in place.
        ''' </summary>
        Private packingListField() As DisplayQuotationByClientRQCargoPacking
        
        Private collectField As DisplayQuotationByClientRQCargoCollect
        
        Private deliveryField As DisplayQuotationByClientRQCargoDelivery
        
        Private commodityField As CargoCommodityType
        
        ''' <summary>
        ''' The array is written inside a PackingList wrapper with one Packing element per item. For
        ''' example, two items give a PackingList element holding two Packing elements. When the
        ''' array is Nothing the wrapper is omitted, and an empty array writes an empty wrapper.
        ''' IsNullable false means a Nothing entry is not written as a nil Packing element.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlArrayItemAttribute("Packing", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property PackingList() As DisplayQuotationByClientRQCargoPacking()
            Get
                Return Me.packingListField
            End Get
            Set
                Me.packingListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set only when a pickup point is part of the request; a Nothing value omits the Collect
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Collect() As DisplayQuotationByClientRQCargoCollect
            Get
                Return Me.collectField
            End Get
            Set
                Me.collectField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Delivery() As DisplayQuotationByClientRQCargoDelivery
            Get
                Return Me.deliveryField
            End Get
            Set
                Me.deliveryField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Commodity() As CargoCommodityType
            Get
                Return Me.commodityField
            End Get
            Set
                Me.commodityField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One packing entry pairs the package kind with the number of pieces of that kind, so cargo
    ''' that mixes package kinds needs one entry per kind in PackingList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQCargoPacking
        
        ''' <summary>
        ''' Element order on the wire follows declaration order, so Package is written before
        ''' Pieces.
        ''' </summary>
        Private packageField As CargoPackingType
        
        Private piecesField As DisplayQuotationByClientRQCargoPackingPieces
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Package() As CargoPackingType
            Get
                Return Me.packageField
            End Get
            Set
                Me.packageField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Pieces() As DisplayQuotationByClientRQCargoPackingPieces
            Get
                Return Me.piecesField
            End Get
            Set
                Me.piecesField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' XmlSerializer writes the members of CargoDocumentPiecesType first and then isParcial, so
    ''' moving this field into the base class or reordering members changes the element sequence the
    ''' service receives.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQCargoPackingPieces
        Inherits CargoDocumentPiecesType
        
        ''' <summary>
        ''' A plain Boolean with no Specified companion, so it is always written and defaults to
        ''' False when never set.
        ''' </summary>
        Private isParcialField As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property isParcial() As Boolean
            Get
                Return Me.isParcialField
            End Get
            Set
                Me.isParcialField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pickup point given by a code and a postal code; it has the same shape as the delivery class
    ''' but is a distinct type, so instances of the two cannot be swapped.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQCargoCollect
        
        Private codeField As String
        
        ''' <summary>
        ''' Kept as a String so leading zeros and any formatting in the postal code reach the
        ''' service unchanged.
        ''' </summary>
        Private postalCodeField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property postalCode() As String
            Get
                Return Me.postalCodeField
            End Get
            Set
                Me.postalCodeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Delivery point with the same two text fields as the collect point; each class is serialized
    ''' under its own parent element name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQCargoDelivery
        
        Private codeField As String
        
        Private postalCodeField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property postalCode() As String
            Get
                Return Me.postalCodeField
            End Get
            Set
                Me.postalCodeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs how payment is expressed (currency and amount) with which account pays; both children
    ''' are optional references and are omitted when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQPayment
        
        ''' <summary>
        ''' The property is named in lowercase, so the element on the wire is a lowercase form
        ''' element; changing its case changes the element name.
        ''' </summary>
        Private formField As DisplayQuotationByClientRQPaymentForm
        
        Private informationField As DisplayQuotationByClientRQPaymentInformation
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property form() As DisplayQuotationByClientRQPaymentForm
            Get
                Return Me.formField
            End Get
            Set
                Me.formField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Information() As DisplayQuotationByClientRQPaymentInformation
            Get
                Return Me.informationField
            End Get
            Set
                Me.informationField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Serializes as a single element whose attribute is the currency code and whose text is the
    ''' amount. For example, currencyCode "X" with Value 150 gives a form element with
    ''' currencyCode="X" and text 150.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQPaymentForm
        
        Private currencyCodeField As String
        
        ''' <summary>
        ''' The amount is an Integer, so only whole numbers round-trip; reading text such as 150.5
        ''' makes XmlSerializer throw an InvalidOperationException.
        ''' </summary>
        Private valueField As Integer
        
        ''' <summary>
        ''' Written as an XML attribute rather than a child element; a Nothing value drops the
        ''' attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property currencyCode() As String
            Get
                Return Me.currencyCodeField
            End Get
            Set
                Me.currencyCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlText places the number as the element's own text content, so this class cannot also
        ''' carry child elements.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Integer
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Identifies the payer. accountNumber and costCenterNumber are optional on the wire, while
    ''' typeCode is always sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQPaymentInformation
        
        ''' <summary>
        ''' No Specified flag pairs with this field, so it is always written, as 0 when never set.
        ''' </summary>
        Private typeCodeField As Integer
        
        Private accountNumberField As Long
        
        ''' <summary>
        ''' Backing flag for the Specified pattern: XmlSerializer writes accountNumber only when
        ''' this is True, and sets it True on reading when the element is present.
        ''' </summary>
        Private accountNumberFieldSpecified As Boolean
        
        Private costCenterNumberField As Long
        
        Private costCenterNumberFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property typeCode() As Integer
            Get
                Return Me.typeCodeField
            End Get
            Set
                Me.typeCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Long defaults to 0, so the value alone cannot tell "absent" from "zero"; the companion
        ''' Specified property settles that. For example, setting accountNumber to 12345 without
        ''' setting accountNumberSpecified to True still omits the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property accountNumber() As Long
            Get
                Return Me.accountNumberField
            End Get
            Set
                Me.accountNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML; XmlSerializer finds it by the name
        ''' pattern property plus Specified, so renaming either property breaks the link.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accountNumberSpecified() As Boolean
            Get
                Return Me.accountNumberFieldSpecified
            End Get
            Set
                Me.accountNumberFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same rule as accountNumber: only written when costCenterNumberSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property costCenterNumber() As Long
            Get
                Return Me.costCenterNumberField
            End Get
            Set
                Me.costCenterNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set this to True together with costCenterNumber, or the value is silently left out of
        ''' the request.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property costCenterNumberSpecified() As Boolean
            Get
                Return Me.costCenterNumberFieldSpecified
            End Get
            Set
                Me.costCenterNumberFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Response root that carries the quotation result together with a service status; either child
    ''' is Nothing when its element is absent from the reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRS
        
        Private quotationListField As DisplayQuotationByClientRSQuotationList
        
        ''' <summary>
        ''' Callers are expected to read this before trusting QuotationList, since a reply can hold
        ''' a status without any quotation.
        ''' </summary>
        Private serviceStatusField As ServiceStatusType
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property QuotationList() As DisplayQuotationByClientRSQuotationList
            Get
                Return Me.quotationListField
            End Get
            Set
                Me.quotationListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property ServiceStatus() As ServiceStatusType
            Get
                Return Me.serviceStatusField
            End Get
            Set
                Me.serviceStatusField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a single Quotation rather than an array, so this class exposes at most one quotation
    ''' per response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRSQuotationList
        
        Private quotationField As DisplayQuotationByClientRSQuotationListQuotation
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Quotation() As DisplayQuotationByClientRSQuotationListQuotation
            Get
                Return Me.quotationField
            End Get
            Set
                Me.quotationField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One quotation: the commercial product code, whether collect and delivery are accepted for
    ''' the given postal codes, the accounting figures and the itemized charges.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRSQuotationListQuotation
        
        ''' <summary>
        ''' Read as an Integer, so a missing element leaves 0 and non-numeric text fails
        ''' deserialization.
        ''' </summary>
        Private comercialProductField As Integer
        
        Private collectDeliveryField As DisplayQuotationByClientRSQuotationListQuotationCollectDelivery
        
        Private accountingInfoField As DisplayQuotationByClientRSQuotationListQuotationAccountingInfo
        
        Private chargesField As DisplayQuotationByClientRSQuotationListQuotationCharges
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property comercialProduct() As Integer
            Get
                Return Me.comercialProductField
            End Get
            Set
                Me.comercialProductField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property CollectDelivery() As DisplayQuotationByClientRSQuotationListQuotationCollectDelivery
            Get
                Return Me.collectDeliveryField
            End Get
            Set
                Me.collectDeliveryField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property AccountingInfo() As DisplayQuotationByClientRSQuotationListQuotationAccountingInfo
            Get
                Return Me.accountingInfoField
            End Get
            Set
                Me.accountingInfoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Charges() As DisplayQuotationByClientRSQuotationListQuotationCharges
            Get
                Return Me.chargesField
            End Get
            Set
                Me.chargesField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps the service's verdict on the pickup side and the delivery side of the quotation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRSQuotationListQuotationCollectDelivery
        
        Private collectField As DisplayQuotationByClientRSQuotationListQuotationCollectDeliveryCollect
        
        Private deliveryField As DisplayQuotationByClientRSQuotationListQuotationCollectDeliveryDelivery
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Collect() As DisplayQuotationByClientRSQuotationListQuotationCollectDeliveryCollect
            Get
                Return Me.collectField
            End Get
            Set
                Me.collectField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Delivery() As DisplayQuotationByClientRSQuotationListQuotationCollectDeliveryDelivery
            Get
                Return Me.deliveryField
            End Get
            Set
                Me.deliveryField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pickup verdict for a postal code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRSQuotationListQuotationCollectDeliveryCollect
        
        ''' <summary>
        ''' The acceptance flag arrives as text rather than a Boolean, so callers compare its
        ''' content themselves; no conversion happens here.
        ''' </summary>
        Private isAceptedField As String
        
        Private postalCodeField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property isAcepted() As String
            Get
                Return Me.isAceptedField
            End Get
            Set
                Me.isAceptedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property postalCode() As String
            Get
                Return Me.postalCodeField
            End Get
            Set
                Me.postalCodeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Delivery verdict: acceptance as text, whether the delivery is external, the postal code and
    ''' a delivery time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRSQuotationListQuotationCollectDeliveryDelivery
        
        Private isAceptedField As String
        
        ''' <summary>
        ''' Parsed as xs:boolean, so the reply may use true, false, 1 or 0.
        ''' </summary>
        Private isExternalField As Boolean
        
        Private postalCodeField As String
        
        Private timeDeliveryField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property isAcepted() As String
            Get
                Return Me.isAceptedField
            End Get
            Set
                Me.isAceptedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property isExternal() As Boolean
            Get
                Return Me.isExternalField
            End Get
            Set
                Me.isExternalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property postalCode() As String
            Get
                Return Me.postalCodeField
            End Get
            Set
                Me.postalCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType integer marks the element as xs:integer, which has no size limit, so the number
        ''' is kept as a String and callers must parse it themselves.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="integer")>  _
        Public Property timeDelivery() As String
            Get
                Return Me.timeDeliveryField
            End Get
            Set
                Me.timeDeliveryField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Accounting part of the quotation: a payment type as text plus separate rate and tax blocks.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRSQuotationListQuotationAccountingInfo
        
        Private paymentTypeField As String
        
        Private ratesField As DisplayQuotationByClientRSQuotationListQuotationAccountingInfoRates
        
        Private taxesField As DisplayQuotationByClientRSQuotationListQuotationAccountingInfoTaxes
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property paymentType() As String
            Get
                Return Me.paymentTypeField
            End Get
            Set
                Me.paymentTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Rates() As DisplayQuotationByClientRSQuotationListQuotationAccountingInfoRates
            Get
                Return Me.ratesField
            End Get
            Set
                Me.ratesField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Taxes() As DisplayQuotationByClientRSQuotationListQuotationAccountingInfoTaxes
            Get
                Return Me.taxesField
            End Get
            Set
                Me.taxesField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Freight rate figures held as Double; this class only carries the three numbers and does not
    ''' enforce any relation between value and totalFreight.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRSQuotationListQuotationAccountingInfoRates
        
        Private valueField As Double
        
        ''' <summary>
        ''' Held as free text; it is not validated against any list here.
        ''' </summary>
        Private typeField As String
        
        Private totalFreightField As Double
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property totalFreight() As Double
            Get
                Return Me.totalFreightField
            End Get
            Set
                Me.totalFreightField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Tax figures held as Double: an amount, a percent and a total; no arithmetic between them is
    ''' done in this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRSQuotationListQuotationAccountingInfoTaxes
        
        Private valueField As Double
        
        Private percentField As Double
        
        Private totalTaxField As Double
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property percent() As Double
            Get
                Return Me.percentField
            End Get
            Set
                Me.percentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property totalTax() As Double
            Get
                Return Me.totalTaxField
            End Get
            Set
                Me.totalTaxField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Collect and Delivery charges are single QuotChargeType elements, while the remaining charges
    ''' come as a wrapped list of any length.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRSQuotationListQuotationCharges
        
        Private collectField As QuotChargeType
        
        Private deliveryField As QuotChargeType
        
        ''' <summary>
        ''' Nothing when the reply has no OtherChargesList element, so callers must check for
        ''' Nothing before looping.
        ''' </summary>
        Private otherChargesListField() As QuotChargeType
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Collect() As QuotChargeType
            Get
                Return Me.collectField
            End Get
            Set
                Me.collectField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Delivery() As QuotChargeType
            Get
                Return Me.deliveryField
            End Get
            Set
                Me.deliveryField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read from an OtherChargesList wrapper holding one OtherCharges element per item; an
        ''' empty wrapper yields an empty array, and a missing wrapper leaves the property Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlArrayItemAttribute("OtherCharges", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property OtherChargesList() As QuotChargeType()
            Get
                Return Me.otherChargesListField
            End Get
            Set
                Me.otherChargesListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the outcome of the asynchronous quotation call to its Completed event handler; the
    ''' base class holds the error, the cancel flag and the caller's user state.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class displayQuotationByClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the operation's return values in order; only the first slot is read, by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can create the arguments; the base constructor
        ''' stores exception, cancelled and userState for RaiseExceptionIfNecessary to check.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As DisplayQuotationByClientRS
            Get
                ' Throws before any result is touched: an InvalidOperationException if the call
                ' was cancelled, or a TargetInvocationException wrapping the stored error if it
                ' failed. Handlers should check Error and Cancelled, or catch, before reading
                ' Result.
                Me.RaiseExceptionIfNecessary()
                ' Casts the first result slot; a Nothing slot returns Nothing, while an object of
                ' another type throws InvalidCastException.
                Return CType(Me.results(0), DisplayQuotationByClientRS)
            End Get
        End Property
    End Class
    
End Namespace

Namespace TNT_WebService
    
    ''' <summary>
    ''' WCF service contract; ConfigurationName is the name an endpoint's contract setting in the
    ''' configuration must match, and Namespace sets the XML namespace of the messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://service.calculoFrete.mercurio.com", ConfigurationName:="TNT_WebService.CalculoFreteService")>  _
    Public Interface CalculoFreteService
        
        ''' <summary>
        ''' Blocking call; XmlSerializerFormat makes WCF use XmlSerializer instead of
        ''' DataContractSerializer for this operation's body, and SupportFaults makes it use
        ''' XmlSerializer for fault details too. The request body element is named in0, and
        ''' MessageParameter names the returned element out.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://service.calculoFrete.mercurio.com/CalculoFreteService/calculaFreteRequest", ReplyAction:="http://service.calculoFrete.mercurio.com/CalculoFreteService/calculaFreteResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function calculaFrete(ByVal in0 As cotacaoWebService) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> calculoFreteWebServiceRetorno
        
        ''' <summary>
        ''' Uses the same Action and ReplyAction as calculaFrete, so WCF treats both methods as one
        ''' operation on the wire and the caller can choose either the blocking form or the Task
        ''' form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://service.calculoFrete.mercurio.com/CalculoFreteService/calculaFreteRequest", ReplyAction:="http://service.calculoFrete.mercurio.com/CalculoFreteService/calculaFreteResponse")>  _
        Function calculaFreteAsync(ByVal in0 As cotacaoWebService) As <System.ServiceModel.MessageParameterAttribute(Name:="out")> System.Threading.Tasks.Task(Of calculoFreteWebServiceRetorno)
    End Interface
    
End Namespace
