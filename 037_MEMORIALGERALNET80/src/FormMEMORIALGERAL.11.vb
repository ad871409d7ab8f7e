' Turns geographic and UTM inputs held in form fields into a meridian convergence and a point
' scale factor, and formats angles and vertex azimuths as degree-minute-second text.
' CALCULA_CONVERGENCIA_FATORDEESCALA uses spherical formulas on the decimal latitude and longitude
' in VLACM and VLOCM. CALCULA_FATOR_ESCALAX works on the ellipsoid chosen by IDATUM, starting from
' the coordinates in VUTMX and VUTMY. CALCULA_CONVERGENCIAX also uses the IDATUM ellipsoid, but
' reads VLACM and VLOCM as packed DD.MMSS values. The routines share VCM and VFATORESCALA as
' outputs, so whichever runs last sets them, and ComboBox3 and XMC (kept current by the ComboBox4
' handler) must be set before they run. FAZMT and FAZMTX turn consecutive vertices into azimuths
' and hand them to FCDEGGMS, and Option Compare Text makes the string tests here, including
' ComboBox3 and that Select Case, ignore case.
Option Compare Text

Partial Public Class FormMEMORIALGERAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Computes a spherical convergence and scale factor for the point in VLACM and VLOCM. Each
    ''' coordinate is split into degree, minute and second text, packed into a DD.MMSSsssss number,
    ''' then unpacked back to decimal degrees. Math.Abs drops the input signs: the latitude sign
    ''' comes from ComboBox3, and the longitude is always made negative.
    ''' </summary>
    Private Sub CALCULA_CONVERGENCIA_FATORDEESCALA()

        Dim A5OrigemS As String
        Dim A6OrigemS As String
        Dim A7InteiroS As String
        Dim A7DecimoS As String
        Dim B5OrigemS As String
        Dim B6OrigemS As String
        Dim B7InteiroS As String
        Dim B7DecimoS As String
        Dim LatitudeMC As Double
        Dim LongitudeMC As Double
        Dim LatitudeCDMC As Double
        Dim LongitudeCDMC As Double
        Dim MeridianoMC As Integer
        Dim FusoNumMC As Integer
        Dim MeridianoOrigemP As Integer
        Dim FusoNumOrigemMC As Integer
        Dim K As Double
        Dim SINAL_LAT As Double
        Dim LAT_POSITIVA As Double
        Dim LAT_GRAUS As Double
        Dim LAT_MINUTOS As Double
        Dim LAT_SEGUNDOS As Double
        Dim LAT_DECIMOS As Double
        Dim SINAL_LON As Double
        Dim LON_POSITIVA As Double
        Dim LON_GRAUS As Double
        Dim LON_MINUTOS As Double
        Dim LON_SEGUNDOS As Double
        Dim LON_DECIMOS As Double
        Dim ValorConv As Double
        Dim CONVMAN As String

        Dim AnguloW As Double
        Dim GrausW As String
        Dim MinutosW As String
        Dim SegundosW As String
        Dim ValorW As Double

        ' Minutes and seconds come from the angle's fraction times 60, with Abs so a southern or
        ' western value gives positive parts; -23.5 gives GrausW "23", MinutosW "30" and SegundosW
        ' "00.00000".
        AnguloW = VLACM
        GrausW = CStr(Math.Abs(Fix(AnguloW)))
        MinutosW = CStr(Math.Abs(Fix((AnguloW - Fix(AnguloW)) * 60)))
        ' Format$ follows the current culture, so a comma separator is turned into a dot; Val
        ' reads only a dot as the decimal point and would otherwise stop at the comma.
        SegundosW = Format$(Math.Abs(((AnguloW - Fix(AnguloW)) * 60 - Fix((AnguloW - Fix(AnguloW)) * 60)) * 60), "00.00000").Replace(",", ".")
        A5OrigemS = GrausW
        A6OrigemS = MinutosW.PadLeft(2, "0")
        ValorW = Fix(Val(SegundosW))
        A7InteiroS = ValorW.ToString.PadLeft(2, "0")
        ValorW = Val(SegundosW)
        A7DecimoS = ValorW.ToString.Replace(",", ".")
        ' The seconds fraction is kept as five truncated, left-padded digits, so 7.25 seconds
        ' gives A7InteiroS "07" and A7DecimoS "25000".
        ValorW = Fix((Val(A7DecimoS) - Fix(Val(A7InteiroS))) * 100000)
        A7DecimoS = ValorW.ToString.PadLeft(5, "0")

        AnguloW = VLOCM
        GrausW = CStr(Math.Abs(Fix(AnguloW)))
        MinutosW = CStr(Math.Abs(Fix((AnguloW - Fix(AnguloW)) * 60)))
        SegundosW = Format$(Math.Abs(((AnguloW - Fix(AnguloW)) * 60 - Fix((AnguloW - Fix(AnguloW)) * 60)) * 60), "00.00000").Replace(",", ".")
        B5OrigemS = GrausW
        B6OrigemS = MinutosW.PadLeft(2, "0")
        ValorW = Fix(Val(SegundosW))
        B7InteiroS = ValorW.ToString.PadLeft(2, "0")
        ValorW = Val(SegundosW)
        B7DecimoS = ValorW.ToString.Replace(",", ".")
        ValorW = Fix((Val(B7DecimoS) - Fix(Val(B7InteiroS))) * 100000)
        B7DecimoS = ValorW.ToString.PadLeft(5, "0")

        ' Builds DD.MMSSsssss text: for the -23.5 example, "23" + "." + "30" + "00" + "00000"
        ' reads as 23.3.
        LatitudeMC = Val(A5OrigemS + "." + A6OrigemS + A7InteiroS + A7DecimoS)
        LongitudeMC = Val(B5OrigemS + "." + B6OrigemS + B7InteiroS + B7DecimoS)
        If "W" = "W" Then LongitudeMC = LongitudeMC * -1
        If "W" = "E" Then LongitudeMC = LongitudeMC

        ' ComboBox3 gives the hemisphere; text other than N or S leaves the latitude positive.
        If ComboBox3.Text = "N" Then LatitudeMC = LatitudeMC
        If ComboBox3.Text = "S" Then LatitudeMC = LatitudeMC * (-1)
        SINAL_LAT = Math.Sign(LatitudeMC)
        LAT_POSITIVA = LatitudeMC * SINAL_LAT
        LAT_GRAUS = Int(LAT_POSITIVA)
        ' LAT_MINUTOS holds MM.SSss, LAT_SEGUNDOS its whole part (the minutes), and LAT_DECIMOS
        ' the seconds. Rounding to six places before Int keeps binary error from losing a minute:
        ' 23.3 - 23 is just under 0.3, so the product is 29.9999…, which rounds to 30 rather than
        ' dropping to 29.
        LAT_MINUTOS = ((LAT_POSITIVA - LAT_GRAUS) * 100)
        LAT_SEGUNDOS = Int(Math.Round(LAT_MINUTOS, 6))
        LAT_DECIMOS = ((LAT_MINUTOS - LAT_SEGUNDOS) * 100)

        SINAL_LON = Math.Sign(LongitudeMC)
        LON_POSITIVA = LongitudeMC * SINAL_LON
        LON_GRAUS = Int(LON_POSITIVA)
        LON_MINUTOS = ((LON_POSITIVA - LON_GRAUS) * 100)
        LON_SEGUNDOS = Int(Math.Round(LON_MINUTOS, 6))
        LON_DECIMOS = ((LON_MINUTOS - LON_SEGUNDOS) * 100)

        ' Rebuilds decimal degrees with the sign restored: 23.3 gives 23 + 30/60 + 0/3600 = 23.5,
        ' negative when ComboBox3 is S.
        LatitudeCDMC = ((LAT_GRAUS + (LAT_SEGUNDOS / 60) + (LAT_DECIMOS / 3600)) * (SINAL_LAT))
        LongitudeCDMC = ((LON_GRAUS + (LON_SEGUNDOS / 60) + (LON_DECIMOS / 3600)) * (SINAL_LON))

        ' Int rounds down, so -45.5 gives Int(-7.58) = -8, then -48 + 3 = -45, the central meridian
        ' used below. The next line turns -45 into Int(-7.5) + 31 = 23, the UTM zone number.
        MeridianoMC = Int(LongitudeCDMC / 6) * 6 + 3
        FusoNumMC = Int(MeridianoMC / 6) + 31
        ' Both results below measure the longitude against this meridian; for -45.5 the difference
        ' is -0.5°.
        MeridianoOrigemP = MeridianoMC
        FusoNumOrigemMC = Int(MeridianoOrigemP / 6) + 31

        ' K0 is the UTM scale on the central meridian. For latitude -23.5 and longitude -45.5 the
        ' result is about 0.9996 / 0.999968, close to 0.99963.
        Const K0 As Double = 0.9996
        Const F As Double = 1
        ' Spherical point scale k0 / sqrt(1 - (cos lat · sin dLon)²), with dLon taken against
        ' the central meridian MeridianoOrigemP. F is the 1 under the root.
        K = K0 / Math.Sqrt(F - (Math.Cos(RADIANOS(LatitudeCDMC)) * Math.Sin(RADIANOS(LongitudeCDMC - MeridianoOrigemP))) ^ 2)

        ' Convergence is approximated as the longitude difference times the sine of the latitude,
        ' in degrees: -0.5 × sin(-23.5°) is about +0.199. Its sign follows both the side of the
        ' meridian and the hemisphere.
        ValorConv = ((LongitudeCDMC - MeridianoOrigemP) * (Math.Sin(RADIANOS(LatitudeCDMC))))

        ' Zero gets "+". The parts built below use Abs, so this is the only sign that reaches VCM.
        If ValorConv < 0 Then
            CONVMAN = "-"
        Else
            CONVMAN = "+"
        End If

        ' Same split as above, but without the comma replacement; 0.25 gives "0", "15" and
        ' "00.000", which TRANSPORTA_SEGUNDOS receives before they are joined.
        AnguloW = ValorConv
        GrausW = CStr(Math.Abs(Fix(AnguloW)))
        MinutosW = CStr(Math.Abs(Fix((AnguloW - Fix(AnguloW)) * 60)))
        SegundosW = Format$(Math.Abs(((AnguloW - Fix(AnguloW)) * 60 - Fix((AnguloW - Fix(AnguloW)) * 60)) * 60), "00.000")
        TRANSPORTA_SEGUNDOS(SegundosW, MinutosW, GrausW)
        VCM = CONVMAN + GrausW + "°" + MinutosW + "'" + SegundosW + """ "

        ' Eight decimals, so K0 alone appears as 0.99960000.
        VFATORESCALA = Format$(K, "#0.00000000")

    End Sub
    ''' <summary>
    ''' Computes the point scale factor from the easting VUTMX and northing VUTMY on the ellipsoid
    ''' chosen by IDATUM, and writes it to VFATORESCALA. It first finds the footpoint latitude from
    ''' the northing. From that it gets the latitude and the longitude difference from the central
    ''' meridian as series in the reduced easting, and feeds them into the scale series.
    ''' </summary>
    Private Sub CALCULA_FATOR_ESCALAX()

        Dim CMA As Double
        Dim A2FATOR As Double
        Dim XUTM As Double
        Dim YUTM As Double
        Dim XORJ As Double
        Dim YORJ As Double
        Dim CONSTC As Double
        Dim K0 As Double
        Dim RE As Double
        Dim RF As Double
        Dim RG As Double
        Dim RH As Double
        Dim RI As Double
        Dim RJ As Double
        Dim RO1 As Double
        Dim RP As Double
        Dim RQ As Double
        Dim RR As Double
        Dim RS As Double
        Dim RST As Double
        Dim RU As Double
        Dim RX As Double
        Dim RY As Double
        Dim Z1 As Double
        Dim A10 As Double
        Dim A11 As Double
        Dim A12 As Double
        Dim A13 As Double
        Dim A14 As Double
        Dim RY1 As Double
        Dim RLAT As Double
        Dim SN As Double
        Dim CS As Double
        Dim B8 As Double
        Dim B9 As Double
        Dim C12 As Double
        Dim D1 As Double
        Dim D11 As Double
        Dim Z11 As Double

        ' PI is a form field, declared with this value and set again here and in CONVERTEUTMGEO(X).
        ' CALCULA_CONVERGENCIAX reads it in its PI / 180 conversions without setting it.
        PI = 3.14159265358979

        ' CMA is the semi-major axis. An IDATUM outside 0 to 3 leaves it 0, and the Double
        ' divisions below then give infinities or NaN instead of an exception.
        If IDATUM = 0 Then    'INTERNACIONAL
            CMA = CDbl(6378160)
        End If
        If IDATUM = 1 Then    'SAD69
            CMA = CDbl(6378388)
        End If
        If IDATUM = 2 Then    'WGS84
            CMA = CDbl(6378137)
        End If
        If IDATUM = 3 Then    'SIRGAS2000
            CMA = CDbl(6378137)
        End If

        ' Here A2FATOR is the flattening. The default serves IDATUM 0 and any other value; the
        ' other three work it out as (a - b) / a from a polar radius.
        A2FATOR = 0.003352891869237217
        If IDATUM = 1 Then A2FATOR = (CMA - 6356911.94612795) / CMA
        If IDATUM = 2 Then A2FATOR = (CMA - 6356752.31424518) / CMA
        If IDATUM = 3 Then A2FATOR = (CMA - 6356752.31) / CMA

        ' Val reads text up to the first character it cannot parse and gives 0 for empty text, so
        ' a blank easting or northing is taken as 0.
        XUTM = Val(VUTMX)
        YUTM = Val(VUTMY)
        XORJ = Val(XMC) * (-1)
        ' The easting is reduced by 500 000 m, and a southern-hemisphere northing by 10 000 000 m;
        ' ComboBox3 "N" takes the northing as it is.
        YORJ = 10000000
        If ComboBox3.Text = "N" Then YORJ = 0
        ' CONSTC is the false easting: x = 500000 gives RY = 0, and so a scale of exactly K0.
        CONSTC = 500000
        K0 = 0.9996

        ' RE is f / (2 - f), the third flattening n. RF divides the reduced northing into the
        ' angle RJ below, and RG, RH and RI weight the tangent correction that turns RJ into the
        ' footpoint latitude RP.
        RE = (2 / A2FATOR - 1) ^ (-1)
        RF = 1 + 3 * RE * (-1 + 1.75 * RE * (1 - RE / 0.79))
        RG = 1 - RF + 4.0E-10

        RH = 3 * RE * (1 - (RE / 0.269))
        RI = 1.88 * RH
        ' For a southern point with northing 7 400 000, YUTM - YORJ is -2 600 000, so RJ and the
        ' latitudes that follow come out negative.
        RJ = (YUTM - YORJ) * (1 - A2FATOR) / (K0 * RF * CMA)
        RO1 = Math.Cos(RJ) ^ 2
        RP = RJ + (RG * RO1 * Math.Tan(RJ) * (1 + (RH * RO1 * (1 + (RI * RO1)))))
        RQ = Math.Tan(RP)
        RR = RQ ^ 2

        ' RS is e² = 2f - f², RST is the second eccentricity squared e'², RU is e'² times cos² of
        ' the footpoint latitude, and RX = sqrt(1 + RU).
        RS = 2 * A2FATOR - (A2FATOR ^ 2)
        RST = RS / (1 - RS)
        RU = RST * Math.Cos(RP) ^ 2
        RX = Math.Sqrt(1 + RU)

        ' RY is the easting offset divided by k0 times the prime-vertical radius at the footpoint,
        ' since (1 - f)·sqrt(1 + RU) / a equals one over that radius; Z1 is its square.
        RY = (RX * (1 - A2FATOR) * (XUTM - CONSTC)) / (CMA * K0)
        Z1 = RY ^ 2

        ' A13 is the latitude correction in powers of Z1 that is added to RP, so RLAT is the
        ' point's latitude in radians.
        A10 = (RQ * Z1) / 2
        A11 = RR * (1 - (RU * (2 + (3 * RU)))) + (RU * (2 - RU))
        A12 = 4 + (3 * RR * (2 + RR))
        A13 = A10 * (-1 - RU + Z1 / 12 * (5 + 3 * A11 - Z1 / 2 * A12))

        A14 = 1 + (2 * RR) + RU - ((Z1 / 20) * (5.5 + (4 * RR * (7 + (6 * RR)))))
        ' RY1 is the longitude difference from the central meridian in radians: the reduced
        ' easting over cos RP, less a Z1 series.
        RY1 = RY / Math.Cos(RP) * (1 - (Z1 / 6) * A14)

        RLAT = RP + A13
        SN = Math.Sin(RLAT)
        B8 = PI * XORJ / 180 + RY1
        CS = Math.Cos(RLAT)

        B9 = RY1 * SN + (((RY1) ^ 3) / 3) * SN * (CS ^ 2) * (1 + (3 * RU) + 2 * (RU ^ 2)) + ((RY1 ^ 5) / 15) * SN * (CS ^ 4) * (2 - RR)

        ' C12 is the scale factor as a series in even powers of RY1·cos(RLAT), with RR = tan² and
        ' RU. It equals K0 when RY1 is 0 and rises above it as the point moves off the meridian.
        C12 = K0 * (1 + ((RY1) ^ 2) * ((CS) ^ 2) / 2 * (1 + RU) + (((RY1) ^ 4) * ((CS) ^ 4) / 24) * (5 - 4 * RR + 14 * RU + 13 * (RU ^ 2) - 28 * RR * RU + 4 * (RU) ^ 3 - 48 * RR * RU ^ 2 - 24 * RR * (RU ^ 3)) + (((RY1 ^ 6)) * ((CS ^ 6)) / 720) * (61 - 148 * RR + 16 * (RR ^ 2)))

        D1 = 1 + RU + (((RY1) ^ 2) * ((CS) ^ 2) / 12) * (5 - 4 * RR + 42 * RU + 13 * (RU ^ 2))
        D11 = K0 * (1 + (((RY1) ^ 2) * ((CS) ^ 2) / 2) * D1)

        Z11 = C12 - D11

        ' For x = 500000 the text is 0.99960000 whatever the northing.
        VFATORESCALA = Format$(C12, "#0.00000000")

    End Sub

    ''' <summary>
    ''' Computes the convergence on the IDATUM ellipsoid, writing it to VCM as signed
    ''' degree-minute-second text. It goes from latitude and longitude to a projected distance along
    ''' the meridian and a projected easting, then back to a footpoint latitude. VLACM and VLOCM are
    ''' read as packed DD.MMSS values and XMC gives the central meridian; the size terms use
    ''' absolute values, and the sign is applied at the end.
    ''' </summary>
    Private Sub CALCULA_CONVERGENCIAX()
        '/* DADOS DO ELIPSÓIDE REFERENCIAL ADOTADO */
        Dim LatitudeMC As Double
        Dim LongitudeMC As Double
        Dim XORJ As Double
        Dim ValorConv As Double
        Dim FATORGRAUS As Double
        Dim CMA As Double
        Dim CMB As Double
        Dim SEMIEIXOA As Double
        Dim SEMIEIXOB As Double
        Dim A2FATOR As Double
        Dim B2FATOR As Double
        Dim A4 As Double
        Dim A4Q As Double
        Dim EXC As Double
        Dim E2 As Double
        Dim E4 As Double
        Dim E6 As Double
        Dim E8 As Double
        Dim E10 As Double
        Dim COEFA As Double
        Dim COEFB As Double
        Dim COEFC As Double
        Dim COEFD As Double
        Dim COEFE As Double
        Dim COEFF As Double
        Dim COEFA2 As Double
        Dim COEFB2 As Double
        Dim COEFC2 As Double
        Dim COEFD2 As Double
        Dim COEFE2 As Double
        Dim COEFF2 As Double
        Dim B5OrigemW As Double
        Dim B6OrigemW As Double
        Dim B7OrigemW As Double
        Dim B10OrigemW As Double
        Dim N5DestinoW As Double
        Dim N6DestinoW As Double
        Dim N7DestinoW As Double
        Dim N10DestinoW As Double
        Dim D5OrigemW As Double
        Dim D6OrigemW As Double
        Dim D7OrigemW As Double
        Dim D10OrigemW As Double
        Dim C5OrigemW As Double
        Dim C6OrigemW As Double
        Dim C7OrigemW As Double
        Dim C10OrigemW As Double
        Dim N31Origem As Double
        Dim R1 As Double
        Dim R3 As Double
        Dim R4 As Double
        Dim R6 As Double
        Dim R7 As Double
        Dim R8 As Double
        Dim R10 As Double
        Dim R14 As Double
        Dim R16 As Double
        Dim FI1 As Double
        Dim DERM As Double
        Dim Q2 As Double
        Dim Q3 As Double
        Dim Q4 As Double
        Dim Q5 As Double
        Dim Q6 As Double
        Dim W2 As Double
        Dim W3 As Double
        Dim W4 As Double
        Dim W5 As Double
        Dim W6 As Double
        Dim DELTA As Double
        Dim DELTAFI As Double
        Dim SEN1 As Double
        Dim FIPE As Double
        Dim NPE As Double
        Dim TPE As Double
        Dim ETAPE As Double
        Dim TERMO1 As Double
        Dim TERMO3 As Double
        Dim TERMO5 As Double
        Dim CONVGRAUS As Double
        Dim CONVABS As Double
        Dim CONVG As Double
        Dim CONVMIN As Double
        Dim CONVMINI As Double
        Dim CONVSEG As Double
        Dim CONVSEGD As Double
        Dim CONVFINAL As Double

        LatitudeMC = VLACM
        LongitudeMC = VLOCM

        ' Val of XMC is negated, so "45" gives -45 and is compared with the negative longitudes.
        XORJ = Val(XMC) * (-1)

        ' CMA and CMB are the semi-major and semi-minor axes; with IDATUM outside 0 to 3 both stay
        ' 0 and the results become NaN.
        If IDATUM = 0 Then    'INTERNACIONAL
            CMA = CDbl(6378160)
            CMB = CDbl(6356774.71919531)
        End If
        If IDATUM = 1 Then    'SAD69
            CMA = CDbl(6378388)
            CMB = CDbl(6356911.94612795)
        End If
        If IDATUM = 2 Then    'WGS84
            CMA = CDbl(6378137)
            CMB = CDbl(6356752.31424518)
        End If
        If IDATUM = 3 Then    'SIRGAS2000
            CMA = CDbl(6378137)
            CMB = CDbl(6356752.31)
        End If

        SEMIEIXOA = CMA
        SEMIEIXOB = CMB
        ' In this routine A2FATOR is the first eccentricity sqrt(a² - b²) / a and B2FATOR is its
        ' square. This is not the flattening used under the same name in CALCULA_FATOR_ESCALAX.
        A2FATOR = Math.Sqrt((SEMIEIXOA ^ 2.0#) - (SEMIEIXOB ^ 2.0#)) / SEMIEIXOA
        B2FATOR = A2FATOR ^ 2.0#

        EXC = A2FATOR
        E2 = EXC ^ 2
        E4 = EXC ^ 4
        E6 = EXC ^ 6
        E8 = EXC ^ 8
        E10 = EXC ^ 10
        ' COEFA to COEFF are the meridian-arc series coefficients in powers of e², so the arc from
        ' the equator is a(1 - e²)(A·φ - B/2·sin 2φ + C/4·sin 4φ - …). COEFA2 is the arc per
        ' degree, and COEFB2 is the sin 2φ amplitude in metres.
        COEFB = 0.75 * E2 + 0.9375 * E4 + 1.025390625 * E6 + 1.07666015625 * E8 + 1.1103057861328125 * E10
        COEFB2 = COEFB * SEMIEIXOA * (1 - B2FATOR) / 2
        COEFA = 1 + 0.75 * E2 + 0.703125 * E4 + 0.68359375 * E6 + 0.67291259765625 * E8 + 0.6661834716796875 * E10
        COEFA2 = COEFA * SEMIEIXOA * (1 - B2FATOR) * PI / 180
        ' FATORGRAUS is 180/π, so COEFA2·FATORGRAUS is the arc per radian used to start the
        ' inverse below.
        FATORGRAUS = 180 / (Math.Atan(1.0#) * 4)

        ' For a negative value Fix gives the degrees truncated toward zero, also for a whole
        ' degree. The *100 that follows reads the packed minutes.
        If LongitudeMC < 0 Then
            ' Unpacks DD.MMSS into decimal degrees. For -45.3015, B6OrigemW is about -30.15 and
            ' B7OrigemW is Int(-29.15)/60 = -0.5. The seconds term is (-30.15 + 30)·100/3600 =
            ' -15/3600, so B10OrigemW is about -45.50417. 23.3015 takes the other branch and gives
            ' 23.50417.
            B5OrigemW = Fix(LongitudeMC)
        Else
            B5OrigemW = Int(LongitudeMC)
        End If
        B6OrigemW = (LongitudeMC - B5OrigemW) * 100
        If Int(B6OrigemW) < 0 Then
            B7OrigemW = Int(B6OrigemW + 1.0#) / 60
            B10OrigemW = B5OrigemW + B7OrigemW + (B6OrigemW - (1.0# + Int(B6OrigemW))) * 100 / 3600
        Else
            B7OrigemW = Int(B6OrigemW) / 60
            B10OrigemW = B5OrigemW + B7OrigemW + (B6OrigemW - Int(B6OrigemW)) * 100 / 3600
        End If

        COEFC = 0.234375 * E4 + 0.41015625 * E6 + 0.538330078125 * E8 + 0.63446044921875 * E10
        COEFD = 0.068359375 * E6 + 0.15380859375 * E8 + 0.23792266845703125 * E10
        COEFE = 0.01922607421875 * E8 + 0.0528717041015625 * E10
        COEFF = 0.00487518310546875 * E10

        If LatitudeMC < 0 Then
            ' The same unpacking for the latitude; N10DestinoW and C10OrigemW both hold it, and
            ' D10OrigemW repeats B10OrigemW for the longitude.
            N5DestinoW = Fix(LatitudeMC)
        Else
            N5DestinoW = Int(LatitudeMC)
        End If
        N6DestinoW = (LatitudeMC - N5DestinoW) * 100
        If Int(N6DestinoW) < 0 Then
            N7DestinoW = Int(N6DestinoW + 1.0#) / 60
            N10DestinoW = N5DestinoW + N7DestinoW + (N6DestinoW - (1.0# + Int(N6DestinoW))) * 100 / 3600
        Else
            N7DestinoW = Int(N6DestinoW) / 60
            N10DestinoW = N5DestinoW + N7DestinoW + (N6DestinoW - Int(N6DestinoW)) * 100 / 3600
        End If

        If LongitudeMC < 0 Then
            D5OrigemW = Fix(LongitudeMC)
        Else
            D5OrigemW = Int(LongitudeMC)
        End If
        D6OrigemW = (LongitudeMC - D5OrigemW) * 100
        If Int(D6OrigemW) < 0 Then
            D7OrigemW = Int(D6OrigemW + 1.0#) / 60
            D10OrigemW = D5OrigemW + D7OrigemW + (D6OrigemW - (1.0# + Int(D6OrigemW))) * 100 / 3600
        Else
            D7OrigemW = Int(D6OrigemW) / 60
            D10OrigemW = D5OrigemW + D7OrigemW + (D6OrigemW - Int(D6OrigemW)) * 100 / 3600
        End If

        ' N31Origem is the prime-vertical radius at the latitude. R1, computed next, is 0.9996
        ' times the meridian arc from the equator, multiplied by the latitude's sign so that a
        ' southern arc counts as positive.
        N31Origem = SEMIEIXOA / Math.Sqrt(1 - B2FATOR * Math.Sin(N10DestinoW * PI / 180) ^ 2)
        'TERMOS DA CONVERGÊNCIA
        R1 = 0.9996 * (SEMIEIXOA * (1 - B2FATOR) * (COEFA * (N10DestinoW * PI / 180) - (1 / 2) * COEFB * Math.Sin(2 * RADIANOS(N10DestinoW)) + (1 / 4) * COEFC * Math.Sin(4 * RADIANOS(N10DestinoW)) - (1 / 6) * COEFD * Math.Sin(6 * RADIANOS(N10DestinoW)) + (1 / 8) * COEFE * Math.Sin(8 * RADIANOS(N10DestinoW)) - (1 / 10) * COEFF * Math.Sin(10 * RADIANOS(N10DestinoW))) * Math.Sign(N10DestinoW))
        ' R3, R4 and R6 add the second, fourth and sixth power terms of the longitude difference.
        ' That difference is taken as |B10OrigemW - XORJ| in units of 10 000 arc-seconds:
        ' -45.50417 against -45 gives 0.50417·3600·0.0001, about 0.1815. R7 sums them into the
        ' projected distance along the meridian.
        R3 = N31Origem * Math.Sin(RADIANOS(N10DestinoW * Math.Sign(N10DestinoW))) * Math.Cos(RADIANOS(N10DestinoW * Math.Sign(N10DestinoW))) * 2.35044305389E-11 / 2 * 99960000.0# * ((B10OrigemW - XORJ) * 3600 * 0.0001 * Math.Sign((B10OrigemW - XORJ) * 3600 * 0.0001)) ^ 2

        A4 = Math.Sqrt(SEMIEIXOA ^ 2 - SEMIEIXOB ^ 2) / SEMIEIXOB
        A4Q = A4 ^ 2

        If LatitudeMC < 0 Then
            C5OrigemW = Fix(LatitudeMC)
        Else
            C5OrigemW = Int(LatitudeMC)
        End If
        C6OrigemW = (LatitudeMC - C5OrigemW) * 100
        If Int(C6OrigemW) < 0 Then
            C7OrigemW = Int(C6OrigemW + 1.0#) / 60
            C10OrigemW = C5OrigemW + C7OrigemW + (C6OrigemW - (1.0# + Int(C6OrigemW))) * 100 / 3600
        Else
            C7OrigemW = Int(C6OrigemW) / 60
            C10OrigemW = C5OrigemW + C7OrigemW + (C6OrigemW - Int(C6OrigemW)) * 100 / 3600
        End If

        R4 = 5.5245825495862E-22 * N31Origem * Math.Sin(RADIANOS(N10DestinoW * Math.Sign(N10DestinoW))) * Math.Cos(RADIANOS(N10DestinoW * Math.Sign(N10DestinoW))) ^ 3 / 24 * (5 - Math.Tan(RADIANOS(N10DestinoW * Math.Sign(N10DestinoW))) ^ 2 + 9 * A4Q * Math.Cos(RADIANOS(N10DestinoW * Math.Sign(N10DestinoW))) ^ 2 + 4 * A4Q ^ 2 * Math.Cos(RADIANOS(N10DestinoW * Math.Sign(N10DestinoW))) ^ 4) * 0.9996 * 1.0E+16 * ((B10OrigemW - XORJ) * 3600 * 0.0001 * Math.Sign((B10OrigemW - XORJ) * 3600 * 0.0001)) ^ 4

        R6 = 1.29852166793243E-32 * N31Origem * (Math.Sin(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) * (Math.Cos(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 5 / 720) * (61 - 58 * Math.Tan(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 2 + Math.Tan(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 4 + 270 * A4Q * Math.Cos(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 2 - 330 * A4Q * Math.Sin(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 2) * 0.9996 * 1.0E+24) * (0.0001 * (XORJ * Math.Sign(XORJ) - D10OrigemW * Math.Sign(D10OrigemW)) * 3600 * Math.Sign(0.0001 * (D10OrigemW * Math.Sign(XORJ) - XORJ * Math.Sign(D10OrigemW)) * 3600)) ^ 6

        R7 = R1 + R3 + R4 + R6

        ' FI1 is the first footpoint estimate in radians: R7 over k0 times the arc per radian.
        ' DERM is the arc's derivative at FI1. The Q and W terms invert the arc series, so DELTAFI
        ' corrects FI1 to FIPE without iterating.
        FI1 = R7 / (0.9996 * COEFA2 * FATORGRAUS)
        COEFC2 = COEFC * SEMIEIXOA * (1 - B2FATOR) / 4
        COEFD2 = COEFD * SEMIEIXOA * (1 - B2FATOR) / 6
        COEFE2 = COEFE * SEMIEIXOA * (1 - B2FATOR) / 8
        COEFF2 = COEFF * SEMIEIXOA * (1 - B2FATOR) / 10
        DERM = COEFA2 * FATORGRAUS - 2 * COEFB2 * Math.Cos(2 * FI1) + 4 * COEFC2 * Math.Cos(4 * FI1) - 6 * COEFD2 * Math.Cos(6 * FI1) + 8 * COEFE2 * Math.Cos(8 * FI1) - 10 * COEFF2 * Math.Cos(10 * FI1)
        Q2 = -1 / DERM * (2 * COEFB2 * Math.Sin(2 * FI1) - 8 * COEFC2 * Math.Sin(4 * FI1) + 18 * COEFD2 * Math.Sin(6 * FI1))
        Q3 = -1 / DERM * ((4 / 3) * COEFB2 * Math.Cos(2 * FI1) - ((32 / 3) * (COEFC2 * Math.Cos(4 * FI1)) + 36 * COEFD2 * Math.Cos(6 * FI1)))
        Q4 = -1 / DERM * ((2 / 3) * COEFB2 * Math.Sin(2 * FI1) + (32 / 3) * COEFC2 * Math.Sin(4 * FI1) - 54 * COEFD2 * Math.Sin(6 * FI1))
        Q5 = -1 / DERM * ((4 / 15) * COEFB2 * Math.Cos(2 * FI1) + (128 / 15) * COEFC2 * Math.Cos(4 * FI1) - 64.8 * COEFD2 * Math.Cos(6 * FI1))
        W3 = Q3 + 2 * Q2 ^ 2
        W4 = Q4 + 5 * Q2 * Q3 + 5 * Q2 ^ 3
        W5 = Q5 + 6 * Q2 * Q4 + 3 * Q3 ^ 2 + 21 * Q2 ^ 2 * Q3 + 14 * Q2 ^ 4
        Q6 = -1 / DERM * ((4 / 15) * COEFB2 * Math.Sin(2 * FI1) - (128 / 15) * COEFC2 * Math.Sin(4 * FI1) + 64.8 * COEFD2 * Math.Sin(6 * FI1))
        W2 = Q2
        DELTA = (COEFB2 * Math.Sin(2 * FI1) - COEFC2 * Math.Sin(4 * FI1) + COEFD2 * Math.Sin(6 * FI1) - COEFE2 * Math.Sin(8 * FI1) + COEFF2 * Math.Sin(10 * FI1)) / DERM
        W6 = Q6 + 7 * (Q2 * Q5 + Q3 * Q4) + 28 * (Q2 ^ 2 * Q4 + Q2 * Q3 ^ 2) + 84 * Q2 ^ 3 * Q3 + 42 * Q2 ^ 5
        DELTAFI = DELTA + W2 * DELTA ^ 2 + W3 * DELTA ^ 3 + W4 * DELTA ^ 4 + W5 * DELTA ^ 5 + W6 * DELTA ^ 6

        ' R8, R10 and R14 are the first, third and fifth power terms of the longitude difference
        ' in the easting series, so R16 is the projected offset from the central meridian in
        ' metres.
        R8 = N31Origem * Math.Cos(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) * 4.84813681107636E-06 * 0.9996 * 10000 * ((D10OrigemW - XORJ) * 3600 * 0.0001 * Math.Sign((D10OrigemW - XORJ) * 3600 * 0.0001))

        R10 = 1.13952694919095E-16 * N31Origem * (Math.Cos(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 3 / 6) * (1 - Math.Tan(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 2 + A4Q * Math.Cos(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 2) * 0.9996 * 1.0E+12 * (0.0001 * (XORJ * Math.Sign(XORJ) - D10OrigemW * Math.Sign(D10OrigemW)) * 3600) ^ 3 * Math.Sign(0.0001 * (XORJ * Math.Sign(XORJ) - D10OrigemW * Math.Sign(D10OrigemW)) * 3600)

        R14 = 2.6783932024479E-27 * N31Origem * Math.Cos(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 5 / 120 * (5 - 18 * Math.Tan(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 2 + Math.Tan(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 4 + 14 * A4Q * Math.Cos(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 2 - 58 * A4Q * Math.Sin(RADIANOS(C10OrigemW * Math.Sign(C10OrigemW))) ^ 2) * 0.9996 * 1.0E+20 * (0.0001 * (XORJ * Math.Sign(XORJ) - D10OrigemW * Math.Sign(D10OrigemW)) * 3600 * Math.Sign(0.0001 * (XORJ * Math.Sign(XORJ) - D10OrigemW * Math.Sign(D10OrigemW)) * 3600)) ^ 5

        R16 = R8 + R10 + R14

        SEN1 = 4.84813681E-06
        FIPE = FI1 + DELTAFI
        NPE = SEMIEIXOA / (1 - B2FATOR * Math.Sin(FIPE) ^ 2) ^ 0.5
        TPE = Math.Tan(FIPE)
        ETAPE = A4Q ^ 0.5 * Math.Cos(FIPE)
        ' Convergence from the footpoint: x·tanφ/N, minus the x³ term, plus the x⁵ term.
        ' 0.9988004799360002 and 0.9980015993601282 are 0.9996 cubed and to the fifth, matching
        ' the powers of R16, and dividing by SEN1 gives arc-seconds.
        TERMO5 = (2 + 5 * TPE ^ 2 + 3 * TPE ^ 4) * R16 ^ 5 * (Math.Tan(FIPE) / (15 * NPE ^ 5 * SEN1 * 0.9980015993601282))
        TERMO3 = (1 + TPE ^ 2 - ETAPE ^ 2 - 2 * ETAPE ^ 4) * (-1) * R16 ^ 3 * (Math.Tan(FIPE) / (3 * NPE ^ 3 * SEN1 * 0.9988004799360002))
        TERMO1 = Math.Tan(FIPE) / (NPE * SEN1 * 0.9996) * R16

        'CONVERGÊNCIA
        CONVGRAUS = (TERMO5 + TERMO3 + TERMO1) / 3600
        ' Splits the size of the convergence into whole degrees, whole minutes and seconds;
        ' CONVSEGD moves the seconds four places right, so 15 seconds packs as 0.0015 after the
        ' minutes.
        CONVABS = Math.Abs(CONVGRAUS)
        If CONVABS < 0 Then
            CONVG = 1 + Int(CONVABS)
        Else
            CONVG = Int(CONVABS)
        End If
        CONVMIN = (CONVABS - CONVG) * 60
        CONVMINI = Int(CONVMIN)
        CONVSEG = Math.Abs(Int(CONVMIN) - CONVMIN) * 60
        CONVSEGD = CONVSEG / 10000
        ' The result is packed as DD.MMSSss. The terms above use only the size of the longitude
        ' difference, so the sign is that of (longitude - meridian) · latitude, as in
        ' CALCULA_CONVERGENCIA_FATORDEESCALA. For example, 0°30'15" west of the meridian in the
        ' south gives +(0.30 + 0 + 0.0015) = 0.3015.
        CONVFINAL = Math.Sign((D10OrigemW - XORJ) * CONVGRAUS) * (CONVMINI / 100 + CONVG + CONVSEGD)
        ValorConv = CONVFINAL

        VCM = Format$(ValorConv, "+#00.000000;-#00.000000")
        ' Cuts the packed text by position. 0.3015 formats as "+00.301500", giving "+00°30'15.00"
        ' ". This relies on two-digit degrees and a one-character decimal separator.
        VCM = Mid(VCM, 1, 3) + "°" + Mid(VCM, 5, 2) + "'" + Format$(CONVSEGD * 10000, "00.00") + """ "

    End Sub
    ''' <summary>
    ''' Converts degrees to radians, taking π as 4·Atan(1) rather than the form field PI; the ByRef
    ''' argument is not changed.
    ''' </summary>
    Private Function RADIANOS(ByRef ANGG As Double) As Double
        RADIANOS = ANGG * (4 * Math.Atan(1) / 180)
    End Function
    ''' <summary>
    ''' Converts radians to degrees, the inverse of RADIANOS.
    ''' </summary>
    Private Function GRAUS(ByRef ANGR As Double) As Double
        GRAUS = ANGR * (180 / (4 * Math.Atan(1)))
    End Function

    ''' <summary>
    ''' Keeps XMC equal to the chosen meridian text, which the two X routines read with Val.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged
        XMC = ComboBox4.Text
    End Sub
    ''' <summary>
    ''' Returns the azimuth, clockwise from north, of the side from vertex II - 1 to vertex II in
    ''' XCOORDX and XCOORDY, as FCDEGGMS text with NCDA seconds decimals. Vertex 0 gets 0, and any
    ''' exception, such as an index past the arrays, also gives the text for 0.
    ''' </summary>
    Public Function FAZMT(ByVal II As Integer) As String

        Try
            Dim ANGRADI As Double

            Dim PXXI As Double
            Dim PYYI As Double
            Dim PXXR As Double
            Dim PYYR As Double
            Dim ANGDEC As Double

            If II = 0 Then
                ANGDEC = 0
            Else
                PXXR = Val(XCOORDX(II))
                PYYR = Val(XCOORDY(II))
                PXXI = Val(XCOORDX(II - 1))
                PYYI = Val(XCOORDY(II - 1))
                ' Atan gives the angle from east, between -90 and 90. Subtracting it from 450
                ' measures clockwise from north, and a westward step adds 180, giving ranges of
                ' 360 to 540 and 540 to 720. One subtraction of 360 brings either into 0 to 360:
                ' (0,0) to (10,10) gives 405 - 360 = 45, and to (-10,-10) gives 585 - 360 = 225.
                If PXXR - PXXI < 0 Then
                    ANGRADI = Math.Atan((PYYR - PYYI) / (PXXR - PXXI))
                    ANGDEC = 450 - GRAUS(ANGRADI) + 180
                Else
                    ANGRADI = Math.Atan((PYYR - PYYI) / (PXXR - PXXI))
                    ANGDEC = 450 - GRAUS(ANGRADI)
                End If
                If ANGDEC > 360 Then
                    ANGDEC = ANGDEC - 360
                End If
            End If

            FAZMT = FCDEGGMS(ANGDEC, NCDA, "")
        Catch ex As Exception
            FAZMT = FCDEGGMS(0, NCDA, "")
        End Try

    End Function
    ''' <summary>
    ''' Same computation and fallback as FAZMT.
    ''' </summary>
    Public Function FAZMTX(ByVal II As Integer) As String

        Try
            Dim ANGRADI As Double

            Dim PXXI As Double
            Dim PYYI As Double
            Dim PXXR As Double
            Dim PYYR As Double
            Dim ANGDEC As Double

            If II = 0 Then
                ANGDEC = 0
            Else
                PXXR = Val(XCOORDX(II))
                PYYR = Val(XCOORDY(II))
                PXXI = Val(XCOORDX(II - 1))
                PYYI = Val(XCOORDY(II - 1))
                If PXXR - PXXI < 0 Then
                    ANGRADI = Math.Atan((PYYR - PYYI) / (PXXR - PXXI))
                    ANGDEC = 450 - GRAUS(ANGRADI) + 180
                Else
                    ANGRADI = Math.Atan((PYYR - PYYI) / (PXXR - PXXI))
                    ANGDEC = 450 - GRAUS(ANGRADI)
                End If
                If ANGDEC > 360 Then
                    ANGDEC = ANGDEC - 360
                End If
            End If

            FAZMTX = FCDEGGMS(ANGDEC, NCDA, "")
        Catch ex As Exception
            FAZMTX = FCDEGGMS(0, NCDA, "")
        End Try
    End Function
    ''' <summary>
    ''' Formats decimal degrees as degrees, minutes and seconds with NCD decimals on the seconds (-1
    ''' drops them). Fix truncates each part toward zero and Abs strips its sign, which is added
    ''' separately. ISTR "LAT" or "LON" appends a hemisphere letter; anything else puts a minus in
    ''' front of negative values.
    ''' </summary>
    Public Function FCDEGGMS(ByVal ANGDEC As Double, ByVal NCD As Integer, ByVal ISTR As String) As String
        Dim A9SS As String
        Dim ANGR As Double
        Dim ANGRGG As Double
        Dim ANGRMM As Double
        Dim ANGRSS As Double

        ANGR = ANGDEC

        ANGRGG = Fix(ANGR)
        ANGRMM = Fix((ANGR - ANGRGG) * 60)
        ANGRSS = ((ANGR - ANGRGG) * 60 - ANGRMM) * 60

        Dim A9SSGG As String
        Dim A9SSMM As String
        Dim A9SSSS As String

        A9SSGG = Math.Abs(ANGRGG)
        A9SSMM = Format$(Math.Abs(ANGRMM), "00")
        A9SSSS = ""
        If NCD = -1 Then A9SSSS = ""
        ' NCD outside -1 to 4 leaves the seconds empty, but from 0 up a second mark is still
        ' added.
        If NCD = 0 Then A9SSSS = Format$(Math.Abs(ANGRSS), "00")
        If NCD = 1 Then A9SSSS = Format$(Math.Abs(ANGRSS), "00.0")
        If NCD = 2 Then A9SSSS = Format$(Math.Abs(ANGRSS), "00.00")
        If NCD = 3 Then A9SSSS = Format$(Math.Abs(ANGRSS), "00.000")
        If NCD = 4 Then A9SSSS = Format$(Math.Abs(ANGRSS), "00.0000")
        ' Seconds that round up to 60, at any NCD, carry into the minutes and the degrees.
        If A9SSSS.StartsWith("60") Then
            ' For 10.999999 with NCD 0, the seconds 59.9964 show as "60" and become "00". The
            ' minutes then go from 59 to 60 and so to "00", and the degrees to 11, giving
            ' 11°00'00".
            A9SSSS = Replace(A9SSSS, "6", "0", 1, 1)
            A9SSMM = Format$(Math.Abs(ANGRMM) + 1, "00")
            If A9SSMM = "60" Then
                A9SSMM = "00"
                A9SSGG = Math.Abs(ANGRGG) + 1
            End If
        End If
        If NCD > -1 Then A9SSSS = A9SSSS + """"

        ' A dot decimal separator from Format$ becomes a comma.
        A9SSSS = Replace(A9SSSS, ".", ",")

        Dim SINALCONV As String
        Dim A9IS As String

        A9IS = ISTR

        Select Case A9IS
            Case "LAT"
                SINALCONV = "S"
                ' Zero counts as south or west, since only a positive value picks N or E.
                If ANGDEC > 0 Then SINALCONV = "N"
                A9SS = A9SSGG + "°" + A9SSMM + "'" + A9SSSS + SINALCONV
            Case "LON"
                SINALCONV = "W"
                If ANGDEC > 0 Then SINALCONV = "E"
                A9SS = A9SSGG + "°" + A9SSMM + "'" + A9SSSS + SINALCONV
            Case Else
                SINALCONV = ""
                If ANGDEC < 0 Then SINALCONV = "-"
                A9SS = SINALCONV + A9SSGG + "°" + A9SSMM + "'" + A9SSSS

        End Select

        Return A9SS

    End Function

    ''' <summary>
    ''' Both ComboBox12 handlers write VSXNFONTE; this one runs on every text change, including
    ''' typing.
    ''' </summary>
    Private Sub ComboBox12_TextChanged(sender As Object, e As EventArgs) Handles ComboBox12.TextChanged
        VSXNFONTE = ComboBox12.Text
    End Sub

    ''' <summary>
    ''' Copies TXT11's text to VSXUSERR3; having no Handles clause, it runs only where attached with
    ''' AddHandler.
    ''' </summary>
    Private Sub TXT11_TextChanged(sender As Object, e As EventArgs)
        VSXUSERR3 = TXT11.Text
    End Sub

    ''' <summary>
    ''' Sets VSXNFONTE from the selected item's text when the selection changes.
    ''' </summary>
    Private Sub ComboBox12_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox12.SelectedIndexChanged
        VSXNFONTE = ComboBox12.SelectedItem.ToString
    End Sub

End Class
