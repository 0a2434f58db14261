' Builds the retail (Detallistas) and INE complement objects held by the class, one call at a
' time. Each add method grows an array by one slot with ReDim Preserve and fills the new element
' from integer or string codes mapped onto enums. For INE, the add methods return the new
' element's index so later calls can address it. The INE path needs a fixed order: complementoINE
' creates the shared ine object, agregarEntidadINE appends entities to it, and
' agregarEntidadContabilidadINE attaches accounting ids to the entity chosen by the index the
' previous call returned. Each Specified flag is copied through so serialization knows which
' optional values to write.
Imports System
Imports System.Math
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.Serialization
Imports Reportes.CReportes
Imports SSLMain
Imports Newtonsoft.Json
Imports System.Linq

Partial Public Class CFDI33

    ''' <summary>
    ''' Appends one total allowance or charge entry to Detallistas.TotalAllowanceCharge. Detallistas
    ''' itself must already exist, since only its array is checked for Nothing. Codes outside the
    ''' handled ranges (0–1 for the type, 0–28 for the service) match no Case and leave that field
    ''' at its enum default.
    ''' </summary>
    Public Sub TotalAllowanceChargeDetallistaXML(allowanceOrChargeType As Integer, specialServicesTypeSpecified As Boolean, specialServicesType As Integer, AmountSpecified As Boolean, Amount As String)
        Dim cuantosTotalAllowanceCharge As Integer
        ' A Nothing array counts as zero entries, so the first call creates a one-element array.
        If Detallistas.TotalAllowanceCharge Is Nothing Then
            cuantosTotalAllowanceCharge = 0
        Else
            cuantosTotalAllowanceCharge = Detallistas.TotalAllowanceCharge.Count()
        End If

        ' ReDim takes the upper bound, not the length. With 2 existing entries, ReDim Preserve (2)
        ' yields three slots, keeps indexes 0 and 1, and leaves index 2 empty for the new element.
        ' Each call copies the whole array.
        ReDim Preserve Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge)
        ' The new slot holds Nothing until it is assigned here, and every property set below
        ' targets this last element.
        Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge) = New detallistaTotalAllowanceCharge

        ' 0 gives ALLOWANCE and 1 gives CHARGE.
        Select Case allowanceOrChargeType
            Case 0
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).allowanceOrChargeType = detallistaTotalAllowanceChargeAllowanceOrChargeType.ALLOWANCE
            Case 1
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).allowanceOrChargeType = detallistaTotalAllowanceChargeAllowanceOrChargeType.CHARGE
        End Select

        ' The service code below is stored even when this flag is False.
        Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesTypeSpecified = specialServicesTypeSpecified

        ' Integer codes 0 to 28 map in sequence onto the service enum members, so callers must use
        ' this same numbering. For example, 3 stores ABZ and 16 stores ZZZ.
        Select Case specialServicesType
            Case 0
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.AA
            Case 1
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.ADS
            Case 2
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.ADO
            Case 3
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.ABZ
            Case 4
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.DA
            Case 5
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.EAA
            Case 6
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.PI
            Case 7
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.TAE
            Case 8
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.SAB
            Case 9
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.RAA
            Case 10
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.PAD
            Case 11
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.FG
            Case 12
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.FA
            Case 13
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.TD
            Case 14
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.TS
            Case 15
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.TX
            Case 16
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.ZZZ
            Case 17
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.VAB
            Case 18
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.UM
            Case 19
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.DI
            Case 20
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.ADT
            Case 21
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.AJ
            Case 22
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.CAC
            Case 23
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.COD
            Case 24
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.EAB
            Case 25
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.FC
            Case 26
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.FI
            Case 27
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.HD
            Case 28
                Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).specialServicesType = detallistaTotalAllowanceChargeSpecialServicesType.QD
        End Select

        ' As with the services flag, Amount is serialized only when this is True, and the value is
        ' converted only then.
        Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).AmountSpecified = AmountSpecified
        If AmountSpecified Then
            ' CDec parses with the current culture and throws if Amount is not a number. In that
            ' case the entry has already been appended and stays in the array with Amount unset.
            Detallistas.TotalAllowanceCharge(cuantosTotalAllowanceCharge).Amount = CDec(Amount)
        End If
    End Sub

    ''' <summary>
    ''' Returns a message string rather than a Boolean: "Ok." when the shared RFC.EsRFCValido check
    ''' passes, otherwise a Spanish error text.
    ''' </summary>
    Public Function validaRFC(sRFC As String) As String
        Dim MyRFC As New RFC
        If RFC.EsRFCValido(sRFC) = True Then
            validaRFC = "Ok."
        Else
            validaRFC = "RFC es invalido"
        End If
    End Function

    ''' <summary>
    ''' Creates the shared ine object on first use and sets its header values. It must run before
    ''' agregarEntidadINE, which dereferences ine without checking. Calling it again updates the
    ''' same object instead of replacing it, so entities added earlier stay attached.
    ''' </summary>
    Public Sub complementoINE(idContabilidad As Integer, TipoComite As Integer, TipoProceso As String, IdContabilidadSpecified As Boolean, TipoComiteSpecified As Boolean)
        If ine Is Nothing Then
            ine = New INE
        End If

        ' IdContabilidad is only touched when specified, so a repeat call with the flag False
        ' keeps the previous id.
        If IdContabilidadSpecified = True Then
            ine.IdContabilidadSpecified = True
            ine.IdContabilidad = idContabilidad
        End If

        ' The flag is only ever raised here, never cleared, so once True it stays True on later
        ' calls.
        If TipoComiteSpecified = True Then
            ine.TipoComiteSpecified = True
        End If

        ' TipoComite is assigned whenever it is 0, 1 or 2, regardless of TipoComiteSpecified. The
        ' flag only controls whether XmlSerializer writes it.
        If TipoComite = 0 Then
            ine.TipoComite = INETipoComite.EjecutivoNacional
        End If

        If TipoComite = 1 Then
            ine.TipoComite = INETipoComite.EjecutivoEstatal
        End If

        If TipoComite = 2 Then
            ine.TipoComite = INETipoComite.DirectivoEstatal
        End If

        ' TipoProceso must match one of these three literals, accents included. Any other text
        ' leaves the previous or default value in place.
        If TipoProceso = "Campaña" Then
            ine.TipoProceso = INETipoProceso.Campaña
        End If

        If TipoProceso = "Ordinario" Then
            ine.TipoProceso = INETipoProceso.Ordinario
        End If

        If TipoProceso = "Precampaña" Then
            ine.TipoProceso = INETipoProceso.Precampaña
        End If

    End Sub

    ''' <summary>
    ''' Appends one entity to ine.Entidad and returns its zero-based index: the first call returns 0
    ''' and the second returns 1. That index is the nEntidad argument that
    ''' agregarEntidadContabilidadINE expects.
    ''' </summary>
    Public Function agregarEntidadINE(ambito As Integer, claveDeEntidad As String, AmbitoSpecified As Boolean) As Integer
        Dim cuantosEntidades As Integer = 0
        If ine.Entidad Is Nothing Then
            cuantosEntidades = 0
        Else
            cuantosEntidades = ine.Entidad.Count()
        End If
        ' Uses the same one-slot growth as the detallista list; the count read above becomes the
        ' new element's index.
        ReDim Preserve ine.Entidad(cuantosEntidades)
        ine.Entidad(cuantosEntidades) = New INEEntidad
        ine.Entidad(cuantosEntidades).AmbitoSpecified = AmbitoSpecified

        ' Ambito 0 is Local and 1 is Federal. Other values leave the enum default, while
        ' AmbitoSpecified is still copied as given.
        If ambito = 0 Then
            ine.Entidad(cuantosEntidades).Ambito = INEEntidadAmbito.Local
        End If
        If ambito = 1 Then
            ine.Entidad(cuantosEntidades).Ambito = INEEntidadAmbito.Federal
        End If


        ' Accepts either the short code or the full state name, upper case and without accents.
        ' CDMX, CIUDAD DE MEXICO and DF all map to DIF, and two spellings are accepted for TLA.
        ' Unmatched text leaves ClaveEntidad at its enum default.
        Select Case claveDeEntidad
            Case "AGU", "AGUASCALIENTES"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.AGU
            Case "BCN", "BAJA CALIFORNIA NORTE"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.BCN
            Case "BCS", "BAJA CALIFORNIA SUR"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.BCS
            Case "CAM", "CAMPECHE"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.CAM
            Case "CHH", "CHIHUAHUA"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.CHH
            Case "CHP", "CHIAPAS"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.CHP
            Case "COA", "COAHUILA"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.COA
            Case "COL", "COLIMA"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.COL
            Case "CDMX", "CIUDAD DE MEXICO", "DF"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.DIF
            Case "DUR", "DURANGO"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.DUR
            Case "GUA", "GUANAJUATO"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.GUA
            Case "GRO", "GUERRERO"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.GRO
            Case "HID", "HIDALGO"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.HID
            Case "JAL", "JALISCO"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.JAL
            Case "MEX", "ESTADO DE MEXICO"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.MEX
            Case "MIC", "MICHOACAN"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.MIC
            Case "MOR", "MORELOS"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.MOR
            Case "NAY", "NAYARIT"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.NAY
            Case "NLE", "NUEVO LEON"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.NLE
            Case "OAX", "OAXACA"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.OAX
            Case "PUE", "PUEBLA"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.PUE
            Case "QTO", "QUERETARO"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.QTO
            Case "ROO", "QUINTANA ROO"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.ROO
            Case "SLP", "SAN LUIS POTOSI"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.SLP
            Case "SIN", "SINALOA"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.SIN
            Case "SON", "SONORA"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.SON
            Case "TAB", "TABASCO"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.TAB
            Case "TAM", "TAMAULIPAS"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.TAM
            Case "TLA", "TLAXACALA", "TLAXCALA"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.TLA
            Case "VER", "VERACRUZ"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.VER
            Case "YUC", "YUCATAN"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.YUC
            Case "ZAC", "ZACATECAS"
                ine.Entidad(cuantosEntidades).ClaveEntidad = t_ClaveEntidad.ZAC
        End Select


        ' The index is returned even when the key did not match, so the result alone does not
        ' reveal an unrecognised entity.
        agregarEntidadINE = cuantosEntidades

    End Function


    ''' <summary>
    ''' Attaches one accounting id to the entity at nEntidad and returns its index within that
    ''' entity's list. nEntidad must be an index already returned by agregarEntidadINE; a larger
    ''' value raises IndexOutOfRangeException, and ine must exist. No return type is declared, so
    ''' the Integer result comes back as Object.
    ''' </summary>
    Public Function agregarEntidadContabilidadINE(nEntidad As Integer, idContabilidad As Integer)
        Dim cuantosContabilidades As Integer = 0
        If ine.Entidad(nEntidad).Contabilidad Is Nothing Then
            cuantosContabilidades = 0
        Else
            cuantosContabilidades = ine.Entidad(nEntidad).Contabilidad.Count()
        End If
        ' Each entity keeps its own Contabilidad array, so indexes restart at 0 per entity. For
        ' example, adding two ids to entity 0 and then one to entity 1 returns 0, 1, then 0.
        ReDim Preserve ine.Entidad(nEntidad).Contabilidad(cuantosContabilidades)
        ine.Entidad(nEntidad).Contabilidad(cuantosContabilidades) = New INEEntidadContabilidad
        ine.Entidad(nEntidad).Contabilidad(cuantosContabilidades).IdContabilidad = idContabilidad

        agregarEntidadContabilidadINE = cuantosContabilidades
    End Function

End Class
