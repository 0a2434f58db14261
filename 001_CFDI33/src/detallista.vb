Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

'''<remarks>Complemento detallista 1.3.1 (http://www.sat.gob.mx/detallista). Child elements are written in declaration order.</remarks>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"),
 XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista"),
 XmlRoot([Namespace]:="http://www.sat.gob.mx/detallista", IsNullable:=False)>
Public Class detallista
    ''' <summary>
    ''' Each property without an attribute becomes a child element named after the property. When a
    ''' reference-typed one such as this is Nothing, the element is left out entirely, so the caller
    ''' must assign every element the schema requires before serializing.
    ''' </summary>
    Public Property requestForPaymentIdentification As detallistaRequestForPaymentIdentification
    ''' <summary>
    ''' With XmlElement on an array there is no wrapper element: each item is written as its own
    ''' specialInstruction sibling, in array order, and a Nothing or empty array writes none. On
    ''' reading, consecutive specialInstruction elements are gathered back into the array.
    ''' </summary>
    <XmlElement("specialInstruction")> Public Property specialInstruction As detallistaSpecialInstruction()
    Public Property orderIdentification As detallistaOrderIdentification
    ''' <summary>
    ''' Unlike the arrays marked XmlElement, XmlArrayItem gives a wrapper: two items are written as
    ''' one AdditionalInformation element holding two referenceIdentification children. A Nothing
    ''' array drops the wrapper, while an empty array still writes an empty AdditionalInformation
    ''' element; Nothing items inside the array are skipped because IsNullable is False.
    ''' </summary>
    <XmlArrayItem("referenceIdentification", IsNullable:=False)> Public Property AdditionalInformation As detallistaReferenceIdentification()
    Public Property DeliveryNote As detallistaDeliveryNote
    Public Property buyer As detallistaBuyer
    Public Property seller As detallistaSeller
    Public Property shipTo As detallistaShipTo
    Public Property InvoiceCreator As detallistaInvoiceCreator
    ''' <summary>
    ''' Each detallistaCustoms item becomes a separate Customs element holding only its gln child.
    ''' The XML name here is capitalized, unlike the lower-case currency and lineItem arrays around
    ''' it.
    ''' </summary>
    <XmlElement("Customs")> Public Property Customs As detallistaCustoms()
    <XmlElement("currency")> Public Property currency As detallistaCurrency()
    Public Property paymentTerms As detallistaPaymentTerms
    Public Property shipmentDetail As detallistaShipmentDetail
    <XmlElement("allowanceCharge")> Public Property allowanceCharge As detallistaAllowanceCharge()
    ''' <summary>
    ''' Line items are written in array order, so the order of this array is the order of the
    ''' lineItem elements in the output.
    ''' </summary>
    <XmlElement("lineItem")> Public Property lineItem As detallistaLineItem()
    Public Property totalAmount As detallistaTotalAmount
    ''' <summary>
    ''' One TotalAllowanceCharge element per item, placed after totalAmount because of the
    ''' declaration order.
    ''' </summary>
    <XmlElement("TotalAllowanceCharge")> Public Property TotalAllowanceCharge As detallistaTotalAllowanceCharge()
    ' Fixed schema values: set here, with no DefaultValue, so they are always written.
    <XmlAttribute()> Public Property type As String = "SimpleInvoiceType"
    ''' <summary>
    ''' On deserialization these initial values are only fallbacks: an incoming document that
    ''' carries its own contentVersion or documentStructureVersion replaces them with whatever
    ''' string it holds.
    ''' </summary>
    <XmlAttribute()> Public Property contentVersion As String = "1.3.1"
    <XmlAttribute()> Public Property documentStructureVersion As String = "AMC8.1"
    ''' <summary>
    ''' Enum attributes with no matching Specified flag and no DefaultValue are written on every
    ''' serialization. An instance whose documentStatus was never set writes ORIGINAL, the member
    ''' with numeric value zero.
    ''' </summary>
    <XmlAttribute()> Public Property documentStatus As detallistaDocumentStatus
End Class

