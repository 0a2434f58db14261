' Builds the Detallistas object held by CFDI33 one piece at a time: global allowances or charges,
' invoice line items, and the document total. Every method writes into the shared Detallistas
' instance, so that instance must exist before any of them is called. The two list-building
' methods grow their arrays by one element per call with ReDim Preserve, so entries appear in the
' order the calls are made. Callers pass plain integers for each coded choice, and Select Case
' blocks turn them into enum members. An integer with no matching Case leaves that field at the
' value the new object starts with. TotalAmount is independent of the others and overwrites the
' total on each call.
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Web
Imports System.Web.HttpUtility

Partial Public Class CFDI33

#Region "DETALLISTAS"
#Region "Atributos"
#End Region

#Region "Metodos"
    ''' <summary>
    ''' Appends one global allowance or charge to Detallistas.allowanceCharge and fills it from
    ''' integer codes. ChargeType 0/1 selects ALLOWANCE_GLOBAL or CHARGE_GLOBAL. settlementType 0/1
    ''' selects BILL_BACK or OFF_INVOICE. Type 0 through 30 picks the special-services code in the
    ''' order of the Case list below. The amount is always a percentage based on INVOICE_VALUE; this
    ''' method cannot set a fixed monetary amount. Example: allowanceChargeDetallistaXML(1, 1, True,
    ''' 26, 5D) adds a CHARGE_GLOBAL, OFF_INVOICE entry of type EAB1 with percentage 5.
    ''' </summary>
    Public Sub allowanceChargeDetallistaXML(ChargeType As Integer, settlementType As Integer, TypeSpecified As Boolean,
                                      Type As Integer, percentage As Decimal, Optional sequenceNumber As String = "")
        ' The index of the new entry equals the number of entries already present. A Nothing array
        ' means nothing has been added yet, so the first entry goes at index 0.
        Dim AllowanceCount As Integer
        If Detallistas.allowanceCharge Is Nothing Then
            AllowanceCount = 0
        Else
            AllowanceCount = Detallistas.allowanceCharge.Count
        End If
        ' ReDim Preserve keeps the existing entries and sets the upper bound to the old count,
        ' which gives exactly one extra slot. Example: with two entries at indices 0 and 1 the
        ' count is 2, the array grows to 0..2, and the new entry lands at index 2. ReDim Preserve
        ' also works on a Nothing array, creating a one-element array for the first call.
        ReDim Preserve Detallistas.allowanceCharge(AllowanceCount)
        ' The new slot is Nothing after ReDim, so the object must be created here before any of
        ' its members are set below.
        Detallistas.allowanceCharge(AllowanceCount) = New detallistaAllowanceCharge
        ' Codes other than 0 and 1 match no Case and raise no error; allowanceChargeType keeps its
        ' initial value.
        Select Case ChargeType
            Case 0
                Detallistas.allowanceCharge(AllowanceCount).allowanceChargeType = detallistaAllowanceChargeAllowanceChargeType.ALLOWANCE_GLOBAL
            Case 1
                Detallistas.allowanceCharge(AllowanceCount).allowanceChargeType = detallistaAllowanceChargeAllowanceChargeType.CHARGE_GLOBAL
        End Select
        ' settlementType follows the same pattern: 0 is BILL_BACK, 1 is OFF_INVOICE, and any other
        ' value leaves the member untouched.
        Select Case settlementType
            Case 0
                Detallistas.allowanceCharge(AllowanceCount).settlementType = detallistaAllowanceChargeSettlementType.BILL_BACK
            Case 1
                Detallistas.allowanceCharge(AllowanceCount).settlementType = detallistaAllowanceChargeSettlementType.OFF_INVOICE
        End Select
        ' An empty or Nothing sequenceNumber, which is the optional default, leaves the member
        ' unassigned. The line-level allowance built in LineItemDetallistaXML assigns its sequence
        ' number unconditionally instead.
        If Not String.IsNullOrEmpty(sequenceNumber) Then
            Detallistas.allowanceCharge(AllowanceCount).sequenceNumber = sequenceNumber
        End If
        ' The flag is set independently of the code below. Under XmlSerializer's Specified-member
        ' convention, passing False means specialServicesType is not written, even though the
        ' Select still assigns it.
        Detallistas.allowanceCharge(AllowanceCount).specialServicesTypeSpecified = TypeSpecified
        ' The integer is an index into this Case order, not the enum's own value. Reordering or
        ' inserting Cases changes the meaning of codes callers already pass. Values outside 0..30
        ' leave the field at its initial value.
        Select Case Type
            Case 0
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.AA
            Case 1
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.AJ
            Case 2
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.ADO
            Case 3
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.ADT
            Case 4
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.ADS
            Case 5
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.ABZ
            Case 6
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.DA
            Case 7
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.EAA
            Case 8
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.EAB
            Case 9
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.PI
            Case 10
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.TAE
            Case 11
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.SAB
            Case 12
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.RAA
            Case 13
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.PAD
            Case 14
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.FG
            Case 15
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.FA
            Case 16
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.TD
            Case 17
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.TS
            Case 18
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.TX
            Case 19
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.TZ
            Case 20
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.ZZZ
            Case 21
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.VAB
            Case 22
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.UM
            Case 23
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.DI
            Case 24
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.CAC
            Case 25
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.COD
            Case 26
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.EAB1
            Case 27
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.FC
            Case 28
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.FI
            Case 29
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.HD
            Case 30
                Detallistas.allowanceCharge(AllowanceCount).specialServicesType = detallistaAllowanceChargeSpecialServicesType.QD
        End Select
        ' The nested amount and rate objects are created here because a new allowance starts
        ' without them. The base is fixed at INVOICE_VALUE for every entry made by this method.
        Detallistas.allowanceCharge(AllowanceCount).monetaryAmountOrPercentage = New detallistaAllowanceChargeMonetaryAmountOrPercentage
        Detallistas.allowanceCharge(AllowanceCount).monetaryAmountOrPercentage.rate = New detallistaAllowanceChargeMonetaryAmountOrPercentageRate
        Detallistas.allowanceCharge(AllowanceCount).monetaryAmountOrPercentage.rate.base = detallistaAllowanceChargeMonetaryAmountOrPercentageRateBase.INVOICE_VALUE
        ' The percentage is stored exactly as passed, with no scaling and no range check.
        Detallistas.allowanceCharge(AllowanceCount).monetaryAmountOrPercentage.rate.percentage = percentage
    End Sub
    ''' <summary>
    ''' Appends one fully populated line item to Detallistas.lineItem and builds every section of
    ''' it: alternate identification, description, invoiced and additional quantities, prices,
    ''' reference, customs, logistic units, pallet information, lot number, a line-level allowance
    ''' or charge, tax information and line totals. Each repeating section gets exactly one element,
    ''' so a line item built here carries one customs record, one tax entry and so on. The shorter
    ''' overload below fills only identification, description, quantity, prices and totals, so this
    ''' one is needed whenever any other section must appear.
    ''' </summary>
    Public Sub LineItemDetallistaXML(number As String, gtin As String, IDType As Integer, IDText As String,
                                     LanguageSpecified As Boolean, Language As Integer, longText As String,
                                     unitOfMeasure As String, QTYOfMeasure As String, aditionalQuantityValue As Integer, aditionalQuantityQTY As Decimal,
                                     GPamount As Decimal, NPamount As Decimal, gln As String, referenceIdentification As String,
                                     alternatePartyIdentification As String, ReferenceDate As Date,
                                     NameAndAddress As String, serialShippingContainerCode As Integer,
                                     serialShippingContainerValue As String, palletQuantity As String,
                                     palletInformation As Integer, methodOfPayment As Integer,
                                     productionDateEspecified As Boolean, productionDate As Date,
                                     allowanceChargeType As Integer, settlementType As Integer, sequenceNumber As String,
                                     specialServicesTypeSpecified As Boolean, specialServicesType As Integer,
                                     MAPpercentage As Decimal, taxTypeDescription As Integer, referenceNumber As String,
                                     taxAmount As Decimal, taxPercentage As Decimal, taxCategorySpecified As Boolean,
                                     taxCategory As Integer, TLAgrossAmount As Decimal, TLAnetAmount As Decimal)
        ' Same append pattern as the allowance list. The count of existing items, or 0 when the
        ' array is Nothing, is the index of the new item.
        Dim LineItemCount As Integer
        If Detallistas.lineItem Is Nothing Then
            LineItemCount = 0
        Else
            LineItemCount = Detallistas.lineItem.Count
        End If
        ' Grows the array by one slot while keeping earlier items. Item order therefore matches
        ' call order across both overloads.
        ReDim Preserve Detallistas.lineItem(LineItemCount)
        Detallistas.lineItem(LineItemCount) = New detallistaLineItem
        ' The type string is the same fixed value for every item either overload creates.
        Detallistas.lineItem(LineItemCount).type = "SimpleInvoiceLineItemType"
        Detallistas.lineItem(LineItemCount).number = number
        Detallistas.lineItem(LineItemCount).tradeItemIdentification = New detallistaLineItemTradeItemIdentification
        Detallistas.lineItem(LineItemCount).tradeItemIdentification.gtin = gtin
        ' A local one-element array is filled and then assigned as a whole, because the line
        ' item's member holds an array rather than a single object.
        Dim IDLine(0) As detallistaLineItemAlternateTradeItemIdentification
        IDLine(0) = New detallistaLineItemAlternateTradeItemIdentification
        ' IDType 0..3 maps to buyer-assigned, supplier-assigned, serial number or global trade
        ' item identification. Any other value leaves type at its initial value.
        Select Case IDType
            Case 0
                IDLine(0).type = detallistaLineItemAlternateTradeItemIdentificationType.BUYER_ASSIGNED
            Case 1
                IDLine(0).type = detallistaLineItemAlternateTradeItemIdentificationType.SUPPLIER_ASSIGNED
            Case 2
                IDLine(0).type = detallistaLineItemAlternateTradeItemIdentificationType.SERIAL_NUMBER
            Case 3
                IDLine(0).type = detallistaLineItemAlternateTradeItemIdentificationType.GLOBAL_TRADE_ITEM_IDENTIFICATION
        End Select
        ' Makes Text a one-element array whatever it held before, so Text(0) can be assigned on
        ' the next line.
        ReDim Preserve IDLine(0).Text(0)
        IDLine(0).Text(0) = IDText
        Detallistas.lineItem(LineItemCount).alternateTradeItemIdentification = IDLine
        Detallistas.lineItem(LineItemCount).tradeItemDescriptionInformation = New detallistaLineItemTradeItemDescriptionInformation
        ' Under the Specified convention, languageSpecified decides whether the language code is
        ' emitted. Language 0 is ES and 1 is EN.
        Detallistas.lineItem(LineItemCount).tradeItemDescriptionInformation.languageSpecified = LanguageSpecified
        Select Case Language
            Case 0
                Detallistas.lineItem(LineItemCount).tradeItemDescriptionInformation.language = detallistaLineItemTradeItemDescriptionInformationLanguage.ES
            Case 1
                Detallistas.lineItem(LineItemCount).tradeItemDescriptionInformation.language = detallistaLineItemTradeItemDescriptionInformationLanguage.EN
        End Select
        Detallistas.lineItem(LineItemCount).tradeItemDescriptionInformation.longText = longText
        Detallistas.lineItem(LineItemCount).invoicedQuantity = New detallistaLineItemInvoicedQuantity
        ' The quantity is carried as text in Text(0), not as a number, so QTYOfMeasure goes out
        ' exactly as the caller formatted it. The array has to be created before the indexed
        ' assignment two lines down.
        ReDim Preserve Detallistas.lineItem(LineItemCount).invoicedQuantity.Text(0)
        Detallistas.lineItem(LineItemCount).invoicedQuantity.unitOfMeasure = unitOfMeasure
        Detallistas.lineItem(LineItemCount).invoicedQuantity.Text(0) = QTYOfMeasure
        Dim ADQuant(0) As detallistaLineItemAditionalQuantity
        ADQuant(0) = New detallistaLineItemAditionalQuantity
        ' aditionalQuantityValue 0 marks NUM_CONSUMER_UNITS and 1 marks FREE_GOODS. Other values
        ' leave QuantityType at its initial value.
        Select Case aditionalQuantityValue
            Case 0
                ADQuant(0).QuantityType = detallistaLineItemAditionalQuantityQuantityType.NUM_CONSUMER_UNITS
            Case 1
                ADQuant(0).QuantityType = detallistaLineItemAditionalQuantityQuantityType.FREE_GOODS
        End Select
        ReDim Preserve ADQuant(0).Text(0)
        ' CStr formats the Decimal using the current culture, so the decimal separator in the
        ' stored text follows the thread's culture. For example, 2.5 becomes "2,5" under a culture
        ' that uses a comma separator.
        ADQuant(0).Text(0) = CStr(aditionalQuantityQTY)
        Detallistas.lineItem(LineItemCount).aditionalQuantity = ADQuant
        Detallistas.lineItem(LineItemCount).grossPrice = New detallistaLineItemGrossPrice
        Detallistas.lineItem(LineItemCount).grossPrice.Amount = GPamount
        Detallistas.lineItem(LineItemCount).netPrice = New detallistaLineItemNetPrice
        Detallistas.lineItem(LineItemCount).netPrice.Amount = NPamount
        Detallistas.lineItem(LineItemCount).AdditionalInformation = New detallistaLineItemAdditionalInformation
        Detallistas.lineItem(LineItemCount).AdditionalInformation.referenceIdentification = New detallistaLineItemAdditionalInformationReferenceIdentification
        ' The reference identification type is always ON; only its value comes from the caller.
        Detallistas.lineItem(LineItemCount).AdditionalInformation.referenceIdentification.type = detallistaLineItemAdditionalInformationReferenceIdentificationType.ON
        Detallistas.lineItem(LineItemCount).AdditionalInformation.referenceIdentification.Value = referenceIdentification
        ' A single customs record is built with the fixed identification type TN and the caller's
        ' date. The NameAndAddress argument fills only the name member.
        Dim LineCust(0) As detallistaLineItemCustoms
        LineCust(0) = New detallistaLineItemCustoms
        LineCust(0).gln = gln
        LineCust(0).alternatePartyIdentification = New detallistaLineItemCustomsAlternatePartyIdentification
        LineCust(0).alternatePartyIdentification.type = detallistaLineItemCustomsAlternatePartyIdentificationType.TN
        LineCust(0).alternatePartyIdentification.Value = alternatePartyIdentification
        LineCust(0).ReferenceDate = ReferenceDate
        LineCust(0).nameAndAddress = New detallistaLineItemCustomsNameAndAddress
        LineCust(0).nameAndAddress.name = NameAndAddress
        Detallistas.lineItem(LineItemCount).Customs = LineCust
        Detallistas.lineItem(LineItemCount).LogisticUnits = New detallistaLineItemLogisticUnits
        Detallistas.lineItem(LineItemCount).LogisticUnits.serialShippingContainerCode = New detallistaLineItemLogisticUnitsSerialShippingContainerCode
        ' serialShippingContainerCode is only the code selector (0 for BJ, 1 for SRV). The text
        ' itself comes from serialShippingContainerValue.
        Select Case serialShippingContainerCode
            Case 0
                Detallistas.lineItem(LineItemCount).LogisticUnits.serialShippingContainerCode.type = detallistaLineItemLogisticUnitsSerialShippingContainerCodeType.BJ
            Case 1
                Detallistas.lineItem(LineItemCount).LogisticUnits.serialShippingContainerCode.type = detallistaLineItemLogisticUnitsSerialShippingContainerCodeType.SRV
        End Select
        Detallistas.lineItem(LineItemCount).LogisticUnits.serialShippingContainerCode.Value = serialShippingContainerValue
        Detallistas.lineItem(LineItemCount).palletInformation = New detallistaLineItemPalletInformation
        Detallistas.lineItem(LineItemCount).palletInformation.palletQuantity = palletQuantity
        Detallistas.lineItem(LineItemCount).palletInformation.description = New detallistaLineItemPalletInformationDescription
        ' palletInformation 0..4 maps, in Case order, to exchange pallets, return pallets,
        ' PALLET_80x100, CASE or BOX. palletQuantity is stored as the caller's string.
        Select Case palletInformation
            Case 0
                Detallistas.lineItem(LineItemCount).palletInformation.description.type = detallistaLineItemPalletInformationDescriptionType.EXCHANGE_PALLETS
            Case 1
                Detallistas.lineItem(LineItemCount).palletInformation.description.type = detallistaLineItemPalletInformationDescriptionType.RETURN_PALLETS
            Case 2
                Detallistas.lineItem(LineItemCount).palletInformation.description.type = detallistaLineItemPalletInformationDescriptionType.PALLET_80x100
            Case 3
                Detallistas.lineItem(LineItemCount).palletInformation.description.type = detallistaLineItemPalletInformationDescriptionType.CASE
            Case 4
                Detallistas.lineItem(LineItemCount).palletInformation.description.type = detallistaLineItemPalletInformationDescriptionType.BOX
        End Select
        Detallistas.lineItem(LineItemCount).palletInformation.transport = New detallistaLineItemPalletInformationTransport
        ' methodOfPayment 0 means prepaid by the seller and 1 means paid by the buyer. Other
        ' values set no method.
        Select Case methodOfPayment
            Case 0
                Detallistas.lineItem(LineItemCount).palletInformation.transport.methodOfPayment = detallistaLineItemPalletInformationTransportMethodOfPayment.PREPAID_BY_SELLER
            Case 1
                Detallistas.lineItem(LineItemCount).palletInformation.transport.methodOfPayment = detallistaLineItemPalletInformationTransportMethodOfPayment.PAID_BY_BUYER
        End Select
        ' extendedAttributes gets one lot-number entry, and only its production date and Specified
        ' flag are set. When productionDateEspecified is False, the date is assigned but, under
        ' the Specified convention, not emitted.
        ReDim Preserve Detallistas.lineItem(LineItemCount).extendedAttributes(0)
        Detallistas.lineItem(LineItemCount).extendedAttributes(0) = New detallistaLineItemLotNumber
        Detallistas.lineItem(LineItemCount).extendedAttributes(0).productionDateSpecified = productionDateEspecified
        Detallistas.lineItem(LineItemCount).extendedAttributes(0).productionDate = productionDate
        ' The line-level allowance uses the same code tables as allowanceChargeDetallistaXML. It
        ' is stored on this line item rather than in Detallistas.allowanceCharge, and its
        ' sequenceNumber is assigned even when empty.
        Dim LineAllow(0) As detallistaAllowanceCharge
        LineAllow(0) = New detallistaAllowanceCharge
        Select Case allowanceChargeType
            Case 0
                LineAllow(0).allowanceChargeType = detallistaAllowanceChargeAllowanceChargeType.ALLOWANCE_GLOBAL
            Case 1
                LineAllow(0).allowanceChargeType = detallistaAllowanceChargeAllowanceChargeType.CHARGE_GLOBAL
        End Select
        Select Case settlementType
            Case 0
                LineAllow(0).settlementType = detallistaAllowanceChargeSettlementType.BILL_BACK
            Case 1
                LineAllow(0).settlementType = detallistaAllowanceChargeSettlementType.OFF_INVOICE
        End Select
        LineAllow(0).sequenceNumber = sequenceNumber
        LineAllow(0).specialServicesTypeSpecified = specialServicesTypeSpecified
        ' Same 0..30 special-services mapping as the global method. The two lists must stay in the
        ' same order so that one code means the same service in both places.
        Select Case specialServicesType
            Case 0
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.AA
            Case 1
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.AJ
            Case 2
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.ADO
            Case 3
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.ADT
            Case 4
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.ADS
            Case 5
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.ABZ
            Case 6
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.DA
            Case 7
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.EAA
            Case 8
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.EAB
            Case 9
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.PI
            Case 10
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.TAE
            Case 11
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.SAB
            Case 12
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.RAA
            Case 13
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.PAD
            Case 14
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.FG
            Case 15
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.FA
            Case 16
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.TD
            Case 17
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.TS
            Case 18
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.TX
            Case 19
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.TZ
            Case 20
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.ZZZ
            Case 21
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.VAB
            Case 22
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.UM
            Case 23
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.DI
            Case 24
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.CAC
            Case 25
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.COD
            Case 26
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.EAB1
            Case 27
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.FC
            Case 28
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.FI
            Case 29
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.HD
            Case 30
                LineAllow(0).specialServicesType = detallistaAllowanceChargeSpecialServicesType.QD
        End Select
        LineAllow(0).monetaryAmountOrPercentage = New detallistaAllowanceChargeMonetaryAmountOrPercentage
        LineAllow(0).monetaryAmountOrPercentage.rate = New detallistaAllowanceChargeMonetaryAmountOrPercentageRate
        ' As with global entries, the rate base is fixed at INVOICE_VALUE and MAPpercentage is
        ' stored without conversion.
        LineAllow(0).monetaryAmountOrPercentage.rate.base = detallistaAllowanceChargeMonetaryAmountOrPercentageRateBase.INVOICE_VALUE
        LineAllow(0).monetaryAmountOrPercentage.rate.percentage = MAPpercentage
        Detallistas.lineItem(LineItemCount).allowanceCharge = LineAllow
        Dim ItemTax(0) As detallistaLineItemTradeItemTaxInformation
        ItemTax(0) = New detallistaLineItemTradeItemTaxInformation
        ' taxTypeDescription 0..8 follows the Case order GST, VAT, LAC, AAA, ADD, FRE, LOC, STT,
        ' OTH. Any other value leaves the member at its initial value.
        Select Case taxTypeDescription
            Case 0
                ItemTax(0).taxTypeDescription = detallistaLineItemTradeItemTaxInformationTaxTypeDescription.GST
            Case 1
                ItemTax(0).taxTypeDescription = detallistaLineItemTradeItemTaxInformationTaxTypeDescription.VAT
            Case 2
                ItemTax(0).taxTypeDescription = detallistaLineItemTradeItemTaxInformationTaxTypeDescription.LAC
            Case 3
                ItemTax(0).taxTypeDescription = detallistaLineItemTradeItemTaxInformationTaxTypeDescription.AAA
            Case 4
                ItemTax(0).taxTypeDescription = detallistaLineItemTradeItemTaxInformationTaxTypeDescription.ADD
            Case 5
                ItemTax(0).taxTypeDescription = detallistaLineItemTradeItemTaxInformationTaxTypeDescription.FRE
            Case 6
                ItemTax(0).taxTypeDescription = detallistaLineItemTradeItemTaxInformationTaxTypeDescription.LOC
            Case 7
                ItemTax(0).taxTypeDescription = detallistaLineItemTradeItemTaxInformationTaxTypeDescription.STT
            Case 8
                ItemTax(0).taxTypeDescription = detallistaLineItemTradeItemTaxInformationTaxTypeDescription.OTH
        End Select
        ItemTax(0).referenceNumber = referenceNumber
        ItemTax(0).tradeItemTaxAmount = New detallistaLineItemTradeItemTaxInformationTradeItemTaxAmount
        ' taxAmount and taxPercentage are stored independently. Neither is derived from the other
        ' or from the prices, so the caller must keep them consistent.
        ItemTax(0).tradeItemTaxAmount.taxAmount = taxAmount
        ItemTax(0).tradeItemTaxAmount.taxPercentage = taxPercentage
        ItemTax(0).taxCategorySpecified = taxCategorySpecified
        ' taxCategory 0 is TRANSFERIDO and 1 is RETENIDO. taxCategorySpecified, set just above,
        ' decides under the Specified convention whether the category is emitted.
        Select Case taxCategory
            Case 0
                ItemTax(0).taxCategory = detallistaLineItemTradeItemTaxInformationTaxCategory.TRANSFERIDO
            Case 1
                ItemTax(0).taxCategory = detallistaLineItemTradeItemTaxInformationTaxCategory.RETENIDO
        End Select
        Detallistas.lineItem(LineItemCount).tradeItemTaxInformation = ItemTax
        ' Line totals are taken as passed; nothing here multiplies price by quantity. Example:
        ' quantity "3" at net price 10 needs the caller to supply TLAnetAmount 30 itself.
        Detallistas.lineItem(LineItemCount).totalLineAmount = New detallistaLineItemTotalLineAmount
        Detallistas.lineItem(LineItemCount).totalLineAmount.grossAmount = New detallistaLineItemTotalLineAmountGrossAmount
        Detallistas.lineItem(LineItemCount).totalLineAmount.grossAmount.Amount = TLAgrossAmount
        Detallistas.lineItem(LineItemCount).totalLineAmount.netAmount = New detallistaLineItemTotalLineAmountNetAmount
        Detallistas.lineItem(LineItemCount).totalLineAmount.netAmount.Amount = TLAnetAmount
    End Sub
    ''' <summary>
    ''' Appends a minimal line item holding only identification, description, invoiced quantity,
    ''' gross and net prices, and line totals. The additional quantity, reference, customs,
    ''' logistics, pallet, lot, allowance and tax sections are never assigned here and keep whatever
    ''' a new detallistaLineItem holds. It repeats the append logic and the IDType and Language
    ''' mappings of the full overload, so a change to either mapping has to be made in both.
    ''' </summary>
    Public Sub LineItemDetallistaXML(number As String, gtin As String, IDType As Integer, IDText As String,
                                     LanguageSpecified As Boolean, Language As Integer, longText As String,
                                     unitOfMeasure As String, QTYOfMeasure As String,
                                     GPamount As Decimal, NPamount As Decimal,
                                     TLAgrossAmount As Decimal, TLAnetAmount As Decimal)
        ' The index of the new item is the current count, or 0 when no line item has been added
        ' yet.
        Dim LineItemCount As Integer
        If Detallistas.lineItem Is Nothing Then
            LineItemCount = 0
        Else
            LineItemCount = Detallistas.lineItem.Count
        End If
        ' Adds one slot after the existing items, whichever overload created them, so the two
        ' overloads can be mixed freely in one invoice.
        ReDim Preserve Detallistas.lineItem(LineItemCount)
        Detallistas.lineItem(LineItemCount) = New detallistaLineItem
        Detallistas.lineItem(LineItemCount).number = number
        Detallistas.lineItem(LineItemCount).type = "SimpleInvoiceLineItemType"
        Detallistas.lineItem(LineItemCount).tradeItemIdentification = New detallistaLineItemTradeItemIdentification
        Detallistas.lineItem(LineItemCount).tradeItemIdentification.gtin = gtin
        Dim IDLine(0) As detallistaLineItemAlternateTradeItemIdentification
        IDLine(0) = New detallistaLineItemAlternateTradeItemIdentification
        ' Same IDType table as the full overload: 0 buyer-assigned, 1 supplier-assigned, 2 serial
        ' number, 3 global trade item identification.
        Select Case IDType
            Case 0
                IDLine(0).type = detallistaLineItemAlternateTradeItemIdentificationType.BUYER_ASSIGNED
            Case 1
                IDLine(0).type = detallistaLineItemAlternateTradeItemIdentificationType.SUPPLIER_ASSIGNED
            Case 2
                IDLine(0).type = detallistaLineItemAlternateTradeItemIdentificationType.SERIAL_NUMBER
            Case 3
                IDLine(0).type = detallistaLineItemAlternateTradeItemIdentificationType.GLOBAL_TRADE_ITEM_IDENTIFICATION
        End Select
        ' Creates the one-element Text array before IDText is stored in it.
        ReDim Preserve IDLine(0).Text(0)
        IDLine(0).Text(0) = IDText
        Detallistas.lineItem(LineItemCount).alternateTradeItemIdentification = IDLine
        Detallistas.lineItem(LineItemCount).tradeItemDescriptionInformation = New detallistaLineItemTradeItemDescriptionInformation
        Detallistas.lineItem(LineItemCount).tradeItemDescriptionInformation.languageSpecified = LanguageSpecified
        Select Case Language
            Case 0
                Detallistas.lineItem(LineItemCount).tradeItemDescriptionInformation.language = detallistaLineItemTradeItemDescriptionInformationLanguage.ES
            Case 1
                Detallistas.lineItem(LineItemCount).tradeItemDescriptionInformation.language = detallistaLineItemTradeItemDescriptionInformationLanguage.EN
        End Select
        Detallistas.lineItem(LineItemCount).tradeItemDescriptionInformation.longText = longText
        Detallistas.lineItem(LineItemCount).invoicedQuantity = New detallistaLineItemInvoicedQuantity
        ' The quantity is kept as caller-formatted text in Text(0), with the unit of measure
        ' alongside it.
        ReDim Preserve Detallistas.lineItem(LineItemCount).invoicedQuantity.Text(0)
        Detallistas.lineItem(LineItemCount).invoicedQuantity.unitOfMeasure = unitOfMeasure
        Detallistas.lineItem(LineItemCount).invoicedQuantity.Text(0) = QTYOfMeasure
        Detallistas.lineItem(LineItemCount).grossPrice = New detallistaLineItemGrossPrice
        Detallistas.lineItem(LineItemCount).grossPrice.Amount = GPamount
        Detallistas.lineItem(LineItemCount).netPrice = New detallistaLineItemNetPrice
        Detallistas.lineItem(LineItemCount).netPrice.Amount = NPamount
        ' Totals are stored as given, with no check against the prices or the quantity.
        Detallistas.lineItem(LineItemCount).totalLineAmount = New detallistaLineItemTotalLineAmount
        Detallistas.lineItem(LineItemCount).totalLineAmount.grossAmount = New detallistaLineItemTotalLineAmountGrossAmount
        Detallistas.lineItem(LineItemCount).totalLineAmount.grossAmount.Amount = TLAgrossAmount
        Detallistas.lineItem(LineItemCount).totalLineAmount.netAmount = New detallistaLineItemTotalLineAmountNetAmount
        Detallistas.lineItem(LineItemCount).totalLineAmount.netAmount.Amount = TLAnetAmount
    End Sub
    ''' <summary>
    ''' Sets the document-level total by replacing Detallistas.totalAmount with a new object, so
    ''' repeated calls keep only the last value. Nothing here sums the line items or allowances; the
    ''' caller must supply the figure. It can be called before or after the line items are added.
    ''' </summary>
    Public Sub TotalAmount(totalAmount As Decimal)
        Detallistas.totalAmount = New detallistaTotalAmount
        Detallistas.totalAmount.Amount = totalAmount
    End Sub
#End Region
#End Region
End Class
