' Holds plain data classes that the .NET XmlSerializer maps to and from the XML of a quotation web
' service: accounting details of a quotation charge, cargo commodities, pieces and packing with
' weight, volume and three-axis dimensions, legal and natural persons, and the parts of a client
' quotation request. Each class only keeps values in private fields behind public properties, and
' no member validates, converts or computes anything. Objects nest by reference, for example a
' pieces object holding weight, volume and Dimensions objects, and a Dimensions object holding
' height, length and width. So a caller builds the tree bottom-up and hands the root to the
' serializer, which emits child elements in the order the properties are declared. Optional
' numeric elements are paired with a Boolean ...Specified flag that decides whether the number is
' written at all, and Option Strict Off lets this file use implicit narrowing conversions and late
' binding.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebServiceWelranex
    
    ''' <summary>
    ''' Accounting details for one quotation charge: a currency-tagged amount, two free-text
    ''' calculation descriptors and optional lower and upper bounds. AnonymousType means the schema
    ''' defines this type inline inside its parent element rather than as a named type. Serializable
    ''' also allows runtime serialization of the private fields. DebuggerStepThrough makes the
    ''' debugger step over these trivial accessors, and DesignerCategory("code") opens the file in
    ''' code view instead of a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0")>  _
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class QuotChargeTypeAccountingInfo
        
        ''' <summary>
        ''' Nothing until a caller assigns an amount object; while it is Nothing the serializer
        ''' leaves the amount element out instead of writing an empty one.
        ''' </summary>
        Private amountField As QuotChargeTypeAccountingInfoAmount
        
        ''' <summary>
        ''' Free text with no allowed set of values enforced here; Nothing omits the element, while
        ''' an empty string is written as an empty calcType element.
        ''' </summary>
        Private calcTypeField As String
        
        Private calcBaseField As String
        
        ''' <summary>
        ''' A Double defaults to 0, which is also a plausible bound, so whether a minimum was given
        ''' cannot be read from this number; the flag below carries that.
        ''' </summary>
        Private minValueField As Double
        
        ''' <summary>
        ''' Backing store for minValueSpecified; False by default, so a fresh object sends no
        ''' minValue.
        ''' </summary>
        Private minValueFieldSpecified As Boolean
        
        Private maxValueField As Double
        
        Private maxValueFieldSpecified As Boolean
        
        ''' <summary>
        ''' Unqualified form writes this child element without a namespace, so the wire name is
        ''' plain "amount", taken from the property name; renaming the property changes the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property amount() As QuotChargeTypeAccountingInfoAmount
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Held as a String, so the serializer copies whatever text is set; a caller that needs a
        ''' fixed vocabulary must check it before serializing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property calcType() As String
            Get
                Return Me.calcTypeField
            End Get
            Set
                Me.calcTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property calcBase() As String
            Get
                Return Me.calcBaseField
            End Get
            Set
                Me.calcBaseField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting only this property is not enough to send it. With minValueSpecified still False
        ''' the serializer skips the element, so assigning 5.0 alone sends nothing. Nothing here
        ''' compares it with maxValue, so a minimum of 10 and a maximum of 5 serialize as given.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property minValue() As Double
            Get
                Return Me.minValueField
            End Get
            Set
                Me.minValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer pairs it with minValue by
        ''' the Name plus "Specified" naming convention, writing minValue only when this is True.
        ''' When reading, it sets the flag True if a minValue element was present, which
        ''' distinguishes an absent bound from a real 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property minValueSpecified() As Boolean
            Get
                Return Me.minValueFieldSpecified
            End Get
            Set
                Me.minValueFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same rule as minValue: the number is written only when maxValueSpecified is True, and a
        ''' parsed message with no maxValue element leaves it at 0 with the flag False.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property maxValue() As Double
            Get
                Return Me.maxValueField
            End Get
            Set
                Me.maxValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Works like minValueSpecified, but for maxValue; callers that read a bound should check
        ''' this flag before trusting a 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property maxValueSpecified() As Boolean
            Get
                Return Me.maxValueFieldSpecified
            End Get
            Set
                Me.maxValueFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries a number together with its currency code on a single element: isoCurrencyCode
    ''' becomes an XML attribute and Value becomes the element's text. For example, an amount of
    ''' 12.5 with code "EUR" appears as an amount element with attribute isoCurrencyCode="EUR" and
    ''' text 12.5.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class QuotChargeTypeAccountingInfoAmount
        
        ''' <summary>
        ''' Nothing omits the attribute entirely rather than writing it empty; no code format is
        ''' checked here.
        ''' </summary>
        Private isoCurrencyCodeField As String
        
        ''' <summary>
        ''' Defaults to 0. Because element text has no Specified companion, an amount object that is
        ''' present always writes its number, so an unset value goes out as 0.
        ''' </summary>
        Private valueField As Double
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property isoCurrencyCode() As String
            Get
                Return Me.isoCurrencyCodeField
            End Get
            Set
                Me.isoCurrencyCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlText makes this the element's character content rather than a child element. Doubles
        ''' go through XmlConvert in invariant culture, so 1234.5 is written as "1234.5" whatever
        ''' the machine's decimal separator.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A named (non-anonymous) schema type identifying a commodity and its group, each by a code
    ''' and a name. All four members are reference types, so any left as Nothing are simply absent
    ''' from the XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoCommodityType
        
        Private codeField As String
        
        Private nameField As String
        
        Private groupCodeField As String
        
        Private groupNameField As String
        
        ''' <summary>
        ''' The schema declares xs:integer, but the property is a String, so the digits travel as
        ''' text with no .NET numeric range limit. This class does no digit check of its own, so any
        ''' string assigned here is handed to the serializer unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="integer")>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same String-for-xs:integer arrangement as code; a caller that has the group code as a
        ''' number must format it to text before assigning.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="integer")>  _
        Public Property groupCode() As String
            Get
                Return Me.groupCodeField
            End Get
            Set
                Me.groupCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property groupName() As String
            Get
                Return Me.groupNameField
            End Get
            Set
                Me.groupNameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A cargo pieces entry: a count plus weight, volume and dimension objects, each of which
    ''' carries its own unit code. None of these values is cross-checked against the others, for
    ''' example weight against quantity.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoDocumentPiecesType
        
        ''' <summary>
        ''' A Long has no Specified companion, so the quatity element is always written, as 0 when
        ''' the caller never set it.
        ''' </summary>
        Private quatityField As Long
        
        Private weightField As CargoDocumentPiecesTypeWeight
        
        Private volumeField As CargoDocumentPiecesTypeVolume
        
        Private dimensionsField As CargoDocumentPiecesTypeDimensions
        
        ''' <summary>
        ''' The property name, spelled quatity, is the element name on the wire; correcting the
        ''' spelling here would change the XML element and stop it matching the schema.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property quatity() As Long
            Get
                Return Me.quatityField
            End Get
            Set
                Me.quatityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property weight() As CargoDocumentPiecesTypeWeight
            Get
                Return Me.weightField
            End Get
            Set
                Me.weightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property volume() As CargoDocumentPiecesTypeVolume
            Get
                Return Me.volumeField
            End Get
            Set
                Me.volumeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The capital D makes the element name "Dimensions", while its siblings are lowercase; XML
        ''' names are case-sensitive, so this spelling must stay as it is.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Dimensions() As CargoDocumentPiecesTypeDimensions
            Get
                Return Me.dimensionsField
            End Get
            Set
                Me.dimensionsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A weight value with its unit code on one element: the unit goes out as an attribute and the
    ''' number as text. For example, 250 with code "kg" is written as a weight element with
    ''' unitWeightCode="kg" and text 250.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoDocumentPiecesTypeWeight
        
        Private unitWeightCodeField As String
        
        Private valueField As Double
        
        ''' <summary>
        ''' Nothing omits the unit attribute, leaving a bare number whose unit the receiver cannot
        ''' tell.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property unitWeightCode() As String
            Get
                Return Me.unitWeightCodeField
            End Get
            Set
                Me.unitWeightCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Always written once the weight object exists, 0 if unset; written in invariant culture
        ''' like the other Double text values.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same attribute-plus-text shape as the weight class, but the attribute is named
    ''' unitVolumenCode, spelled exactly like that on the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoDocumentPiecesTypeVolume
        
        Private unitVolumenCodeField As String
        
        Private valueField As Double
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property unitVolumenCode() As String
            Get
                Return Me.unitVolumenCodeField
            End Get
            Set
                Me.unitVolumenCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The number carried as element text; a volume of 0.75 is written as "0.75" with its unit
        ''' in the attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Groups the three axis measurements of the pieces, written in the order height, length,
    ''' width. Each axis is a separate class with its own unit attribute, so nothing forces a single
    ''' unit. For example, height 1.2 with one unit code and length 120 with another serialize
    ''' exactly as given.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoDocumentPiecesTypeDimensions
        
        ''' <summary>
        ''' Any axis left as Nothing is omitted on its own, so a message can carry, say, only height
        ''' and width.
        ''' </summary>
        Private heightField As CargoDocumentPiecesTypeDimensionsHeight
        
        Private lengthField As CargoDocumentPiecesTypeDimensionsLength
        
        Private widthField As CargoDocumentPiecesTypeDimensionsWidth
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property height() As CargoDocumentPiecesTypeDimensionsHeight
            Get
                Return Me.heightField
            End Get
            Set
                Me.heightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property length() As CargoDocumentPiecesTypeDimensionsLength
            Get
                Return Me.lengthField
            End Get
            Set
                Me.lengthField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property width() As CargoDocumentPiecesTypeDimensionsWidth
            Get
                Return Me.widthField
            End Get
            Set
                Me.widthField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Height of the pieces: the unit code as the attribute unitDimentionCode (spelled as it
    ''' stands) and the number as text, e.g. 1.5 with code "m" written with that unit attribute and
    ''' text 1.5.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoDocumentPiecesTypeDimensionsHeight
        
        Private unitDimentionCodeField As String
        
        Private valueField As Double
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property unitDimentionCode() As String
            Get
                Return Me.unitDimentionCodeField
            End Get
            Set
                Me.unitDimentionCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Always written when the height object exists, so an unset height goes out as 0 rather
        ''' than being left out.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Length axis with the same shape as height; kept as a distinct class because each anonymous
    ''' schema element gets its own type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoDocumentPiecesTypeDimensionsLength
        
        Private unitDimentionCodeField As String
        
        Private valueField As Double
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property unitDimentionCode() As String
            Get
                Return Me.unitDimentionCodeField
            End Get
            Set
                Me.unitDimentionCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The length number as element text; 0 is written if the caller set only the unit code.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Width axis with the same attribute-plus-text shape as height and length.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoDocumentPiecesTypeDimensionsWidth
        
        Private unitDimentionCodeField As String
        
        Private valueField As Double
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property unitDimentionCode() As String
            Get
                Return Me.unitDimentionCodeField
            End Get
            Set
                Me.unitDimentionCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The width number as element text, written in invariant culture.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes packing through an identificator, a condition and packing dimensions. Its
    ''' dimension classes mirror the pieces dimension classes member for member but are distinct
    ''' types, so an object from one tree cannot be assigned into the other; values must be copied
    ''' field by field.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoPackingType
        
        Private identificatorField As CargoPackingTypeIdentificator
        
        Private conditionField As CargoPackingTypeCondition
        
        Private dimensionsField As CargoPackingTypeDimensions
        
        ''' <summary>
        ''' Element names Identificator, Condition and Dimensions keep their capital first letter on
        ''' the wire, so these property names must not be recased.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Identificator() As CargoPackingTypeIdentificator
            Get
                Return Me.identificatorField
            End Get
            Set
                Me.identificatorField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Condition() As CargoPackingTypeCondition
            Get
                Return Me.conditionField
            End Get
            Set
                Me.conditionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Dimensions() As CargoPackingTypeDimensions
            Get
                Return Me.dimensionsField
            End Get
            Set
                Me.dimensionsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Packing identification by a numeric code and a text description.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoPackingTypeIdentificator
        
        ''' <summary>
        ''' A Long with no Specified flag: the code element is always present, as 0 when unset, so
        ''' the receiver cannot tell a missing code from code 0.
        ''' </summary>
        Private codeField As Long
        
        Private descriptionField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code() As Long
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Packing condition by code and description; unlike the identificator's Long code, this code
    ''' is a String under xs:integer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoPackingTypeCondition
        
        Private codeField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' A caller moving a code between the identificator (Long) and this property (String) must
        ''' parse or format it explicitly.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="integer")>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Packing dimensions in the order height, length, width, each axis with its own unit
    ''' attribute, as in the pieces tree.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoPackingTypeDimensions
        
        Private heightField As CargoPackingTypeDimensionsHeight
        
        Private lengthField As CargoPackingTypeDimensionsLength
        
        Private widthField As CargoPackingTypeDimensionsWidth
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property height() As CargoPackingTypeDimensionsHeight
            Get
                Return Me.heightField
            End Get
            Set
                Me.heightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property length() As CargoPackingTypeDimensionsLength
            Get
                Return Me.lengthField
            End Get
            Set
                Me.lengthField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property width() As CargoPackingTypeDimensionsWidth
            Get
                Return Me.widthField
            End Get
            Set
                Me.widthField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Packing height: unit attribute unitDimentionCode and numeric text, e.g. 30 with a unit code
    ''' written as that attribute and text 30.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoPackingTypeDimensionsHeight
        
        Private unitDimentionCodeField As String
        
        Private valueField As Double
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property unitDimentionCode() As String
            Get
                Return Me.unitDimentionCodeField
            End Get
            Set
                Me.unitDimentionCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Always emitted, as 0 if unset, once this height object is attached to its parent.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Packing length, shaped like packing height.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoPackingTypeDimensionsLength
        
        Private unitDimentionCodeField As String
        
        Private valueField As Double
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property unitDimentionCode() As String
            Get
                Return Me.unitDimentionCodeField
            End Get
            Set
                Me.unitDimentionCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Numeric text of the length; a caller that sets no unit code gets the number with no unit
        ''' attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Packing width, shaped like the other two axes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class CargoPackingTypeDimensionsWidth
        
        Private unitDimentionCodeField As String
        
        Private valueField As Double
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property unitDimentionCode() As String
            Get
                Return Me.unitDimentionCodeField
            End Get
            Set
                Me.unitDimentionCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Numeric text of the width in invariant culture.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A named schema type for a legal person: an identification object plus two free-text strings.
    ''' It is also the base class for the client legal person in the quotation request.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class LegalPersonType
        
        Private identificationField As CargoIdentificationType
        
        ''' <summary>
        ''' Plain text that is omitted when Nothing; no length or content check is made here.
        ''' </summary>
        Private fantasyNameField As String
        
        Private economicActivityField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property identification() As CargoIdentificationType
            Get
                Return Me.identificationField
            End Get
            Set
                Me.identificationField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property fantasyName() As String
            Get
                Return Me.fantasyNameField
            End Get
            Set
                Me.fantasyNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property economicActivity() As String
            Get
                Return Me.economicActivityField
            End Get
            Set
                Me.economicActivityField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A named schema type for a natural person: identification, sex, birth date and civil state.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://entities.welranex.com/v3_0")>  _
    Public Class NaturalPersonType
        
        Private identificationField As CargoIdentificationType
        
        ''' <summary>
        ''' Free text with no allowed values enforced, omitted when Nothing.
        ''' </summary>
        Private sexField As String
        
        ''' <summary>
        ''' A String rather than a date type, so whatever text is set goes out verbatim; the caller
        ''' must already have formatted it the way the service expects.
        ''' </summary>
        Private birthDateField As String
        
        Private civilStateField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property identification() As CargoIdentificationType
            Get
                Return Me.identificationField
            End Get
            Set
                Me.identificationField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property sex() As String
            Get
                Return Me.sexField
            End Get
            Set
                Me.sexField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property birthDate() As String
            Get
                Return Me.birthDateField
            End Get
            Set
                Me.birthDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Declared as xs:integer in the schema but held as text, like the other integer-typed
        ''' String codes here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="integer")>  _
        Public Property civilState() As String
            Get
                Return Me.civilStateField
            End Get
            Set
                Me.civilStateField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Extends the legal person with one more element. The serializer writes the inherited
    ''' identification, fantasyName and economicActivity before AditionalInfoBr. This class and the
    ''' request classes below are declared under a different namespace URI from LegalPersonType, but
    ''' their unqualified child elements carry no namespace either way.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQClientLegalPerson
        Inherits LegalPersonType
        
        Private aditionalInfoBrField As DisplayQuotationByClientRQClientLegalPersonAditionalInfoBr
        
        ''' <summary>
        ''' Nothing omits the AditionalInfoBr element, leaving the inherited legal person data
        ''' alone.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property AditionalInfoBr() As DisplayQuotationByClientRQClientLegalPersonAditionalInfoBr
            Get
                Return Me.aditionalInfoBrField
            End Get
            Set
                Me.aditionalInfoBrField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Extra codes for a legal person: one text code, always written when not Nothing, and three
    ''' Long codes that are each optional through a Specified flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQClientLegalPersonAditionalInfoBr
        
        Private ieCodeField As String
        
        ''' <summary>
        ''' Defaults to 0; the number is sent only when cnaeCodeSpecified is True, and setting that
        ''' flag is also the only way to send a real 0.
        ''' </summary>
        Private cnaeCodeField As Long
        
        Private cnaeCodeFieldSpecified As Boolean
        
        Private imCodeField As Long
        
        Private imCodeFieldSpecified As Boolean
        
        Private suframaCodeField As Long
        
        Private suframaCodeFieldSpecified As Boolean
        
        ''' <summary>
        ''' A String, so leading zeros or non-numeric characters pass through unchanged, unlike the
        ''' three Long codes below.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property ieCode() As String
            Get
                Return Me.ieCodeField
            End Get
            Set
                Me.ieCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Writing requires cnaeCodeSpecified = True; on reading, a False flag means the element
        ''' was absent and the 0 here carries no information.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property cnaeCode() As Long
            Get
                Return Me.cnaeCodeField
            End Get
            Set
                Me.cnaeCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property cnaeCodeSpecified() As Boolean
            Get
                Return Me.cnaeCodeFieldSpecified
            End Get
            Set
                Me.cnaeCodeFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pairing as cnaeCode: assign the number and set imCodeSpecified True, or it is
        ''' dropped from the output.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property imCode() As Long
            Get
                Return Me.imCodeField
            End Get
            Set
                Me.imCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML; the serializer matches it to imCode by name.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property imCodeSpecified() As Boolean
            Get
                Return Me.imCodeFieldSpecified
            End Get
            Set
                Me.imCodeFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same pairing as the other Long codes: suframaCodeSpecified must be True for this value
        ''' to appear.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property suframaCode() As Long
            Get
                Return Me.suframaCodeField
            End Get
            Set
                Me.suframaCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' False by default, so a fresh object sends no suframaCode element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property suframaCodeSpecified() As Boolean
            Get
                Return Me.suframaCodeFieldSpecified
            End Get
            Set
                Me.suframaCodeFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Document details of a client quotation request: insurance, location and an optional
    ''' commercial product number.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQDocument
        
        Private insuranceField As DisplayQuotationByClientRQDocumentInsurance
        
        Private locationField As DisplayQuotationByClientRQDocumentLocation
        
        ''' <summary>
        ''' An Integer (32-bit) unlike the Long codes elsewhere, so values above 2147483647 cannot
        ''' be held here.
        ''' </summary>
        Private comercialProductField As Integer
        
        Private comercialProductFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Insurance() As DisplayQuotationByClientRQDocumentInsurance
            Get
                Return Me.insuranceField
            End Get
            Set
                Me.insuranceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Location() As DisplayQuotationByClientRQDocumentLocation
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent only when comercialProductSpecified is True; the name is spelled comercialProduct
        ''' and must stay so to match the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property comercialProduct() As Integer
            Get
                Return Me.comercialProductField
            End Get
            Set
                Me.comercialProductField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore hides the flag from the XML; when reading, True means a comercialProduct
        ''' element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property comercialProductSpecified() As Boolean
            Get
                Return Me.comercialProductFieldSpecified
            End Get
            Set
                Me.comercialProductFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Insurance data of the request: a numeric type and a declared value with its currency.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQDocumentInsurance
        
        ''' <summary>
        ''' An Integer with no Specified flag, so the type element is always written, as 0 if never
        ''' set.
        ''' </summary>
        Private typeField As Integer
        
        Private declaredValueField As DisplayQuotationByClientRQDocumentInsuranceDeclaredValue
        
        ''' <summary>
        ''' The brackets escape the Visual Basic keyword Type; the element name on the wire is still
        ''' plain "type".
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property [type]() As Integer
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing omits declaredValue; when present it always carries its number.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property declaredValue() As DisplayQuotationByClientRQDocumentInsuranceDeclaredValue
            Get
                Return Me.declaredValueField
            End Get
            Set
                Me.declaredValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Declared value as a number with its currency on one element. The attribute here is named
    ''' currencyCode, not isoCurrencyCode as in the charge amount class, so the two classes are not
    ''' interchangeable on the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQDocumentInsuranceDeclaredValue
        
        Private currencyCodeField As String
        
        ''' <summary>
        ''' Defaults to 0 and is always written as element text once the object exists; e.g. 1500.75
        ''' in currency "USD" goes out with that currency attribute and text 1500.75.
        ''' </summary>
        Private valueField As Double
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property currencyCode() As String
            Get
                Return Me.currencyCodeField
            End Get
            Set
                Me.currencyCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Double
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Location of the request document: a country code as element text and a StationIata child
    ''' object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.welranex.com/v3_0")>  _
    Public Class DisplayQuotationByClientRQDocumentLocation
        
        ''' <summary>
        ''' Plain text omitted when Nothing; no code format check is made here.
        ''' </summary>
        Private isoCountryCodeField As String
        
        Private stationIataField As DisplayQuotationByClientRQDocumentLocationStationIata
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property isoCountryCode() As String
            Get
                Return Me.isoCountryCodeField
            End Get
            Set
                Me.isoCountryCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element name StationIata, taken from this property name, keeps its capitals on the
        ''' wire; Nothing leaves the element out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property StationIata() As DisplayQuotationByClientRQDocumentLocationStationIata
            Get
                Return Me.stationIataField
            End Get
            Set
                Me.stationIataField = value
            End Set
        End Property
    End Class
    
End Namespace