''' <summary>
''' Wraps a single entityType child element. Being an enum with no Specified flag, it is always
''' emitted, and an unset value writes INVOICE as the first member.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaRequestForPaymentIdentification
    Public Property entityType As detallistaRequestForPaymentIdentificationEntityType
End Class

''' <summary>
''' A special instruction carries a code attribute, always written and AAB when unset, plus any
''' number of repeated text children, one per array item.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaSpecialInstruction
    <XmlElement("text")> Public Property text As String()
    <XmlAttribute()> Public Property code As detallistaSpecialInstructionCode
End Class

''' <summary>
''' ReferenceDate follows the Specified pattern: XmlSerializer writes the element only when
''' ReferenceDateSpecified is True, so assigning the date alone writes nothing. When reading, the
''' flag is set to True if the element was present.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaOrderIdentification
    <XmlElement("referenceIdentification")> Public Property referenceIdentification As detallistaOrderIdentificationReferenceIdentification()
    ''' <summary>
    ''' DataType date makes the serializer write only the year-month-day part, so any time of day
    ''' carried by the Date value is dropped on output.
    ''' </summary>
    <XmlElement(DataType:="date")> Public Property ReferenceDate As Date
    <XmlIgnore()> Public Property ReferenceDateSpecified As Boolean
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaOrderIdentificationReferenceIdentification
    ''' <summary>
    ''' The only member is [ON], so this attribute is always written as type="ON". The brackets only
    ''' escape the VB keyword and are not part of the XML value.
    ''' </summary>
    <XmlAttribute()> Public Property type As detallistaOrderIdentificationReferenceIdentificationType
    ''' <summary>
    ''' XmlText puts the string as the character content of the referenceIdentification element
    ''' itself, beside the type attribute, rather than in a child element.
    ''' </summary>
    <XmlText()> Public Property Value As String
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaReferenceIdentification
    <XmlAttribute()> Public Property type As detallistaReferenceIdentificationType
    <XmlText()> Public Property Value As String
End Class

''' <summary>
''' Here the referenceIdentification items are plain strings with no type attribute, unlike those
''' under orderIdentification. The date again needs ReferenceDateSpecified set to True to be
''' written.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaDeliveryNote
    <XmlElement("referenceIdentification")> Public Property referenceIdentification As String()
    <XmlElement(DataType:="date")> Public Property ReferenceDate As Date
    <XmlIgnore()> Public Property ReferenceDateSpecified As Boolean
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaBuyer
    ''' <summary>
    ''' A Nothing gln omits the element; otherwise the string is written exactly as given.
    ''' </summary>
    Public Property gln As String
    Public Property contactInformation As detallistaBuyerContactInformation
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaBuyerContactInformation
    Public Property personOrDepartmentName As detallistaBuyerContactInformationPersonOrDepartmentName
End Class

''' <summary>
''' The name sits one level deeper than it looks: it is written as personOrDepartmentName containing
''' a text child, not as text directly.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaBuyerContactInformationPersonOrDepartmentName
    Public Property text As String
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaSeller
    Public Property gln As String
    Public Property alternatePartyIdentification As detallistaSellerAlternatePartyIdentification
End Class

''' <summary>
''' The type attribute is always written and becomes SELLER_ASSIGNED_IDENTIFIER_FOR_A_PARTY, the
''' first enum member, when unset. Value becomes the element text.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaSellerAlternatePartyIdentification
    <XmlAttribute()> Public Property type As detallistaSellerAlternatePartyIdentificationType
    <XmlText()> Public Property Value As String
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaShipTo
    Public Property gln As String
    Public Property nameAndAddress As detallistaShipToNameAndAddress
End Class

''' <summary>
''' Each array is written as a run of same-named elements, grouped by property in declaration order
''' rather than interleaved. For example, name {"A","B"} with city {"C"} writes name A, name B, then
''' city C, so the XML does not tie positions in one array to positions in another.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaShipToNameAndAddress
    <XmlElement("name")> Public Property name As String()
    <XmlElement("streetAddressOne")> Public Property streetAddressOne As String()
    <XmlElement("city")> Public Property city As String()
    <XmlElement("postalCode")> Public Property postalCode As String()
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaInvoiceCreator
    Public Property gln As String
    Public Property alternatePartyIdentification As detallistaInvoiceCreatorAlternatePartyIdentification
    Public Property nameAndAddress As detallistaInvoiceCreatorNameAndAddress
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaInvoiceCreatorAlternatePartyIdentification
    <XmlAttribute()> Public Property type As detallistaInvoiceCreatorAlternatePartyIdentificationType
    <XmlText()> Public Property Value As String
End Class

''' <summary>
''' Same element names as the ship-to address, but each is a single string, so at most one of each
''' is written and a Nothing field is omitted.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaInvoiceCreatorNameAndAddress
    Public Property name As String
    Public Property streetAddressOne As String
    Public Property city As String
    Public Property postalCode As String
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaCustoms
    Public Property gln As String
