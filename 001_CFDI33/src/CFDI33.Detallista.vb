' Exposes web methods of two kinds. Some pass invoicing calls straight through to remote service
' proxies. The rest build, piece by piece, a retail complement object and an IEPS accreditation
' element for CFDI 3.3 concepts. All the retail methods write into the class's Detallistas field:
' creaDetallista creates it when missing and must run first, because the others dereference it
' without checking. Methods for repeatable parts grow an array with ReDim Preserve and append one
' entry per call, while methods for single parts replace the whole part, so the last call wins.
' creaAcreditacionIEPS10 instead serializes the AcreditamientoIEPS10 field and appends the
' resulting XML element to a concept's complement array, and integer arguments select enum members
' through Select Case, where an unmatched value leaves the target member as it was.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.IO
Imports System.Xml.Serialization
Imports System.Security.Cryptography.Pkcs
Imports SSLMain
Imports System.Security.Cryptography.X509Certificates
Imports Newtonsoft
Imports System.Security.Cryptography
Imports System.Security
Imports MVC_Reportes
Imports System.Data.OleDb
Imports CFDI33.net.solberix.cfdimobile
Imports Newtonsoft.Json
Imports CFDI33.net.solberix.poscloud

Partial Public Class CFDI33
    ''' <summary>
    ''' Creates a new pos proxy on every call and returns its answer unchanged; nothing is caught
    ''' here, so an exception from the remote call reaches the caller.
    ''' </summary>
    <WebMethod()>
    Public Function uuidPorSerieFolio(rfc As String, Serie As String, Folio As String) As String
        Dim Storage As New net.solberix.poscloud.pos
        uuidPorSerieFolio = Storage.uuidPorSerieFolio(rfc, Serie, Folio)
    End Function
    ''' <summary>
    ''' Forwards every argument, in the same order, to the storage proxy's method of the same name,
    ''' including Serie and Folio, which crearFacturaEnLinea does not take. No argument is checked
    ''' or altered on the way through.
    ''' </summary>
    <WebMethod()>
    Public Function crearFacturaEnLineaConSerieFolio(Usuario As String, Password As String, Serie As String, Folio As String, GUID As String, xmlVenta As String, rfcEmisor As String, tipo As String, rfcReceptor As String, condicionesDePago As String, formaDePago As String, metodoDePago As String, nombreReceptor As String, calleReceptor As String, codigopostalReceptor As String, coloniaReceptor As String, estadoReceptor As String, localidadReceptor As String, municipioReceptor As String, numeroExteriorReceptor As String, numeroInteriorReceptor As String, paisReceptor As String, correosReceptor As String, Observaciones As String) As String
        Dim Storage As New net.solberix.cfdimobile.storage
        crearFacturaEnLineaConSerieFolio = Storage.crearFacturaEnLineaConSerieFolio(Usuario, Password, Serie, Folio, GUID, xmlVenta, rfcEmisor, tipo, rfcReceptor, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones)
    End Function
    ''' <summary>
    ''' Works the same way as crearFacturaEnLineaConSerieFolio but without Serie and Folio; a fresh
    ''' proxy is built per call and its string result is returned directly.
    ''' </summary>
    <WebMethod()>
    Public Function crearFacturaEnLinea(Usuario As String, Password As String, GUID As String, xmlVenta As String, rfcEmisor As String, tipo As String, rfcReceptor As String, condicionesDePago As String, formaDePago As String, metodoDePago As String, nombreReceptor As String, calleReceptor As String, codigopostalReceptor As String, coloniaReceptor As String, estadoReceptor As String, localidadReceptor As String, municipioReceptor As String, numeroExteriorReceptor As String, numeroInteriorReceptor As String, paisReceptor As String, correosReceptor As String, Observaciones As String) As String
        Dim Storage As New net.solberix.cfdimobile.storage
        crearFacturaEnLinea = Storage.crearFacturaEnLinea(Usuario, Password, GUID, xmlVenta, rfcEmisor, tipo, rfcReceptor, condicionesDePago, formaDePago, metodoDePago, nombreReceptor, calleReceptor, codigopostalReceptor, coloniaReceptor, estadoReceptor, localidadReceptor, municipioReceptor, numeroExteriorReceptor, numeroInteriorReceptor, paisReceptor, correosReceptor, Observaciones)
    End Function
    ''' <summary>
    ''' Forwards the search text to the storage proxy and returns its string exactly as received.
    ''' </summary>
    <WebMethod()>
    Public Function articulo(Busqueda As String) As String
        Dim Storage As New net.solberix.cfdimobile.storage
        articulo = Storage.articulo(Busqueda)
    End Function
    ''' <summary>
    ''' Starts or updates the retail complement. An existing Detallistas is reused, so a second call
    ''' changes the same object rather than starting over, and every other retail method relies on
    ''' this one having run first.
    ''' </summary>
    <WebMethod()>
    Public Sub creaDetallista(Status As Integer, Identification As Integer, totalAmount As Decimal)

        If Detallistas Is Nothing Then
            Detallistas = New detallista
        End If
        ' Status 0 to 3 map to ORIGINAL, COPY, REEMPLAZA and DELETE. Any other number leaves
        ' documentStatus unchanged, so Status 7 after an earlier Status 1 still leaves COPY.
        Select Case Status
            Case 0
                Detallistas.documentStatus = detallistaDocumentStatus.ORIGINAL
            Case 1
                Detallistas.documentStatus = detallistaDocumentStatus.COPY
            Case 2
                Detallistas.documentStatus = detallistaDocumentStatus.REEMPLAZA
            Case 3
                Detallistas.documentStatus = detallistaDocumentStatus.DELETE
        End Select
        ' The child is created only when missing, so repeated calls reuse the same
        ' request-for-payment object and only its entity type changes.
        If Detallistas.requestForPaymentIdentification Is Nothing Then
            Detallistas.requestForPaymentIdentification = New detallistaRequestForPaymentIdentification
        End If
        ' Identification 0 to 7 picks the document type in the order listed, from INVOICE to
        ' AUTO_INVOICE. Numbers outside 0 to 7 keep whatever entityType was there, which on a new
        ' object is the enum's default.
        Select Case Identification
            Case 0
                Detallistas.requestForPaymentIdentification.entityType = detallistaRequestForPaymentIdentificationEntityType.INVOICE
            Case 1
                Detallistas.requestForPaymentIdentification.entityType = detallistaRequestForPaymentIdentificationEntityType.DEBIT_NOTE
            Case 2
                Detallistas.requestForPaymentIdentification.entityType = detallistaRequestForPaymentIdentificationEntityType.CREDIT_NOTE
            Case 3
                Detallistas.requestForPaymentIdentification.entityType = detallistaRequestForPaymentIdentificationEntityType.LEASE_RECEIPT
            Case 4
                Detallistas.requestForPaymentIdentification.entityType = detallistaRequestForPaymentIdentificationEntityType.HONORARY_RECEIPT
            Case 5
                Detallistas.requestForPaymentIdentification.entityType = detallistaRequestForPaymentIdentificationEntityType.PARTIAL_INVOICE
            Case 6
                Detallistas.requestForPaymentIdentification.entityType = detallistaRequestForPaymentIdentificationEntityType.TRANSPORT_DOCUMENT
            Case 7
                Detallistas.requestForPaymentIdentification.entityType = detallistaRequestForPaymentIdentificationEntityType.AUTO_INVOICE
        End Select

        ' totalAmount is overwritten on each call, and the decimal is stored as given, with no
        ' rounding here.
        If Detallistas.totalAmount Is Nothing Then
            Detallistas.totalAmount = New detallistaTotalAmount
        End If
        Detallistas.totalAmount.Amount = totalAmount
    End Sub
    ''' <summary>
    ''' Sets the TAR of the shared accreditation object and appends its XML form to the concept's
    ''' complement. The concept is passed ByRef and its ComplementoConcepto array is grown in place,
    ''' so the caller sees the new element.
    ''' </summary>
    <WebMethod()>
    Public Sub creaAcreditacionIEPS10(ByRef Concepto As ComprobanteConcepto, TAR As Integer)
        Dim lenXML As Integer = 0
        Dim xmlAcreditamiento As String = ""
        Dim XmlDoc As New XmlDocument()
        Dim writer As New StringWriter()
        Dim ns As New XmlSerializerNamespaces()


        ' The same AcreditamientoIEPS10 object is reused across calls. Each call serializes it
        ' into a separate XmlElement, so elements appended earlier keep the TAR they had when they
        ' were serialized.
        If AcreditamientoIEPS10 Is Nothing Then
            AcreditamientoIEPS10 = New acreditamientoIEPS
        End If
        ' Only the listed TAR numbers are accepted. A number not in the list, for example 610,
        ' matches no case, so the previous TAR, or the default on a new object, is serialized
        ' instead.
        Select Case TAR
            Case 602
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item602
            Case 603
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item603
            Case 604
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item604
            Case 605
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item605
            Case 606
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item606
            Case 607
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item607
            Case 608
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item608
            Case 609
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item609
            Case 611
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item611
            Case 612
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item612
            Case 613
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item613
            Case 614
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item614
            Case 615
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item615
            Case 617
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item617
            Case 619
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item619
            Case 620
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item620
            Case 621
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item621
            Case 622
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item622
            Case 623
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item623
            Case 624
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item624
            Case 625
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item625
            Case 627
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item627
            Case 628
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item628
            Case 629
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item629
            Case 630
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item630
            Case 631
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item631
            Case 632
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item632
            Case 633
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item633
            Case 636
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item636
            Case 637
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item637
            Case 638
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item638
            Case 639
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item639
            Case 640
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item640
            Case 641
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item641
            Case 644
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item644
            Case 645
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item645
            Case 646
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item646
            Case 647
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item647
            Case 648
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item648
            Case 649
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item649
            Case 650
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item650
            Case 652
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item652
            Case 654
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item654
            Case 655
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item655
            Case 656
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item656
            Case 657
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item657
            Case 658
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item658
            Case 659
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item659
            Case 660
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item660
            Case 661
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item661
            Case 663
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item663
            Case 664
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item664
            Case 665
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item665
            Case 666
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item666
            Case 667
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item667
            Case 668
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item668
            Case 669
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item669
            Case 672
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item672
            Case 673
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item673
            Case 674
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item674
            Case 675
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item675
            Case 676
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item676
            Case 677
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item677
            Case 678
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item678
            Case 681
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item681
            Case 682
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item682
            Case 683
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item683
            Case 684
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item684
            Case 685
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item685
            Case 688
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item688
            Case 689
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item689
            Case 690
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item690
            Case 693
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item693
            Case 695
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item695
            Case 696
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item696
            Case 697
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item697
            Case 698
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item698
            Case 699
                AcreditamientoIEPS10.TAR = acreditamientoIEPSTAR.Item699

        End Select
        ' lenXML is the index where the new element goes: zero for a brand new complement,
        ' otherwise the current element count. With two elements already present, lenXML is 2 and
        ' the array grows to three slots.
        If Concepto.ComplementoConcepto Is Nothing Then
            Concepto.ComplementoConcepto = New ComprobanteConceptoComplementoConcepto
        Else
            lenXML = Concepto.ComplementoConcepto.Any.Count()
        End If
        ' The serializer is built from the object's runtime type, so the root element follows that
        ' type's XML mapping.
        Dim serializer As New System.Xml.Serialization.XmlSerializer(AcreditamientoIEPS10.GetType())

        ' Registering the prefix makes the serializer write the element as aieps:… with a prefixed
        ' declaration, which is the exact text the string replace below removes.
        ns.Add("aieps", "http://www.sat.gob.mx/acreditamiento")
        serializer.Serialize(writer, AcreditamientoIEPS10, ns)

        ' This strips the xmlns declaration for the aieps prefix, so the element keeps the
        ' "aieps:" prefix, which salvaComprobante declares on the root. The search text must
        ' match the serializer's output exactly. If quoting or spacing differs, the declaration
        ' stays in.
        xmlAcreditamiento = writer.ToString().Replace("xmlns:aieps=""http://www.sat.gob.mx/acreditamiento""", "")

        ' Namespace processing is turned off on the reader so that the prefixed element still
        ' loads after its declaration was removed; with it on, the undeclared aieps prefix would
        ' make Load throw.
        Dim sr As StringReader = New StringReader(xmlAcreditamiento)
        Dim reader As XmlTextReader = New XmlTextReader(sr)
        reader.Namespaces = False
        XmlDoc.Load(reader)
        ' ReDim Preserve keeps the existing elements and adds one slot at lenXML, which then
        ' receives the parsed root element.
        ReDim Preserve Concepto.ComplementoConcepto.Any(lenXML)
        Concepto.ComplementoConcepto.Any(lenXML) = XmlDoc.DocumentElement
    End Sub
    ''' <summary>
    ''' Appends one special instruction per call, with the given code and text, and keeps earlier
    ''' instructions.
    ''' </summary>
    <WebMethod()>
    Public Sub specialInstruccionDetallistaXML(Code As Integer, Text As String)
        Dim lenSpecialInstruction As Integer = 0
        Dim lenText As Integer = 0
        ' The current count gives the index of the new slot: with none yet the instruction goes to
        ' 0, and with three already present it goes to 3.
        If Detallistas.specialInstruction Is Nothing Then
            lenSpecialInstruction = 0
        Else
            lenSpecialInstruction = Detallistas.specialInstruction.Count()
        End If
        ReDim Preserve Detallistas.specialInstruction(lenSpecialInstruction)
        Detallistas.specialInstruction(lenSpecialInstruction) = New detallistaSpecialInstruction
        ' Code 0 to 3 selects AAB, DUT, PUR or ZZZ; any other value leaves the new entry's default
        ' code.
        Select Case Code
            Case 0
                Detallistas.specialInstruction(lenSpecialInstruction).code = detallistaSpecialInstructionCode.AAB
            Case 1
                Detallistas.specialInstruction(lenSpecialInstruction).code = detallistaSpecialInstructionCode.DUT
            Case 2
                Detallistas.specialInstruction(lenSpecialInstruction).code = detallistaSpecialInstructionCode.PUR
            Case 3
                Detallistas.specialInstruction(lenSpecialInstruction).code = detallistaSpecialInstructionCode.ZZZ
        End Select
        ' The entry was just created above, so this check finds any text it already carries; if it
        ' has none, Text is stored at index 0.
        If Detallistas.specialInstruction(lenSpecialInstruction).text Is Nothing Then
            lenText = 0
        Else
            lenText = Detallistas.specialInstruction(lenSpecialInstruction).text.Count()
        End If
        ReDim Preserve Detallistas.specialInstruction(lenSpecialInstruction).text(lenText)
        Detallistas.specialInstruction(lenSpecialInstruction).text(lenText) = Text
    End Sub
    ''' <summary>
    ''' Adds a reference identification to the order identification and keeps earlier ones; the type
    ''' is always ON. The reference date belongs to the whole order identification, so each call
    ''' overwrites it and the date and flag from the last call win.
    ''' </summary>
    <WebMethod()>
    Public Sub orderIdentificationDetallistaXML(Value As String, Specified As Boolean, Fecha As Date)
        Dim lenOrderIdentification As Integer = 0
        If Detallistas.orderIdentification Is Nothing Then
            Detallistas.orderIdentification = New detallistaOrderIdentification
        End If
        If Detallistas.orderIdentification.referenceIdentification Is Nothing Then
            lenOrderIdentification = 0
        Else
            lenOrderIdentification = Detallistas.orderIdentification.referenceIdentification.Count()
        End If
        ReDim Preserve Detallistas.orderIdentification.referenceIdentification(lenOrderIdentification)
        Detallistas.orderIdentification.referenceIdentification(lenOrderIdentification) = New detallistaOrderIdentificationReferenceIdentification
        Detallistas.orderIdentification.referenceIdentification(lenOrderIdentification).type = detallistaOrderIdentificationReferenceIdentificationType.ON
        Detallistas.orderIdentification.referenceIdentification(lenOrderIdentification).Value = Value

        ' Under XmlSerializer's Specified convention, ReferenceDate is written only when
        ' ReferenceDateSpecified is True; passing False keeps the date out of the XML even though
        ' it is stored.
        Detallistas.orderIdentification.ReferenceDateSpecified = Specified
        Detallistas.orderIdentification.ReferenceDate = Fecha
    End Sub
    ''' <summary>
    ''' Appends one additional-information reference per call. type 0 to 7 maps to AAE, CK, ACE,
    ''' ATZ, DQ, IV, ON and AWR in that order, and any other number leaves the default type on the
    ''' new entry.
    ''' </summary>
    <WebMethod()>
    Public Sub AdditionalInformationDetallistaXML(type As Integer, value As String)
        Dim lenAdditionalInformation As Integer = 0
        If Detallistas.AdditionalInformation Is Nothing Then
            lenAdditionalInformation = 0
        Else
            ' Length gives the next free index, so a first call fills slot 0 and a third call
            ' fills slot 2.
            lenAdditionalInformation = Detallistas.AdditionalInformation.Length
        End If
        ReDim Preserve Detallistas.AdditionalInformation(lenAdditionalInformation)
        Detallistas.AdditionalInformation(lenAdditionalInformation) = New detallistaReferenceIdentification
        Select Case type
            Case 0
                Detallistas.AdditionalInformation(lenAdditionalInformation).type = detallistaReferenceIdentificationType.AAE
            Case 1
                Detallistas.AdditionalInformation(lenAdditionalInformation).type = detallistaReferenceIdentificationType.CK
            Case 2
                Detallistas.AdditionalInformation(lenAdditionalInformation).type = detallistaReferenceIdentificationType.ACE
            Case 3
                Detallistas.AdditionalInformation(lenAdditionalInformation).type = detallistaReferenceIdentificationType.ATZ
            Case 4
                Detallistas.AdditionalInformation(lenAdditionalInformation).type = detallistaReferenceIdentificationType.DQ
            Case 5
                Detallistas.AdditionalInformation(lenAdditionalInformation).type = detallistaReferenceIdentificationType.IV
            Case 6
                Detallistas.AdditionalInformation(lenAdditionalInformation).type = detallistaReferenceIdentificationType.ON
            Case 7
                Detallistas.AdditionalInformation(lenAdditionalInformation).type = detallistaReferenceIdentificationType.AWR
        End Select
        Detallistas.AdditionalInformation(lenAdditionalInformation).Value = value
    End Sub
    ''' <summary>
    ''' Replaces any earlier delivery note with a new one holding exactly one reference, so calling
    ''' twice keeps only the second reference. The Specified flag decides whether the date is
    ''' written, as in orderIdentificationDetallistaXML.
    ''' </summary>
    <WebMethod()>
    Public Sub deliveryNoteDetallistaXML(Referencia As String, Specified As Boolean, Fecha As Date)
        Dim lenReferenceIdentification As Integer = 0
        Detallistas.DeliveryNote = New detallistaDeliveryNote
        ' ReDim Preserve on the newly created note produces a one-slot array to hold the single
        ' reference.
        ReDim Preserve Detallistas.DeliveryNote.referenceIdentification(0)
        Detallistas.DeliveryNote.referenceIdentification(0) = Referencia
        Detallistas.DeliveryNote.ReferenceDateSpecified = Specified
        Detallistas.DeliveryNote.ReferenceDate = Fecha
    End Sub
    ''' <summary>
    ''' Replaces the buyer with a new one holding the GLN and a single contact name. The nested
    ''' contact objects are created top-down here before the name is set.
    ''' </summary>
    <WebMethod()>
    Public Sub BuyerDetallistaXML(gln As String, Contacto As String)
        Detallistas.buyer = New detallistaBuyer
        Detallistas.buyer.gln = gln
        Detallistas.buyer.contactInformation = New detallistaBuyerContactInformation
        Detallistas.buyer.contactInformation.personOrDepartmentName = New detallistaBuyerContactInformationPersonOrDepartmentName
        Detallistas.buyer.contactInformation.personOrDepartmentName.text = Contacto
    End Sub
    ''' <summary>
    ''' Replaces the seller. Type 0 selects IEPS_REFERENCE and 1 selects
    ''' SELLER_ASSIGNED_IDENTIFIER_FOR_A_PARTY; any other number leaves the new identification's
    ''' default type, while Value is still stored.
    ''' </summary>
    <WebMethod()>
    Public Sub SellerDetallistaXML(gln As String, Type As Integer, Value As String)
        Detallistas.seller = New detallistaSeller
        Detallistas.seller.gln = gln
        Detallistas.seller.alternatePartyIdentification = New detallistaSellerAlternatePartyIdentification
        Select Case Type
            Case 0
                Detallistas.seller.alternatePartyIdentification.type = detallistaSellerAlternatePartyIdentificationType.IEPS_REFERENCE
            Case 1
                Detallistas.seller.alternatePartyIdentification.type = detallistaSellerAlternatePartyIdentificationType.SELLER_ASSIGNED_IDENTIFIER_FOR_A_PARTY
        End Select
        Detallistas.seller.alternatePartyIdentification.Value = Value
    End Sub
    ''' <summary>
    ''' Replaces the ship-to party. Name, street, city and postal code are each held as one-element
    ''' arrays, so this method writes only one line of each.
    ''' </summary>
    <WebMethod()>
    Public Sub shipToDetallistaXML(gln As String, name As String, street As String, city As String, postal As String)
        Detallistas.shipTo = New detallistaShipTo
        Detallistas.shipTo.gln = gln
        ' The address is filled in a local object and attached only at the end, so
        ' Detallistas.shipTo receives it already complete.
        Dim nameAndAddress As New detallistaShipToNameAndAddress

        ReDim Preserve nameAndAddress.name(0)
        nameAndAddress.name(0) = name
        ReDim Preserve nameAndAddress.streetAddressOne(0)
        nameAndAddress.streetAddressOne(0) = street
        ReDim Preserve nameAndAddress.city(0)
        nameAndAddress.city(0) = city
        ReDim Preserve nameAndAddress.postalCode(0)
        nameAndAddress.postalCode(0) = postal
        Detallistas.shipTo.nameAndAddress = nameAndAddress
    End Sub
    ''' <summary>
    ''' Replaces the invoice creator. type 0 gives VA and 1 gives IA. Unlike shipTo, its name and
    ''' address fields are single strings rather than arrays.
    ''' </summary>
    <WebMethod()>
    Public Sub InvoiceCreatorDetallistaXML(gln As String, type As Integer, value As String, name As String, address As String, city As String, postal As String)
        Detallistas.InvoiceCreator = New detallistaInvoiceCreator
        Detallistas.InvoiceCreator.gln = gln
        Detallistas.InvoiceCreator.alternatePartyIdentification = New detallistaInvoiceCreatorAlternatePartyIdentification
        Select Case type
            Case 0
                Detallistas.InvoiceCreator.alternatePartyIdentification.type = detallistaInvoiceCreatorAlternatePartyIdentificationType.VA
            Case 1
                Detallistas.InvoiceCreator.alternatePartyIdentification.type = detallistaInvoiceCreatorAlternatePartyIdentificationType.IA
        End Select
        Detallistas.InvoiceCreator.alternatePartyIdentification.Value = value
        Detallistas.InvoiceCreator.nameAndAddress = New detallistaInvoiceCreatorNameAndAddress
        Detallistas.InvoiceCreator.nameAndAddress.name = name
        Detallistas.InvoiceCreator.nameAndAddress.streetAddressOne = address
        Detallistas.InvoiceCreator.nameAndAddress.city = city
        Detallistas.InvoiceCreator.nameAndAddress.postalCode = postal
    End Sub
    ''' <summary>
    ''' Builds a fresh one-element array, so any customs entries set earlier are discarded and
    ''' exactly one, with the given GLN, remains.
    ''' </summary>
    <WebMethod()>
    Public Sub CustomsDetallistaXML(gln As String)
        Dim Customs(0) As detallistaCustoms
        Customs(0) = New detallistaCustoms
        Customs(0).gln = gln
        Detallistas.Customs = Customs
    End Sub
    ''' <summary>
    ''' Appends one currency entry per call and keeps earlier ones. moneda 0, 1 and 2 pick MXN, XEU
    ''' and USD; Funcion 0, 1 and 2 pick the billing, price and payment role.
    ''' </summary>
    <WebMethod()>
    Public Sub CurrencyDetallistaXML(moneda As Integer, Funcion As Integer, Specified As Boolean, Tipo As Decimal)
        Dim lenCurrency As Integer = 0
        If Detallistas.currency Is Nothing Then
            lenCurrency = 0
        Else
            lenCurrency = Detallistas.currency.Count()
        End If
        ReDim Preserve Detallistas.currency(lenCurrency)
        Detallistas.currency(lenCurrency) = New detallistaCurrency
        Select Case moneda
            Case 0
                Detallistas.currency(lenCurrency).currencyISOCode = detallistaCurrencyCurrencyISOCode.MXN
            Case 1
                Detallistas.currency(lenCurrency).currencyISOCode = detallistaCurrencyCurrencyISOCode.XEU
            Case 2
                Detallistas.currency(lenCurrency).currencyISOCode = detallistaCurrencyCurrencyISOCode.USD
        End Select
        ' The function array always has exactly one slot. Assigning Nothing first resets it to the
        ' enum's zero value, which is what remains when Funcion is outside 0 to 2.
        ReDim Preserve Detallistas.currency(lenCurrency).currencyFunction(0)
        Detallistas.currency(lenCurrency).currencyFunction(0) = Nothing
        Select Case Funcion
            Case 0
                Detallistas.currency(lenCurrency).currencyFunction(0) = detallistaCurrencyCurrencyFunction.BILLING_CURRENCY
            Case 1
                Detallistas.currency(lenCurrency).currencyFunction(0) = detallistaCurrencyCurrencyFunction.PRICE_CURRENCY
            Case 2
                Detallistas.currency(lenCurrency).currencyFunction(0) = detallistaCurrencyCurrencyFunction.PAYMENT_CURRENCY
        End Select
        ' The exchange rate is always stored, but rateOfChangeSpecified decides whether it is
        ' written; with Specified False, Tipo stays out of the XML.
        Detallistas.currency(lenCurrency).rateOfChangeSpecified = Specified
        Detallistas.currency(lenCurrency).rateOfChange = Tipo
    End Sub
    ''' <summary>
    ''' Replaces the payment terms as a whole. The RelationTime argument is not read: the relation
    ''' time is always REFERENCE_AFTER, and only its Specified flag comes from the caller.
    ''' </summary>
    <WebMethod()>
    Public Sub PaymentTermsDetallistaXML(TermsEvent As Integer, RelationTime As Integer, RelationTimeSpecified As Boolean, NetPayment As Integer, Period As String, Discount As Integer, Percentage As String)
        Detallistas.paymentTerms = New detallistaPaymentTerms
        ' Assigning Nothing to an enum property stores its zero value, which stays in place when
        ' TermsEvent is neither 0 nor 1.
        Detallistas.paymentTerms.paymentTermsEvent = Nothing
        Select Case TermsEvent
            Case 0
                Detallistas.paymentTerms.paymentTermsEvent = detallistaPaymentTermsPaymentTermsEvent.DATE_OF_INVOICE
            Case 1
                Detallistas.paymentTerms.paymentTermsEvent = detallistaPaymentTermsPaymentTermsEvent.EFFECTIVE_DATE
        End Select
        Detallistas.paymentTerms.PaymentTermsRelationTime = Nothing
        Detallistas.paymentTerms.PaymentTermsRelationTimeSpecified = RelationTimeSpecified

        Detallistas.paymentTerms.PaymentTermsRelationTime = detallistaPaymentTermsPaymentTermsRelationTime.REFERENCE_AFTER

        Detallistas.paymentTerms.netPayment = New detallistaPaymentTermsNetPayment

        ' NetPayment 0 to 2 selects BASIC_NET, END_OF_MONTH or BASIC_DISCOUNT_OFFERED; other
        ' values keep the new object's default.
        Select Case NetPayment
            Case 0
                Detallistas.paymentTerms.netPayment.netPaymentTermsType = detallistaPaymentTermsNetPaymentNetPaymentTermsType.BASIC_NET
            Case 1
                Detallistas.paymentTerms.netPayment.netPaymentTermsType = detallistaPaymentTermsNetPaymentNetPaymentTermsType.END_OF_MONTH
            Case 2
                Detallistas.paymentTerms.netPayment.netPaymentTermsType = detallistaPaymentTermsNetPaymentNetPaymentTermsType.BASIC_DISCOUNT_OFFERED
        End Select

        ' The due period is always counted in days. Period is passed as text, so a value such as
        ' "30" goes into the XML unchanged and is not checked as a number.
        Detallistas.paymentTerms.netPayment.paymentTimePeriod = New detallistaPaymentTermsNetPaymentPaymentTimePeriod
        Detallistas.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue = New detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDue
        Detallistas.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue.timePeriod = detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDueTimePeriod.DAYS '@timePeriod
        Detallistas.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue.value = Period '@value de timePeriodDue

        ' Discount 0 means an allowance for payment on time and 1 means a sanction. Percentage is
        ' stored as the caller's string, with no parsing or range check.
        Detallistas.paymentTerms.discountPayment = New detallistaPaymentTermsDiscountPayment
        Select Case Discount
            Case 0
                Detallistas.paymentTerms.discountPayment.discountType = detallistaPaymentTermsDiscountPaymentDiscountType.ALLOWANCE_BY_PAYMENT_ON_TIME
            Case 1
                Detallistas.paymentTerms.discountPayment.discountType = detallistaPaymentTermsDiscountPaymentDiscountType.SANCTION
        End Select
        Detallistas.paymentTerms.discountPayment.percentage = Percentage
    End Sub
    ''' <summary>
    ''' Sets shipmentDetail to a new, empty object and replaces any earlier one; no fields are
    ''' filled here.
    ''' </summary>
    <WebMethod()>
    Public Sub shipmentDetailDetallistaXML()
        Dim shipmentDetail As New detallistaShipmentDetail
        Detallistas.shipmentDetail = New detallistaShipmentDetail

    End Sub
End Class
