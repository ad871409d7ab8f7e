Option Compare Text
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Partial Public Class ClassELTANEX
    Implements Teigha.Runtime.IExtensionApplication

#Region "GEORTM"
    ''' <summary>
    ''' General form of the conversion that takes the scale factor, false easting and false northing
    ''' from its caller. Latitude and longitude are in decimal degrees. It writes its results into
    ''' the RTMN and RTME fields rather than returning them.
    ''' </summary>
    Private Sub CONV_GEORTM2(ByVal XIDATUM As Integer, ByVal XLATGR As Double, ByVal XLONGR As Double, ByVal XMC As Double, ByVal XFE As Double, ByVal XFN As Double, ByVal XK0 As Double, ByVal XNS As String, ByVal XEW As String)
        Dim a As Double
        Dim b As Double
        Dim LP As Double = XLATGR
        Dim LO As Double = XLONGR
        Dim K0 As Double
        Dim aa As Double 'Radio de alineación
        Dim bb As Double 'Radio de alineación
        Dim C1 As Double
        Dim C2 As Double
        Dim C3 As Double
        Dim C4 As Double
        Dim B10 As Double
        Dim BC As Double
        ''''''''''''''''''''''''''''''
        Dim RTME As Double
        ' These locals hide the RTMN and RTME fields of the same name, so the fields only change
        ' in the two Me. assignments at the end.
        Dim RTMN As Double
        Dim MC As Double
        Dim FE As Double
        Dim FN As Double


        'constantes necesarias
        MC = XMC
        K0 = XK0


        FE = XFE
        FN = XFN

        ' Option Compare Text makes "w" match as well. Any value other than "W" leaves the central
        ' meridian positive, that is, east.
        If XEW = "W" Then MC = MC * -1
        If XEW = "E" Then MC = MC * 1
        ' Any XIDATUM outside 0 to 5 leaves a and b at zero. Every coefficient below then divides
        ' zero by zero, so both outputs come out NaN.
        If XIDATUM = 0 Then  ' 'OVERSEA / "INDIAN 24 kGUNG SING "
            a = 6378160.0
            b = 6356774.719
        End If
        If XIDATUM = 1 Then 'BANGLADESH, INDIA, NEPAL
            a = 6378388.0
            b = 6356912.0
        End If
        If XIDATUM = 2 Then 'GRS80
            a = 6378137.0
            b = 6356752.31424518
        End If
        If XIDATUM = 3 Then 'NAD83, ITRF08,ITRF94,ITRF96,ITRF97,WGS84
            a = 6378137.0
            b = 6356752.314100000
        End If
        If XIDATUM = 4 Then 'SIRGAS 2000, CORREGO ALEGRE 1970
            a = 6378388.0
            b = 6356911.9
        End If
        If XIDATUM = 5 Then 'SIRGAS 95
            a = 6378137.0
            b = 6356752.3141
        End If
        ' Math.Sqrt(aa ^ 2 - bb ^ 2) / aa is the first eccentricity e. C1 to C6 are its even-power
        ' series for the meridian arc, cut off at e^10.
        aa = a
        bb = b

        '4.5 COEICIENTES PARA EL CALCULO DE LAS DISTANCIAS DEL MERIDIANO m=1
        'C1,C2,C3,C4,C5

        C1 = 1 + 3 / 4 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 2 + 45 / 64 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 4 + 175 / 256 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 6 + 11025 / 16384 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 8 + 43659 / 65536 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10

        C2 = 3 / 4 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 2 + 15 / 16 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 4 + 525 / 512 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 6 + 2205 / 2048 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 8 + 72765 / 65536 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10

        C3 = 15 / 64 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 4 + 105 / 256 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 6 + 2205 / 4096 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 8 + 10395 / 16384 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10

        C4 = 35 / 512 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 6 + 315 / 2048 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 8 + 31185 / 131072 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10


        Dim C5 As Double = 315 / 16384 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 8 + 3465 / 65536 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10

        Dim C6 As Double = 639 / 131072 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10


        '2.1 CURVATURA EN EL MERIDIANO M
        '4.6 CALCULO DE LAS DISTANCIAS m=2
        'B10, C10, D10, E10 COEFICIENTE


        B10 = 1.29852166793243 * 10 ^ -32 * (aa / Math.Sqrt(1 - ((aa ^ 2 - bb ^ 2) / aa ^ 2) * Math.Sin(RADIANOS(LP)) ^ 2)) * Math.Sin(RADIANOS(LP * Math.Sign(LP)))

        'LP * Math.Sign(LP) calcula en valor absoluto de LP





        '2.2 CURVATURA EN EL PRIMER VERTICAL N
        '4.7 DISTANCIA DEL MEDIDIANO M, EN UN ARCO MAYOR ZMA
        ' VALOR EXACTO
        Dim MO As Double
        ' MO is the sixth-order northing term; the scaled meridian arc here is MO2.
        MO = B10 * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 5 / 720 * (61 - 58 * Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 2 + Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 4 + (270 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2) * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 2 - (330 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2) * Math.Sin(RADIANOS(LP * Math.Sign(LP))) ^ 2) * K0 * 10 ^ 24


        'VALOR APROXIMADO m1
        ' 2.3 CURVATURA EN EL SEGDO VERTICAL N CLCULAR B11,C11,D11,E11,F1
        '4.8 DISTANCIA DEL MERIDIANO M, ARCO MAYOR ZMA4
        ' VALOR COMPLETO
        Dim NO As Double
        NO = 2.6783932024479 * 10 ^ -27 * (aa / Math.Sqrt(1 - ((aa ^ 2 - bb ^ 2) / aa ^ 2) * Math.Sin(RADIANOS(LP)) ^ 2)) * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 5 / 120 * (5 - 18 * Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 2 + Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 4 + ((14 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2) * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 2) - ((58 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2) * Math.Sin(RADIANOS(LP * Math.Sign(LP))) ^ 2)) * K0 * 10 ^ 20




        'VALOR APROXIMADO

        '4.10 TORNO A 5.10 FORMULAS ORIGINALES CALCULO DE FN
        '4.9 ORDEN DE LA LINEA M0-MA4(RAD)
        ' DEC 22 2019
        '2.4 AREA DE LA PROYECCIÓN
        Dim UU As Double
        UU = (1 - (aa ^ 2 - bb ^ 2) / aa ^ 2) * aa
        Dim VME1 As Double
        ' The arc series is built from |LP|, so both hemispheres give the same distance. The
        ' hemisphere is applied only when the northing is chosen further down.
        VME1 = C1 * (LP * Math.Sign(LP) * Math.PI / 180)
        Dim VME2 As Double
        VME2 = C2
        Dim VME4 As Double
        VME4 = C3
        Dim VME6 As Double
        VME6 = C4
        Dim VME8 As Double
        VME8 = C5
        Dim VME10 As Double
        VME10 = C6
        Dim MM As Double
        ' The multiple-angle terms use |LP| as well. At LP = 0, Math.Sign returns 0 and every sine
        ' term vanishes.
        MM = VME1 - VME2 * Math.Sin(RADIANOS(2 * LP) * Math.Sign(LP)) / 2 + VME4 * Math.Sin(RADIANOS(4 * LP) * Math.Sign(LP)) / 4 - VME6 * Math.Sin(RADIANOS(6 * LP) * Math.Sign(LP)) / 6 + VME8 * Math.Sin(RADIANOS(8 * LP) * Math.Sign(LP)) / 8 - VME10 * Math.Sin(RADIANOS(10 * LP) * Math.Sign(LP)) / 10
        Dim MO1 As Double
        MO1 = UU * MM
        Dim MO2 As Double
        MO2 = K0 * MO1
        '5.10 TORNO A 5.10 FORMULAS ORIGINALES REVISADO VALORES B7 A B11 DIC 22 2019
        Dim VUO As Double
        ' This is the prime-vertical radius of curvature, a / sqrt(1 - e² sin² LP). It uses the
        ' signed latitude, which gives the same value because the sine is squared.
        VUO = aa / Math.Sqrt(1 - ((aa ^ 2 - bb ^ 2) / aa ^ 2) * Math.Sin(RADIANOS(LP)) ^ 2)
        Dim VUO3 As Double
        VUO3 = VUO * Math.Sin(RADIANOS(LP * Math.Sign(LP)))
        Dim VUO4 As Double
        VUO4 = VUO3 * Math.Cos(RADIANOS(LP * Math.Sign(LP))) * 2.35044305389E-11 / 2 * (K0 * 100000000)
        Dim M3 As Double
        M3 = VUO4

        ' 5.10 FORMULAS ORIGINALES PAG 9 DEC 22 2019
        ' UNIDIRECCIONALES
        Dim M5 As Double
        M5 = 5.5245825495862E-22 * VUO * Math.Sin(RADIANOS(LP * Math.Sign(LP))) * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 3 / 24 * (5 - Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 2 + 9 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2 * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 2 + 4 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 4 * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 4) * K0 * 10000000000000000


        ' VALOR APROXIMADO
        ' UNIDIRECCIONAL
        Dim B8 As Double
        B8 = VUO * Math.Cos(RADIANOS(LP * Math.Sign(LP))) * 4.84813681107636E-06 * K0 * 10000

        '5.10 FORMULAS ORIGINALES REVISADO -- DEC 22  2019
        Dim B9 As Double
        B9 = 1.13952694919095E-16 * VUO * (Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 3 / 6) * (1 - Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 2 + (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2 * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 2) * K0 * 1000000000000

        '4.14 TORNO A 4.14 FORMULAS ORIGINALES CALCULO DE FE
        'TERMINOS DE ORDEN SUPERIOR
        ' DEC 22 2019


        '4.12 TORNO A 4.12 FORMULAS ORIGINALES REVISADO VALORES B8 A B11 DIC 22 2019
        'DISTANCIAS UNIDIRECCIONALES
        '4.13 DISTANCIA DEL MERIDIANO AL MERIDIANO DE ORIGEN AL PUNTO X DESDE Mo
        'BO, CO, CO, EO COEFICIENTES

        BC = (LO - MC) * 3600

        Dim io1 As Double
        ' This is the absolute longitude difference in units of 10000 arc-seconds. For example, LO
        ' = -74.5 and MC = -75 give BC = 1800 and io1 = 0.18.
        io1 = 0.0001 * BC * Math.Sign(0.0001 * BC)

        ' io1 has no sign, so this branch sets the side of the meridian. When MC equals LO, io1 is
        ' 0 and the easting is exactly FE.
        If MC < LO Then
            '(4.15)
            '5.13 FORMULAS ORIGINALES REVISADO (5.16) DEC 22 2019
            RTME = FE + (B8 * io1 + B9 * io1 ^ 3 + NO * io1 ^ 5)
        Else
            '(4.16)
            RTME = FE - (B8 * io1 + B9 * io1 ^ 3 + NO * io1 ^ 5)
        End If

        ' FN applies only to negative latitudes. At zero and above, the northing is the arc series
        ' and its longitude terms alone.
        If LP < 0.0 Then
            ' (4.17)
            '5.15 FORMULAS ORIGINALES (5.17) DIC 22 2019
            RTMN = FN - (MO2 + M3 * io1 ^ 2 + M5 * io1 ^ 4 + MO * io1 ^ 6)
        Else
            ' (4.18)
            RTMN = MO2 + M3 * io1 ^ 2 + M5 * io1 ^ 4 + MO * io1 ^ 6
        End If
        'coordenadas UTM
        ''''''''''''''''''''''''''''''GEO-RTM
        Me.RTMN = RTMN
        Me.RTME = RTME

    End Sub
    ''' <summary>
    ''' LISP arguments, in this order: datum index 0 to 5, latitude, longitude, central meridian,
    ''' N/S flag, E/W flag. Fewer than six arguments makes GetValue throw.
    ''' </summary>
    <LispFunction("FCGEORTM")> _
 Public Function FCGEORTM(ByVal rbfArgs As ResultBuffer) As ResultBuffer
        Dim allArgs As Array = rbfArgs.AsArray()
        IDAT = CInt(CType(allArgs.GetValue(0), TypedValue).Value)
        LATGR = CDbl(CType(allArgs.GetValue(1), TypedValue).Value)
        LONGR = CDbl(CType(allArgs.GetValue(2), TypedValue).Value)
        ' CInt rounds the central meridian to a whole degree, using banker's rounding at .5.
        IMEC = CInt(CType(allArgs.GetValue(3), TypedValue).Value)
        NS = CStr(CType(allArgs.GetValue(4), TypedValue).Value)
        EW = CStr(CType(allArgs.GetValue(5), TypedValue).Value)
        ' CONV_GEORTM reads latitude and longitude from the LATGR and LONGR fields set just above,
        ' so those assignments must come first.
        Call CONV_GEORTM(IDAT, LATGR, LONGR, IMEC, NS, EW)
        'ponerlas en la pila o RESULTBUFFER
        Dim rtnBuf As New ResultBuffer(New TypedValue(LispDataType.Double, RTMN), New TypedValue(LispDataType.Double, RTME))
        ' The result list holds the northing first and the easting second.
        Return rtnBuf
    End Function
    ''' <summary>
    ''' Fixed form of the conversion: scale 0.999995, false easting 400000 and false northing
    ''' 5000000 for negative latitudes. The central meridian is whole degrees.
    ''' </summary>
    Private Sub CONV_GEORTM(ByVal XIDATUM As Integer, ByVal XLATGR As Double, ByVal XLONGR As Double, ByVal XMC As Integer, ByVal XNS As String, ByVal XEW As String)
        Dim a As Double
        Dim b As Double
        ' The latitude and longitude come from the LATGR and LONGR fields, not from XLATGR and
        ' XLONGR. A caller has to set the fields first.
        Dim LP As Double = LATGR
        Dim LO As Double = LONGR
        Dim aa As Double 'Radio de alineación
        Dim bb As Double 'Radio de alineación
        Dim C1 As Double
        Dim C2 As Double
        Dim C3 As Double
        Dim C4 As Double
        Dim B10 As Double
        Dim BC As Double
        ''''''''''''''''''''''''''''''
        Dim RTME As Double
        Dim RTMN As Double
        ' MC is an Integer here. Its sign flip and the MC < LO comparison below both work in whole
        ' degrees.
        Dim MC As Integer

        'constantes necesarias
        MC = XMC

        If XEW = "W" Then MC = MC * -1
        If XEW = "E" Then MC = MC * 1
        If XIDATUM = 0 Then  ' 'OVERSEA / "INDIAN 24 kGUNG SING "
            a = 6378160.0
            b = 6356774.719
        End If
        If XIDATUM = 1 Then 'BANGLADESH, INDIA, NEPAL
            a = 6378388.0
            b = 6356912.0
        End If
        If XIDATUM = 2 Then 'GRS80
            a = 6378137.0
            b = 6356752.31424518
        End If
        If XIDATUM = 3 Then 'NAD83, ITRF08,ITRF94,ITRF96,ITRF97,WGS84
            a = 6378137.0
            b = 6356752.314100000
        End If
        If XIDATUM = 4 Then 'SIRGAS 2000, CORREGO ALEGRE 1970
            a = 6378388.0
            b = 6356911.9
        End If
        If XIDATUM = 5 Then 'SIRGAS 95
            a = 6378137.0
            b = 6356752.3141
        End If
        '                       GEO-RTM
        '******************************************************************************
        '******************************************************************************


        aa = a
        bb = b

        '4.5 COEICIENTES PARA EL CALCULO DE LAS DISTANCIAS DEL MERIDIANO m=1
        'C1,C2,C3,C4,C5

        C1 = 1 + 3 / 4 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 2 + 45 / 64 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 4 + 175 / 256 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 6 + 11025 / 16384 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 8 + 43659 / 65536 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10

        C2 = 3 / 4 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 2 + 15 / 16 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 4 + 525 / 512 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 6 + 2205 / 2048 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 8 + 72765 / 65536 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10

        C3 = 15 / 64 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 4 + 105 / 256 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 6 + 2205 / 4096 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 8 + 10395 / 16384 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10

        C4 = 35 / 512 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 6 + 315 / 2048 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 8 + 31185 / 131072 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10


        Dim C5 As Double = 315 / 16384 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 8 + 3465 / 65536 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10

        Dim C6 As Double = 639 / 131072 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / aa) ^ 10


        '2.1 CURVATURA EN EL MERIDIANO M
        '4.6 CALCULO DE LAS DISTANCIAS m=2
        'B10, C10, D10, E10 COEFICIENTE


        B10 = 1.29852166793243 * 10 ^ -32 * (aa / Math.Sqrt(1 - ((aa ^ 2 - bb ^ 2) / aa ^ 2) * Math.Sin(RADIANOS(LP)) ^ 2)) * Math.Sin(RADIANOS(LP * Math.Sign(LP)))

        'LP * Math.Sign(LP) calcula en valor absoluto de LP





        '2.2 CURVATURA EN EL PRIMER VERTICAL N
        '4.7 DISTANCIA DEL MEDIDIANO M, EN UN ARCO MAYOR ZMA
        ' VALOR EXACTO
        Dim MO As Double
        ' The scale 0.999995 is written out in this term and in every other term below. Changing
        ' the scale factor means editing each of these places.
        MO = B10 * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 5 / 720 * (61 - 58 * Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 2 + Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 4 + (270 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2) * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 2 - (330 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2) * Math.Sin(RADIANOS(LP * Math.Sign(LP))) ^ 2) * 0.999995 * 10 ^ 24


        'VALOR APROXIMADO m1
        ' 2.3 CURVATURA EN EL SEGDO VERTICAL N CLCULAR B11,C11,D11,E11,F1
        '4.8 DISTANCIA DEL MERIDIANO M, ARCO MAYOR ZMA4
        ' VALOR COMPLETO
        Dim M4 As Double
        M4 = 2.6783932024479 * 10 ^ -27 * (aa / Math.Sqrt(1 - ((aa ^ 2 - bb ^ 2) / aa ^ 2) * Math.Sin(RADIANOS(LP)) ^ 2)) * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 5 / 120 * (5 - 18 * Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 2 + Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 4 + ((14 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2) * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 2) - ((58 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2) * Math.Sin(RADIANOS(LP * Math.Sign(LP))) ^ 2)) * 0.999995 * 10 ^ 20




        'VALOR APROXIMADO

        '4.10 TORNO A 5.10 FORMULAS ORIGINALES CALCULO DE FN
        '4.9 ORDEN DE LA LINEA M0-MA4(RAD)
        ' DEC 22 2019
        '2.4 AREA DE LA PROYECCIÓN
        Dim U As Double
        U = (1 - (aa ^ 2 - bb ^ 2) / aa ^ 2) * aa
        Dim VM0 As Double
        VM0 = C1 * (LP * Math.Sign(LP) * Math.PI / 180)
        Dim VM2 As Double
        VM2 = C2
        Dim VM4 As Double
        VM4 = C3
        Dim VM6 As Double
        VM6 = C4
        Dim VM8 As Double
        VM8 = C5
        Dim VM10 As Double
        VM10 = C6
        Dim M As Double
        M = VM0 - VM2 * Math.Sin(RADIANOS(2 * LP) * Math.Sign(LP)) / 2 + VM4 * Math.Sin(RADIANOS(4 * LP) * Math.Sign(LP)) / 4 - VM6 * Math.Sin(RADIANOS(6 * LP) * Math.Sign(LP)) / 6 + VM8 * Math.Sin(RADIANOS(8 * LP) * Math.Sign(LP)) / 8 - VM10 * Math.Sin(RADIANOS(10 * LP) * Math.Sign(LP)) / 10
        Dim M2 As Double
        M2 = U * M
        Dim M0 As Double
        M0 = 0.999995 * M2
        '5.10 TORNO A 5.10 FORMULAS ORIGINALES REVISADO VALORES B7 A B11 DIC 22 2019
        Dim V As Double
        V = aa / Math.Sqrt(1 - ((aa ^ 2 - bb ^ 2) / aa ^ 2) * Math.Sin(RADIANOS(LP)) ^ 2)
        Dim V3 As Double
        V3 = V * Math.Sin(RADIANOS(LP * Math.Sign(LP)))
        Dim V4 As Double
        ' 99999500 is 0.999995 times 10 ^ 8, which matches the K0 * 100000000 form in
        ' CONV_GEORTM2.
        V4 = V3 * Math.Cos(RADIANOS(LP * Math.Sign(LP))) * 2.35044305389E-11 / 2 * 99999500
        Dim M3 As Double
        M3 = V4

        ' 5.10 FORMULAS ORIGINALES PAG 9 DEC 22 2019
        ' UNIDIRECCIONALES
        Dim M5 As Double
        M5 = 5.5245825495862 * 10 ^ -22 * V * Math.Sin(RADIANOS(LP * Math.Sign(LP))) * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 3 / 24 * (5 - Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 2 + 9 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2 * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 2 + 4 * (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 4 * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 4) * 0.999995 * 10000000000000000


        ' VALOR APROXIMADO
        ' UNIDIRECCIONAL
        Dim M7 As Double
        M7 = V * Math.Cos(RADIANOS(LP * Math.Sign(LP))) * 4.84813681107636E-06 * 0.999995 * 10000

        '5.10 FORMULAS ORIGINALES REVISADO -- DEC 22  2019
        Dim M6 As Double
        M6 = 1.13952694919095 * 10 ^ -16 * V * (Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 3 / 6) * (1 - Math.Tan(RADIANOS(LP * Math.Sign(LP))) ^ 2 + (Math.Sqrt(aa ^ 2 - bb ^ 2) / bb) ^ 2 * Math.Cos(RADIANOS(LP * Math.Sign(LP))) ^ 2) * 0.999995 * 1000000000000

        '4.14 TORNO A 4.14 FORMULAS ORIGINALES CALCULO DE FE
        'TERMINOS DE ORDEN SUPERIOR
        ' DEC 22 2019


        '4.12 TORNO A 4.12 FORMULAS ORIGINALES REVISADO VALORES B8 A B11 DIC 22 2019
        'DISTANCIAS UNIDIRECCIONALES
        '4.13 DISTANCIA DEL MERIDIANO AL MERIDIANO DE ORIGEN AL PUNTO X DESDE Mo
        'BO, CO, CO, EO COEFICIENTES

        BC = (LO - MC) * 3600

        Dim io1 As Double
        ' This is the same longitude step as in CONV_GEORTM2. For example, LO = 10.25 east and MC
        ' = 9 give BC = 4500 and io1 = 0.45.
        io1 = 0.0001 * BC * Math.Sign(0.0001 * BC)

        If MC < LO Then
            '(4.15)
            '5.13 FORMULAS ORIGINALES REVISADO (5.16) DEC 22 2019
            RTME = 400000.0 + (M7 * io1 + M6 * io1 ^ 3 + M4 * io1 ^ 5)
        Else
            '(4.16)
            RTME = 400000.0 - (M7 * io1 + M6 * io1 ^ 3 + M4 * io1 ^ 5)
        End If

        ' Only negative latitudes are subtracted from 5000000. At zero and above, the northing has
        ' no offset.
        If LP < 0.0 Then
            ' (4.17)
            '5.15 FORMULAS ORIGINALES (5.17) DIC 22 2019
            RTMN = 5000000.0 - (M0 + M3 * io1 ^ 2 + M5 * io1 ^ 4 + MO * io1 ^ 6)
        Else
            ' (4.18)
            RTMN = M0 + M3 * io1 ^ 2 + M5 * io1 ^ 4 + MO * io1 ^ 6
        End If
        'coordenadas UTM
        ''''''''''''''''''''''''''''''GEO-RTM
        Me.RTMN = RTMN
        Me.RTME = RTME
    End Sub
#End Region

End Class