End Class

''' <summary>
''' Repeated currencyFunction children come first, then rateOfChange, written only when
''' rateOfChangeSpecified is True. currencyISOCode is always written and is MXN when never assigned.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaCurrency
    <XmlElement("currencyFunction")> Public Property currencyFunction As detallistaCurrencyCurrencyFunction()
    ''' <summary>
    ''' The Decimal is formatted with invariant culture and keeps its scale, so 17.50D writes
    ''' "17.50" with a dot regardless of the machine's regional settings.
    ''' </summary>
    Public Property rateOfChange As Decimal
    <XmlIgnore()> Public Property rateOfChangeSpecified As Boolean
    <XmlAttribute()> Public Property currencyISOCode As detallistaCurrencyCurrencyISOCode
End Class

''' <summary>
''' paymentTermsEvent has no Specified flag and is always written, as DATE_OF_INVOICE when unset.
''' PaymentTermsRelationTime is written only when PaymentTermsRelationTimeSpecified is True.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaPaymentTerms
    Public Property netPayment As detallistaPaymentTermsNetPayment
    Public Property discountPayment As detallistaPaymentTermsDiscountPayment
    <XmlAttribute()> Public Property paymentTermsEvent As detallistaPaymentTermsPaymentTermsEvent
    <XmlAttribute()> Public Property PaymentTermsRelationTime As detallistaPaymentTermsPaymentTermsRelationTime
    <XmlIgnore()> Public Property PaymentTermsRelationTimeSpecified As Boolean
End Class

''' <summary>
''' Both children are optional objects, omitted when Nothing. netPaymentTermsType is an
''' always-written attribute that defaults to BASIC_NET.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaPaymentTermsNetPayment
    Public Property paymentTimePeriod As detallistaPaymentTermsNetPaymentPaymentTimePeriod
    <XmlAttribute()> Public Property netPaymentTermsType As detallistaPaymentTermsNetPaymentNetPaymentTermsType
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaPaymentTermsNetPaymentPaymentTimePeriod
    Public Property timePeriodDue As detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDue
End Class

''' <summary>
''' The due amount is the string child named value, written as given. timePeriod can only be DAYS,
''' its sole member, and is always emitted.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDue
    Public Property value As String
    <XmlAttribute()> Public Property timePeriod As detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDueTimePeriod
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaPaymentTermsDiscountPayment
    ''' <summary>
    ''' percentage is a String, so it is written verbatim, without the invariant decimal formatting
    ''' that the Decimal percentage of the allowance rate gets.
    ''' </summary>
    Public Property percentage As String
    <XmlAttribute()> Public Property discountType As detallistaPaymentTermsDiscountPaymentDiscountType
End Class

