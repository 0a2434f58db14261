' Fills the payroll receiver section of the shared nomina object from plain strings, numbers,
' flags and a date, turning text codes into Nomina12 enumeration members. The one method creates
' nomina.Receptor on first use and otherwise overwrites fields of the receiver already there, so
' repeated calls land on the same object rather than on a fresh one. Free-text fields pass through
' Ad before they are assigned, while coded fields go through chains of independent If tests or a
' Select Case. Each optional part arrives with a Boolean that is copied into the matching
' Specified property, and the optional value itself is read only when that Boolean is True.
Imports Newtonsoft.Json
Imports Reportes
Imports CFDI33.Nomina12

Partial Public Class CFDI33


    ''' <summary>
    ''' Each Boolean ...Specified parameter decides whether the optional value after it is applied.
    ''' Code strings are matched after trimming and lowercasing, except tipoRegimen, which must
    ''' match exactly. A code that matches no branch leaves its target property as it was. On a
    ''' newly created receiver that means the enumeration's default member; on a reused one it means
    ''' whatever an earlier call stored. Nothing is returned, and the only effect is on
    ''' nomina.Receptor.
    ''' </summary>
    Public Sub agregaReceptor(curp As String, NumSeguridadSocial As String, FechaInicioRelLaboral As Date, antiguedad As String, tipocontrato As String, sindicalizadoSpecified As Boolean, sindicalizado As Boolean, TipoJornadaSpecified As Boolean, tipoJornada As String, tipoRegimen As String, numeroEmpleado As String, departamento As String, puesto As String, RiesgoPuestoSpecified As Boolean, riesgoPuesto As Integer, periodicidadPago As String, BancoSpecified As Boolean, banco As String, cuentaBancaria As String, SalarioBaseCotAporSpecified As Boolean, SalarioBaseCotApor As Double, SalarioDiarioIntegradoSpecified As Boolean, SalarioDiarioIntegrado As Double, claveEntFed As String)


        ' Any exception ends the method and reaches the caller. Fields assigned before the failing
        ' step keep their new values and the rest keep their old ones. A Nothing string argument
        ' such as tipocontrato, tipoJornada, periodicidadPago, banco or claveEntFed fails at its
        ' Trim or ToLower call, so every assignment after that point is skipped. If nomina itself
        ' is Nothing, nothing is set at all.
        Try
            ' An existing receiver is reused so that values set on it earlier survive for every
            ' field this method does not reach. A new NominaReceptor is made only when none
            ' exists, and its enum properties then hold their defaults until a branch below sets
            ' them.
            If nomina.Receptor Is Nothing Then
                nomina.Receptor = New NominaReceptor()
            End If

            ' Curp and NumSeguridadSocial are always overwritten with whatever Ad returns, even
            ' for an empty argument; no length or format check is made here.
            nomina.Receptor.Curp = Ad(curp)
            nomina.Receptor.NumSeguridadSocial = Ad(NumSeguridadSocial)

            ' The flag is raised before the date is converted, so if the conversion on the next
            ' line throws, the receiver ends with FechaInicioRelLaboralSpecified True but still
            ' holds its previous date.
            nomina.Receptor.FechaInicioRelLaboralSpecified = True
            ' The Date is turned into text by CStr, passed through Ad and parsed back by CDate.
            ' CStr and CDate both follow the current culture's date format, so the round trip
            ' gives back a Date only if Ad's result stays in a form CDate can parse. For example,
            ' text written with the day before the month is read back as the same day only under a
            ' culture that also puts the day first.
            nomina.Receptor.FechaInicioRelLaboral = CDate(Ad(CStr(FechaInicioRelLaboral)))

            ' Antigüedad is stored as text exactly as Ad returns it. Nothing here derives it from
            ' FechaInicioRelLaboral, so the two values agree only if the caller passes matching
            ' ones.
            nomina.Receptor.Antigüedad = Ad(antiguedad)

            ' TipoContrato has no Specified flag, so this chain runs on every call. All eleven
            ' tests are evaluated even after a match, each recomputing ToLower and Trim; because
            ' the codes are distinct, at most one assigns. Input " 03 " trims to "03" and selects
            ' Item03. Input "3" or "11" matches nothing, and the property keeps its old value.
            ' Lowercasing has no effect on these digit codes.
            If tipocontrato.ToLower.Trim = "01" Then nomina.Receptor.TipoContrato = Nomina12.c_TipoContrato.Item01
            If tipocontrato.ToLower.Trim = "02" Then nomina.Receptor.TipoContrato = Nomina12.c_TipoContrato.Item02
            If tipocontrato.ToLower.Trim = "03" Then nomina.Receptor.TipoContrato = Nomina12.c_TipoContrato.Item03
            If tipocontrato.ToLower.Trim = "04" Then nomina.Receptor.TipoContrato = Nomina12.c_TipoContrato.Item04
            If tipocontrato.ToLower.Trim = "05" Then nomina.Receptor.TipoContrato = Nomina12.c_TipoContrato.Item05
            If tipocontrato.ToLower.Trim = "06" Then nomina.Receptor.TipoContrato = Nomina12.c_TipoContrato.Item06
            If tipocontrato.ToLower.Trim = "07" Then nomina.Receptor.TipoContrato = Nomina12.c_TipoContrato.Item07
            If tipocontrato.ToLower.Trim = "08" Then nomina.Receptor.TipoContrato = Nomina12.c_TipoContrato.Item08
            If tipocontrato.ToLower.Trim = "09" Then nomina.Receptor.TipoContrato = Nomina12.c_TipoContrato.Item09
            If tipocontrato.ToLower.Trim = "10" Then nomina.Receptor.TipoContrato = Nomina12.c_TipoContrato.Item10
            If tipocontrato.ToLower.Trim = "99" Then nomina.Receptor.TipoContrato = Nomina12.c_TipoContrato.Item99


            ' Sindicalizado is optional. Only when sindicalizadoSpecified is True does the Boolean
            ' sindicalizado matter: True maps to Sí and False maps to No.
            If sindicalizadoSpecified = True Then

                nomina.Receptor.SindicalizadoSpecified = True

                If sindicalizado = True Then
                    nomina.Receptor.Sindicalizado = Nomina12.NominaReceptorSindicalizado.Sí
                Else
                    nomina.Receptor.Sindicalizado = Nomina12.NominaReceptorSindicalizado.No
                End If
            Else

                ' With the flag off, the stored Sindicalizado value is not touched, and only the
                ' Specified property marks it as absent. The same pattern holds below for
                ' TipoJornada, RiesgoPuesto, Banco and the two salary values.
                nomina.Receptor.SindicalizadoSpecified = False

            End If
            ' tipoJornada is read only inside this branch, so a Nothing tipoJornada causes no
            ' error when TipoJornadaSpecified is False. When the flag is True but the code matches
            ' none of the tests, TipoJornadaSpecified ends True while TipoJornada keeps its
            ' earlier or default value.
            If TipoJornadaSpecified = True Then
                nomina.Receptor.TipoJornadaSpecified = True

                ' The accepted codes here are 01 to 08 plus 99. There is no 09 or 10 branch as in
                ' the contract chain, so "09" sets the Specified flag but leaves TipoJornada
                ' unchanged.
                If tipoJornada.ToLower.Trim = "01" Then nomina.Receptor.TipoJornada = Nomina12.c_TipoJornada.Item01
                If tipoJornada.ToLower.Trim = "02" Then nomina.Receptor.TipoJornada = Nomina12.c_TipoJornada.Item02
                If tipoJornada.ToLower.Trim = "03" Then nomina.Receptor.TipoJornada = Nomina12.c_TipoJornada.Item03
                If tipoJornada.ToLower.Trim = "04" Then nomina.Receptor.TipoJornada = Nomina12.c_TipoJornada.Item04
                If tipoJornada.ToLower.Trim = "05" Then nomina.Receptor.TipoJornada = Nomina12.c_TipoJornada.Item05
                If tipoJornada.ToLower.Trim = "06" Then nomina.Receptor.TipoJornada = Nomina12.c_TipoJornada.Item06
                If tipoJornada.ToLower.Trim = "07" Then nomina.Receptor.TipoJornada = Nomina12.c_TipoJornada.Item07
                If tipoJornada.ToLower.Trim = "08" Then nomina.Receptor.TipoJornada = Nomina12.c_TipoJornada.Item08
                If tipoJornada.ToLower.Trim = "99" Then nomina.Receptor.TipoJornada = Nomina12.c_TipoJornada.Item99

            Else
                nomina.Receptor.TipoJornadaSpecified = False
            End If


            ' Unlike the other coded fields, tipoRegimen is matched exactly, with no Trim or
            ' ToLower, and Case Else gives every call a value. So "02", " 02", "01" and an empty
            ' string all end as Item02. Nothing ends as Item02 too, because Visual Basic compares
            ' a Nothing string as equal to an empty one, so this step cannot throw on a Nothing
            ' argument.
            Select Case tipoRegimen
                Case "02"
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item02
                Case "03"
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item03
                Case "04"
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item04
                Case "05"
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item05
                Case "06"
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item06
                Case "07"
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item07
                Case "08"
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item08
                Case "09"
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item09
                Case "10"
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item10
                Case "11"
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item11
                Case "99"
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item99
                Case Else
                    nomina.Receptor.TipoRegimen = Nomina12.c_TipoRegimen.Item02
            End Select

            ' NumEmpleado, Departamento and Puesto are set unconditionally through Ad, so each
            ' call replaces whatever the receiver held for them, including with empty text.
            nomina.Receptor.NumEmpleado = Ad(numeroEmpleado)

            nomina.Receptor.Departamento = Ad(departamento)

            nomina.Receptor.Puesto = Ad(puesto)

            ' riesgoPuesto is an Integer compared with 1 through 5. Values such as 0, -1 or 6
            ' leave RiesgoPuesto unchanged even though RiesgoPuestoSpecified has just been set
            ' True. When the flag is False, the integer is ignored entirely.
            If RiesgoPuestoSpecified = True Then
                nomina.Receptor.RiesgoPuestoSpecified = True

                If riesgoPuesto = 1 Then nomina.Receptor.RiesgoPuesto = Nomina12.c_RiesgoPuesto.Item1
                If riesgoPuesto = 2 Then nomina.Receptor.RiesgoPuesto = Nomina12.c_RiesgoPuesto.Item2
                If riesgoPuesto = 3 Then nomina.Receptor.RiesgoPuesto = Nomina12.c_RiesgoPuesto.Item3
                If riesgoPuesto = 4 Then nomina.Receptor.RiesgoPuesto = Nomina12.c_RiesgoPuesto.Item4
                If riesgoPuesto = 5 Then nomina.Receptor.RiesgoPuesto = Nomina12.c_RiesgoPuesto.Item5

            Else
                nomina.Receptor.RiesgoPuestoSpecified = False

            End If

            ' PeriodicidadPago has no Specified flag, so periodicidadPago is always read and a
            ' Nothing value throws here. Trim runs before ToLower, the reverse of the earlier
            ' chains, which gives the same result for digit codes. For example, "04 " selects
            ' Item04, while "10" matches nothing and leaves the property as it was.
            If periodicidadPago.Trim.ToLower = "01" Then nomina.Receptor.PeriodicidadPago = Nomina12.c_PeriodicidadPago.Item01
            If periodicidadPago.Trim.ToLower = "02" Then nomina.Receptor.PeriodicidadPago = Nomina12.c_PeriodicidadPago.Item02
            If periodicidadPago.Trim.ToLower = "03" Then nomina.Receptor.PeriodicidadPago = Nomina12.c_PeriodicidadPago.Item03
            If periodicidadPago.Trim.ToLower = "04" Then nomina.Receptor.PeriodicidadPago = Nomina12.c_PeriodicidadPago.Item04
            If periodicidadPago.Trim.ToLower = "05" Then nomina.Receptor.PeriodicidadPago = Nomina12.c_PeriodicidadPago.Item05
            If periodicidadPago.Trim.ToLower = "06" Then nomina.Receptor.PeriodicidadPago = Nomina12.c_PeriodicidadPago.Item06
            If periodicidadPago.Trim.ToLower = "07" Then nomina.Receptor.PeriodicidadPago = Nomina12.c_PeriodicidadPago.Item07
            If periodicidadPago.Trim.ToLower = "08" Then nomina.Receptor.PeriodicidadPago = Nomina12.c_PeriodicidadPago.Item08
            If periodicidadPago.Trim.ToLower = "09" Then nomina.Receptor.PeriodicidadPago = Nomina12.c_PeriodicidadPago.Item09
            If periodicidadPago.Trim.ToLower = "99" Then nomina.Receptor.PeriodicidadPago = Nomina12.c_PeriodicidadPago.Item99

            ' banco is read only when BancoSpecified is True. The code must be three-digit text
            ' with its leading zeros: "002" selects Item002, while "2" matches no test and leaves
            ' Banco as it was with BancoSpecified True. Every test below recomputes
            ' banco.Trim.ToLower, and all of them run even after a match.
            If BancoSpecified Then

                nomina.Receptor.BancoSpecified = True
                If banco.Trim.ToLower = "002" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item002
                If banco.Trim.ToLower = "006" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item006
                If banco.Trim.ToLower = "009" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item009
                If banco.Trim.ToLower = "012" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item012
                If banco.Trim.ToLower = "014" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item014
                If banco.Trim.ToLower = "019" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item019
                If banco.Trim.ToLower = "021" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item021
                If banco.Trim.ToLower = "030" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item030
                If banco.Trim.ToLower = "032" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item032
                If banco.Trim.ToLower = "036" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item036
                If banco.Trim.ToLower = "037" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item037
                If banco.Trim.ToLower = "042" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item042
                If banco.Trim.ToLower = "044" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item044
                If banco.Trim.ToLower = "058" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item058
                If banco.Trim.ToLower = "059" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item059
                If banco.Trim.ToLower = "060" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item060
                If banco.Trim.ToLower = "062" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item062
                If banco.Trim.ToLower = "072" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item072
                If banco.Trim.ToLower = "102" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item102
                If banco.Trim.ToLower = "103" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item103
                If banco.Trim.ToLower = "106" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item106
                If banco.Trim.ToLower = "108" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item108
                If banco.Trim.ToLower = "110" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item110
                If banco.Trim.ToLower = "112" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item112
                If banco.Trim.ToLower = "113" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item113
                If banco.Trim.ToLower = "116" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item116
                If banco.Trim.ToLower = "124" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item124
                If banco.Trim.ToLower = "126" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item126
                If banco.Trim.ToLower = "127" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item127
                If banco.Trim.ToLower = "128" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item128
                If banco.Trim.ToLower = "129" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item129
                If banco.Trim.ToLower = "130" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item130
                If banco.Trim.ToLower = "131" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item131
                If banco.Trim.ToLower = "132" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item132
                If banco.Trim.ToLower = "133" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item133
                If banco.Trim.ToLower = "134" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item134
                If banco.Trim.ToLower = "135" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item135
                If banco.Trim.ToLower = "136" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item136
                If banco.Trim.ToLower = "137" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item137
                If banco.Trim.ToLower = "138" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item138
                If banco.Trim.ToLower = "139" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item139
                If banco.Trim.ToLower = "140" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item140
                If banco.Trim.ToLower = "141" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item141
                If banco.Trim.ToLower = "143" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item143
                If banco.Trim.ToLower = "145" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item145
                If banco.Trim.ToLower = "166" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item166
                If banco.Trim.ToLower = "168" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item168
                If banco.Trim.ToLower = "600" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item600
                If banco.Trim.ToLower = "601" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item601
                If banco.Trim.ToLower = "602" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item602
                If banco.Trim.ToLower = "605" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item605
                If banco.Trim.ToLower = "606" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item606
                If banco.Trim.ToLower = "607" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item607
                If banco.Trim.ToLower = "608" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item608
                If banco.Trim.ToLower = "610" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item610
                If banco.Trim.ToLower = "614" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item614
                If banco.Trim.ToLower = "615" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item615
                If banco.Trim.ToLower = "616" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item616
                If banco.Trim.ToLower = "617" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item617
                If banco.Trim.ToLower = "618" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item618
                If banco.Trim.ToLower = "619" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item619
                If banco.Trim.ToLower = "620" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item620
                If banco.Trim.ToLower = "621" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item621
                If banco.Trim.ToLower = "622" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item622
                If banco.Trim.ToLower = "623" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item623
                If banco.Trim.ToLower = "626" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item626
                If banco.Trim.ToLower = "627" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item627
                If banco.Trim.ToLower = "628" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item628
                If banco.Trim.ToLower = "629" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item629
                If banco.Trim.ToLower = "630" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item630
                If banco.Trim.ToLower = "631" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item631
                If banco.Trim.ToLower = "632" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item632
                If banco.Trim.ToLower = "633" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item633
                If banco.Trim.ToLower = "634" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item634
                If banco.Trim.ToLower = "636" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item636
                If banco.Trim.ToLower = "637" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item637
                If banco.Trim.ToLower = "638" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item638
                If banco.Trim.ToLower = "642" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item642
                If banco.Trim.ToLower = "646" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item646
                If banco.Trim.ToLower = "647" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item647
                If banco.Trim.ToLower = "648" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item648
                If banco.Trim.ToLower = "649" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item649
                If banco.Trim.ToLower = "651" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item651
                If banco.Trim.ToLower = "652" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item652
                If banco.Trim.ToLower = "653" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item653
                If banco.Trim.ToLower = "655" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item655
                If banco.Trim.ToLower = "656" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item656
                If banco.Trim.ToLower = "659" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item659
                If banco.Trim.ToLower = "901" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item901
                If banco.Trim.ToLower = "902" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item902
                ' This test comes after 901 and 902 rather than in numeric order. The tests are
                ' independent and their codes are distinct, so the order has no effect on the
                ' result.
                If banco.Trim.ToLower = "670" Then nomina.Receptor.Banco = Nomina12.c_Banco.Item670

            Else
                nomina.Receptor.BancoSpecified = False
            End If

            ' CuentaBancaria is written whether or not a bank was given, so passing BancoSpecified
            ' as False neither clears nor skips the account text.
            nomina.Receptor.CuentaBancaria = Ad(cuentaBancaria)

            ' The Double is copied as received, with no rounding or sign check here, so 123.456 is
            ' stored as 123.456. When the flag is False, the argument is ignored and only the
            ' Specified property changes.
            If SalarioBaseCotAporSpecified = True Then
                nomina.Receptor.SalarioBaseCotAporSpecified = True
                nomina.Receptor.SalarioBaseCotApor = SalarioBaseCotApor
            Else
                nomina.Receptor.SalarioBaseCotAporSpecified = False
            End If

            ' This follows the same pattern as the contribution base salary. When
            ' SalarioDiarioIntegradoSpecified is False, the Double argument is ignored and
            ' SalarioDiarioIntegrado keeps its earlier value, while the Specified property marks
            ' it as absent.
            If SalarioDiarioIntegradoSpecified = True Then
                nomina.Receptor.SalarioDiarioIntegradoSpecified = True
                nomina.Receptor.SalarioDiarioIntegrado = SalarioDiarioIntegrado
            Else
                nomina.Receptor.SalarioDiarioIntegradoSpecified = False
            End If

            ' claveEntFed has no Specified flag and is always read, so Nothing throws here. The
            ' input is trimmed and lowercased, then compared with lowercase codes, so " Jal " and
            ' "JAL" both select c_Estado.JAL. This first group of 32 tests holds three-letter
            ' codes. The 63 tests of the second group hold two-letter codes, so a code from one
            ' group can never match a test in the other.
            If claveEntFed.Trim.ToLower = "agu" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.AGU
            If claveEntFed.Trim.ToLower = "bcn" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.BCN
            If claveEntFed.Trim.ToLower = "bcs" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.BCS
            If claveEntFed.Trim.ToLower = "cam" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.CAM
            If claveEntFed.Trim.ToLower = "chp" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.CHP
            If claveEntFed.Trim.ToLower = "chh" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.CHH
            If claveEntFed.Trim.ToLower = "coa" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.COA
            If claveEntFed.Trim.ToLower = "col" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.COL
            If claveEntFed.Trim.ToLower = "dif" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.DIF
            If claveEntFed.Trim.ToLower = "dur" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.DUR
            If claveEntFed.Trim.ToLower = "gua" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.GUA
            If claveEntFed.Trim.ToLower = "gro" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.GRO
            If claveEntFed.Trim.ToLower = "hid" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.HID
            If claveEntFed.Trim.ToLower = "jal" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.JAL
            If claveEntFed.Trim.ToLower = "mex" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.MEX
            If claveEntFed.Trim.ToLower = "mic" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.MIC
            If claveEntFed.Trim.ToLower = "mor" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.MOR
            If claveEntFed.Trim.ToLower = "nay" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NAY
            If claveEntFed.Trim.ToLower = "nle" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NLE
            If claveEntFed.Trim.ToLower = "oax" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.OAX
            If claveEntFed.Trim.ToLower = "pue" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.PUE
            If claveEntFed.Trim.ToLower = "que" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.QUE
            If claveEntFed.Trim.ToLower = "roo" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.ROO
            If claveEntFed.Trim.ToLower = "slp" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.SLP
            If claveEntFed.Trim.ToLower = "sin" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.SIN
            If claveEntFed.Trim.ToLower = "son" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.SON
            If claveEntFed.Trim.ToLower = "tab" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.TAB
            If claveEntFed.Trim.ToLower = "tam" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.TAM
            If claveEntFed.Trim.ToLower = "tla" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.TLA
            If claveEntFed.Trim.ToLower = "ver" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.VER
            If claveEntFed.Trim.ToLower = "yuc" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.YUC
            If claveEntFed.Trim.ToLower = "zac" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.ZAC

            ' From here the codes are two letters long. Text of any other length or spelling
            ' matches neither group and leaves ClaveEntFed unchanged; this includes an empty
            ' string after trimming.
            If claveEntFed.Trim.ToLower = "al" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.AL
            If claveEntFed.Trim.ToLower = "ak" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.AK
            If claveEntFed.Trim.ToLower = "az" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.AZ
            If claveEntFed.Trim.ToLower = "ar" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.AR
            If claveEntFed.Trim.ToLower = "ca" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.CA
            If claveEntFed.Trim.ToLower = "nc" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NC
            If claveEntFed.Trim.ToLower = "sc" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.SC
            If claveEntFed.Trim.ToLower = "co" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.CO
            If claveEntFed.Trim.ToLower = "ct" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.CT
            If claveEntFed.Trim.ToLower = "nd" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.ND
            If claveEntFed.Trim.ToLower = "sd" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.SD
            If claveEntFed.Trim.ToLower = "de" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.DE
            If claveEntFed.Trim.ToLower = "fl" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.FL
            If claveEntFed.Trim.ToLower = "ga" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.GA
            If claveEntFed.Trim.ToLower = "hi" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.HI
            If claveEntFed.Trim.ToLower = "id" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.ID
            If claveEntFed.Trim.ToLower = "il" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.IL
            If claveEntFed.Trim.ToLower = "in" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.IN
            If claveEntFed.Trim.ToLower = "ia" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.IA
            If claveEntFed.Trim.ToLower = "ks" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.KS
            If claveEntFed.Trim.ToLower = "ky" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.KY
            If claveEntFed.Trim.ToLower = "la" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.LA
            If claveEntFed.Trim.ToLower = "me" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.ME
            If claveEntFed.Trim.ToLower = "md" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.MD
            If claveEntFed.Trim.ToLower = "ma" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.MA
            If claveEntFed.Trim.ToLower = "mi" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.MI
            If claveEntFed.Trim.ToLower = "mn" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.MN
            If claveEntFed.Trim.ToLower = "ms" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.MS
            If claveEntFed.Trim.ToLower = "mo" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.MO
            If claveEntFed.Trim.ToLower = "mt" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.MT
            If claveEntFed.Trim.ToLower = "ne" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NE
            If claveEntFed.Trim.ToLower = "nv" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NV
            If claveEntFed.Trim.ToLower = "nj" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NJ
            If claveEntFed.Trim.ToLower = "ny" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NY
            If claveEntFed.Trim.ToLower = "nh" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NH
            If claveEntFed.Trim.ToLower = "nm" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NM
            If claveEntFed.Trim.ToLower = "oh" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.OH
            If claveEntFed.Trim.ToLower = "ok" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.OK
            If claveEntFed.Trim.ToLower = "or" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.OR
            If claveEntFed.Trim.ToLower = "pa" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.PA
            If claveEntFed.Trim.ToLower = "ri" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.RI
            If claveEntFed.Trim.ToLower = "tn" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.TN
            If claveEntFed.Trim.ToLower = "tx" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.TX
            If claveEntFed.Trim.ToLower = "ut" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.UT
            If claveEntFed.Trim.ToLower = "vt" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.VT
            If claveEntFed.Trim.ToLower = "va" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.VA
            If claveEntFed.Trim.ToLower = "wv" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.WV
            If claveEntFed.Trim.ToLower = "wa" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.WA
            If claveEntFed.Trim.ToLower = "wi" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.WI
            If claveEntFed.Trim.ToLower = "wy" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.WY
            If claveEntFed.Trim.ToLower = "on" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.ON
            If claveEntFed.Trim.ToLower = "qc" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.QC
            If claveEntFed.Trim.ToLower = "ns" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NS
            If claveEntFed.Trim.ToLower = "nb" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NB
            If claveEntFed.Trim.ToLower = "mb" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.MB
            If claveEntFed.Trim.ToLower = "bc" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.BC
            If claveEntFed.Trim.ToLower = "pe" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.PE
            If claveEntFed.Trim.ToLower = "sk" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.SK
            If claveEntFed.Trim.ToLower = "ab" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.AB
            If claveEntFed.Trim.ToLower = "nl" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NL
            If claveEntFed.Trim.ToLower = "nt" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.NT
            If claveEntFed.Trim.ToLower = "yt" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.YT
            If claveEntFed.Trim.ToLower = "un" Then nomina.Receptor.ClaveEntFed = Nomina12.c_Estado.UN

        Catch ex As Exception
            ' Throw without an operand rethrows the caught exception with its original stack
            ' trace, so the caller sees the same exception it would see without this Try block.
            Throw
        End Try

    End Sub
End Class