''' <summary>
''' Has no members: a non-Nothing instance serializes as an empty shipmentDetail element and Nothing
''' omits it, so presence is the only information it carries.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaShipmentDetail
End Class

''' <remarks>Used both for the global allowanceCharge and for lineItem/allowanceCharge.</remarks>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaAllowanceCharge
    ''' <summary>
    ''' specialServicesType is an element written only when specialServicesTypeSpecified is True.
    ''' The two enum attributes below are always written, as ALLOWANCE_GLOBAL and BILL_BACK when
    ''' unset, and sequenceNumber is left out when Nothing.
    ''' </summary>
    Public Property specialServicesType As detallistaAllowanceChargeSpecialServicesType
    <XmlIgnore()> Public Property specialServicesTypeSpecified As Boolean
    Public Property monetaryAmountOrPercentage As detallistaAllowanceChargeMonetaryAmountOrPercentage
    <XmlAttribute()> Public Property allowanceChargeType As detallistaAllowanceChargeAllowanceChargeType
    <XmlAttribute()> Public Property settlementType As detallistaAllowanceChargeSettlementType
    <XmlAttribute()> Public Property sequenceNumber As String
End Class

''' <summary>
''' The nesting runs monetaryAmountOrPercentage, then rate with its base attribute, then a
''' percentage child.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaAllowanceChargeMonetaryAmountOrPercentage
    Public Property rate As detallistaAllowanceChargeMonetaryAmountOrPercentageRate
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaAllowanceChargeMonetaryAmountOrPercentageRate
    ''' <summary>
    ''' This Decimal has no Specified flag, so it is always written: an unset rate writes "0", and
    ''' 5.25D writes "5.25".
    ''' </summary>
    Public Property percentage As Decimal
    ''' <summary>
    ''' base has one member, INVOICE_VALUE, so that value is written every time.
    ''' </summary>
    <XmlAttribute()> Public Property base As detallistaAllowanceChargeMonetaryAmountOrPercentageRateBase
End Class

''' <summary>
''' Child elements follow the declaration order of this class. Arrays marked XmlElement become runs
''' of sibling elements, while extendedAttributes is wrapped. The type and number attributes are
''' strings, omitted when Nothing.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItem
    Public Property tradeItemIdentification As detallistaLineItemTradeItemIdentification
    <XmlElement("alternateTradeItemIdentification")> Public Property alternateTradeItemIdentification As detallistaLineItemAlternateTradeItemIdentification()
    Public Property tradeItemDescriptionInformation As detallistaLineItemTradeItemDescriptionInformation
    Public Property invoicedQuantity As detallistaLineItemInvoicedQuantity
    ''' <summary>
    ''' The XmlElement name fixes the single-d spelling aditionalQuantity in the XML. The property
    ''' can be renamed without changing the output, but the string itself must stay.
    ''' </summary>
    <XmlElement("aditionalQuantity")> Public Property aditionalQuantity As detallistaLineItemAditionalQuantity()
    Public Property grossPrice As detallistaLineItemGrossPrice
    Public Property netPrice As detallistaLineItemNetPrice
    Public Property AdditionalInformation As detallistaLineItemAdditionalInformation
    <XmlElement("Customs")> Public Property Customs As detallistaLineItemCustoms()
    Public Property LogisticUnits As detallistaLineItemLogisticUnits
    Public Property palletInformation As detallistaLineItemPalletInformation
    ''' <summary>
    ''' This is a wrapped list: it is written as one extendedAttributes element containing one
    ''' lotNumber per item. An empty array still writes the empty wrapper, and Nothing omits it.
    ''' </summary>
    <XmlArrayItem("lotNumber", IsNullable:=False)> Public Property extendedAttributes As detallistaLineItemLotNumber()
    ''' <summary>
    ''' Shares its class with the root-level allowance charges, so its enum attributes here also
    ''' default to ALLOWANCE_GLOBAL and BILL_BACK.
    ''' </summary>
    <XmlElement("allowanceCharge")> Public Property allowanceCharge As detallistaAllowanceCharge()
    ''' <summary>
    ''' One tradeItemTaxInformation element per array item, placed before totalLineAmount.
    ''' </summary>
    <XmlElement("tradeItemTaxInformation")> Public Property tradeItemTaxInformation As detallistaLineItemTradeItemTaxInformation()
    Public Property totalLineAmount As detallistaLineItemTotalLineAmount
    <XmlAttribute()> Public Property type As String
    <XmlAttribute()> Public Property number As String
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemTradeItemIdentification
    Public Property gtin As String
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemAlternateTradeItemIdentification
    <XmlAttribute()> Public Property type As detallistaLineItemAlternateTradeItemIdentificationType
    ''' <summary>
    ''' With XmlText on a String array, the items are written as text content one after another with
    ''' nothing between them, so {"12","34"} appears as 1234.
    ''' </summary>
    <XmlText()> Public Property Text As String()
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemTradeItemDescriptionInformation
    ''' <summary>
    ''' language is written only when languageSpecified is True; longText is omitted when Nothing.
    ''' </summary>
    Public Property longText As String
    <XmlAttribute()> Public Property language As detallistaLineItemTradeItemDescriptionInformationLanguage
    <XmlIgnore()> Public Property languageSpecified As Boolean
End Class

''' <summary>
''' The quantity is kept as text, not as a number, so the given string goes out unchanged, including
''' whatever decimal separator it uses. unitOfMeasure is omitted when Nothing.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemInvoicedQuantity
    <XmlAttribute()> Public Property unitOfMeasure As String
    <XmlText()> Public Property Text As String()
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemAditionalQuantity
    ''' <summary>
    ''' QuantityType is always written, as NUM_CONSUMER_UNITS if unset, and the quantity is again
    ''' unformatted text content.
    ''' </summary>
    <XmlAttribute()> Public Property QuantityType As detallistaLineItemAditionalQuantityQuantityType
    <XmlText()> Public Property Text As String()
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemGrossPrice
    ''' <summary>
    ''' Amount is always written because this Decimal has no Specified flag, so an unset price
    ''' serializes as Amount 0 rather than being omitted.
    ''' </summary>
    Public Property Amount As Decimal
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemNetPrice
    Public Property Amount As Decimal
End Class

''' <summary>
''' Holds a single referenceIdentification whose type can only be ON, unlike the root-level
''' AdditionalInformation, which is a wrapped list.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemAdditionalInformation
    Public Property referenceIdentification As detallistaLineItemAdditionalInformationReferenceIdentification
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemAdditionalInformationReferenceIdentification
    <XmlAttribute()> Public Property type As detallistaLineItemAdditionalInformationReferenceIdentificationType
    <XmlText()> Public Property Value As String
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemCustoms
    Public Property gln As String
    Public Property alternatePartyIdentification As detallistaLineItemCustomsAlternatePartyIdentification
    ''' <summary>
    ''' There is no ReferenceDateSpecified here, so the element is written for every Customs item. A
    ''' date never assigned goes out as the minimum Date value, date part only.
    ''' </summary>
    <XmlElement(DataType:="date")> Public Property ReferenceDate As Date
    Public Property nameAndAddress As detallistaLineItemCustomsNameAndAddress
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemCustomsAlternatePartyIdentification
    <XmlAttribute()> Public Property type As detallistaLineItemCustomsAlternatePartyIdentificationType
    <XmlText()> Public Property Value As String
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemCustomsNameAndAddress
    Public Property name As String
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemLogisticUnits
    Public Property serialShippingContainerCode As detallistaLineItemLogisticUnitsSerialShippingContainerCode
End Class

''' <summary>
''' The container code is the element's text content. Its type attribute is always written and is BJ
''' when unset.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemLogisticUnitsSerialShippingContainerCode
    <XmlAttribute()> Public Property type As detallistaLineItemLogisticUnitsSerialShippingContainerCodeType
    <XmlText()> Public Property Value As String
End Class

''' <summary>
''' palletQuantity is a string written verbatim. description holds only its type attribute, so it
''' serializes as an empty element with type set, EXCHANGE_PALLETS by default.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemPalletInformation
    Public Property palletQuantity As String
    Public Property description As detallistaLineItemPalletInformationDescription
    Public Property transport As detallistaLineItemPalletInformationTransport
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemPalletInformationDescription
    <XmlAttribute()> Public Property type As detallistaLineItemPalletInformationDescriptionType
End Class

''' <summary>
''' methodOfPayment is an always-written enum element, PREPAID_BY_SELLER when unset.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemPalletInformationTransport
    Public Property methodOfPayment As detallistaLineItemPalletInformationTransportMethodOfPayment
End Class

''' <summary>
''' A lot number carries only the productionDate attribute, written as a date only when
''' productionDateSpecified is True. Otherwise each lotNumber element is empty.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemLotNumber
    <XmlAttribute(DataType:="date")> Public Property productionDate As Date
    <XmlIgnore()> Public Property productionDateSpecified As Boolean
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemTradeItemTaxInformation
    ''' <summary>
    ''' taxTypeDescription has no Specified flag and goes out as GST when never set. taxCategory
    ''' appears only when taxCategorySpecified is True, and referenceNumber is omitted when Nothing.
    ''' </summary>
    Public Property taxTypeDescription As detallistaLineItemTradeItemTaxInformationTaxTypeDescription
    Public Property referenceNumber As String
    Public Property tradeItemTaxAmount As detallistaLineItemTradeItemTaxInformationTradeItemTaxAmount
    Public Property taxCategory As detallistaLineItemTradeItemTaxInformationTaxCategory
    <XmlIgnore()> Public Property taxCategorySpecified As Boolean
End Class

''' <summary>
''' Both Decimals are always written in invariant format. For example, taxPercentage 16.00D and
''' taxAmount 32.00D produce "16.00" and "32.00", so the scale the caller gives decides the decimal
''' places shown.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemTradeItemTaxInformationTradeItemTaxAmount
    Public Property taxPercentage As Decimal
    Public Property taxAmount As Decimal
End Class

''' <summary>
''' grossAmount and netAmount each wrap an Amount child, which is always written once its parent
''' object exists.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemTotalLineAmount
    Public Property grossAmount As detallistaLineItemTotalLineAmountGrossAmount
    Public Property netAmount As detallistaLineItemTotalLineAmountNetAmount
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemTotalLineAmountGrossAmount
    Public Property Amount As Decimal
End Class

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaLineItemTotalLineAmountNetAmount
    Public Property Amount As Decimal
End Class

''' <summary>
''' The root totalAmount wraps one Decimal Amount, always written, and 0 when unset.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaTotalAmount
    Public Property Amount As Decimal
End Class

''' <summary>
''' Unlike the other amounts, Amount here is optional: it and specialServicesType are written only
''' when their Specified flags are True. allowanceOrChargeType is always written, as ALLOWANCE when
''' unset.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), DebuggerStepThrough(), DesignerCategory("code"), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Class detallistaTotalAllowanceCharge
    Public Property specialServicesType As detallistaTotalAllowanceChargeSpecialServicesType
    <XmlIgnore()> Public Property specialServicesTypeSpecified As Boolean
    Public Property Amount As Decimal
    <XmlIgnore()> Public Property AmountSpecified As Boolean
    <XmlAttribute()> Public Property allowanceOrChargeType As detallistaTotalAllowanceChargeAllowanceOrChargeType
End Class

''' <summary>
''' Enums without XmlEnum attributes are written and read by member name. Renaming a member changes
''' the XML value, and reading a value that matches no name makes XmlSerializer throw
''' InvalidOperationException. Reordering members changes which one an unset property takes, since
''' that is the zero member.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaDocumentStatus
    ORIGINAL
    COPY
    REEMPLAZA
    DELETE
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaRequestForPaymentIdentificationEntityType
    INVOICE
    DEBIT_NOTE
    CREDIT_NOTE
    LEASE_RECEIPT
    HONORARY_RECEIPT
    PARTIAL_INVOICE
    TRANSPORT_DOCUMENT
    AUTO_INVOICE
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaSpecialInstructionCode
    AAB
    DUT
    PUR
    ZZZ
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaOrderIdentificationReferenceIdentificationType
    ''' <summary>
    ''' The bracketed name escapes a VB keyword; the XML value is the bare name ON.
    ''' </summary>
    [ON]
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaReferenceIdentificationType
    AAE
    CK
    ACE
    ATZ
    DQ
    IV
    [ON]
    AWR
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaSellerAlternatePartyIdentificationType
    SELLER_ASSIGNED_IDENTIFIER_FOR_A_PARTY
    IEPS_REFERENCE
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaInvoiceCreatorAlternatePartyIdentificationType
    VA
    IA
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaCurrencyCurrencyISOCode
    MXN
    XEU
    USD
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaCurrencyCurrencyFunction
    BILLING_CURRENCY
    PRICE_CURRENCY
    PAYMENT_CURRENCY
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaPaymentTermsPaymentTermsEvent
    DATE_OF_INVOICE
    EFFECTIVE_DATE
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaPaymentTermsPaymentTermsRelationTime
    REFERENCE_AFTER
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaPaymentTermsNetPaymentNetPaymentTermsType
    BASIC_NET
    END_OF_MONTH
    BASIC_DISCOUNT_OFFERED
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDueTimePeriod
    DAYS
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaPaymentTermsDiscountPaymentDiscountType
    ALLOWANCE_BY_PAYMENT_ON_TIME
    SANCTION
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaAllowanceChargeAllowanceChargeType
    ALLOWANCE_GLOBAL
    CHARGE_GLOBAL
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaAllowanceChargeSettlementType
    BILL_BACK
    OFF_INVOICE
End Enum

''' <remarks>EAB1 keeps its own name as XML value: an XmlEnum("EAB") would duplicate EAB.</remarks>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaAllowanceChargeSpecialServicesType
    ''' <summary>
    ''' Names here map to the XML as they stand. This list is longer than the one for
    ''' TotalAllowanceCharge, so values must be converted between the two enums by name, not by
    ''' numeric cast.
    ''' </summary>
    AA
    AJ
    ADO
    ADT
    ADS
    ABZ
    DA
    EAA
    EAB
    PI
    TAE
    SAB
    RAA
    PAD
    FG
    FA
    TD
    TS
    TX
    TZ
    ZZZ
    VAB
    UM
    DI
    CAC
    COD
    EAB1
    FC
    FI
    HD
    QD
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaAllowanceChargeMonetaryAmountOrPercentageRateBase
    INVOICE_VALUE
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaLineItemAlternateTradeItemIdentificationType
    BUYER_ASSIGNED
    SUPPLIER_ASSIGNED
    SERIAL_NUMBER
    GLOBAL_TRADE_ITEM_IDENTIFICATION
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaLineItemTradeItemDescriptionInformationLanguage
    ES
    EN
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaLineItemAditionalQuantityQuantityType
    NUM_CONSUMER_UNITS
    FREE_GOODS
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaLineItemAdditionalInformationReferenceIdentificationType
    [ON]
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaLineItemCustomsAlternatePartyIdentificationType
    TN
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaLineItemLogisticUnitsSerialShippingContainerCodeType
    BJ
    SRV
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaLineItemPalletInformationDescriptionType
    EXCHANGE_PALLETS
    RETURN_PALLETS
    ''' <summary>
    ''' The member name, including the lower-case x, is the exact XML value written.
    ''' </summary>
    PALLET_80x100
    ''' <summary>
    ''' [CASE] escapes the VB keyword; the XML value is CASE.
    ''' </summary>
    [CASE]
    BOX
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaLineItemPalletInformationTransportMethodOfPayment
    PREPAID_BY_SELLER
    PAID_BY_BUYER
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaLineItemTradeItemTaxInformationTaxTypeDescription
    GST
    VAT
    LAC
    AAA
    ADD
    FRE
    LOC
    STT
    OTH
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaLineItemTradeItemTaxInformationTaxCategory
    ''' <summary>
    ''' TRANSFERIDO is the zero member, but that only matters when taxCategorySpecified is True,
    ''' since otherwise taxCategory is not written.
    ''' </summary>
    TRANSFERIDO
    RETENIDO
End Enum

<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaTotalAllowanceChargeAllowanceOrChargeType
    ALLOWANCE
    CHARGE
End Enum

''' <summary>
''' This list has 29 members against 31 in the allowance-charge enum: it lacks TZ and EAB1, so
''' numbers shift from ZZZ onward. For example, ZZZ is 19 here and 20 there, so a numeric cast
''' between the two enums would give a different code.
''' </summary>
<GeneratedCode("xsd", "4.0.30319.33440"), Serializable(), XmlType(AnonymousType:=True, [Namespace]:="http://www.sat.gob.mx/detallista")>
Public Enum detallistaTotalAllowanceChargeSpecialServicesType
    AA
    AJ
    ADO
    ADT
    ADS
    ABZ
    DA
    EAA
    EAB
    PI
    TAE
    SAB
    RAA
    PAD
    FG
    FA
    TD
    TS
    TX
    ZZZ
    VAB
    UM
    DI
    CAC
    COD
    FC
    FI
    HD
    QD
End Enum
