' Computes two values for a Transverse Mercator grid with scale factor 0.9996: the point scale
' factor from an easting and northing, and the meridian convergence from a latitude and longitude.
' Inputs and outputs travel through form fields rather than parameters. ComboBox4 supplies the
' central meridian text, IDATUM picks the constant set, and each calculation leaves a formatted
' string in VFATORESCALA or _convergenceText. Apart from the shared _pi, the two calculations are
' independent and can run in either order. ModMEMORIAL adds program-wide public state and number
' formatting in the Brazilian Portuguese culture.
Imports System.Math

Partial Public Class FormMEMORIAL
    Inherits Form

    Dim _pi As Double
    ''' <summary>
    ''' Holds a control together with its left, top, width and height as Single values.
    ''' </summary>
    Private Structure ControlPlaces
        Dim Contrl As Control
        Dim Left As Single
        Dim Top As Single
        Dim Width As Single
        Dim Height As Single
    End Structure

    ''' <summary>
    ''' Easting and northing as text. Val reads them with '.' as the decimal point and stops at the
    ''' first character it cannot read, so "7395000,5" becomes 7395000.
    ''' </summary>
    Dim _utmX, _utmY As String
    ''' <summary>
    ''' Latitude and longitude packed as degrees + minutes/100 + seconds/10000, with the whole value
    ''' carrying the sign. CALCULA_CONVERGENCIA unpacks them.
    ''' </summary>
    Dim _latitudeCm, _longitudeCm As Double
    ''' <summary>
    ''' Results as text: the convergence in degrees, minutes and seconds, and the scale factor with
    ''' eight decimals.
    ''' </summary>
    Dim _convergenceText, VFATORESCALA As String
    ''' <summary>
    ''' Selects the constant set in both calculations.
    ''' </summary>
    Dim IDATUM As Integer
    ''' <summary>
    ''' Text of ComboBox4. Both calculations negate its numeric value, so an entry of 45 is used as
    ''' -45.
    ''' </summary>
    Dim _centralMeridian As String

    ''' <summary>
    ''' Turns the easting and northing into an approximate latitude and a longitude offset from the
    ''' central meridian, then evaluates the scale factor series XR2 there. Only XR2 leaves the
    ''' method, through VFATORESCALA; the other series results stay local.
    ''' </summary>
    Private Sub CALCULA_FATOR_ESCALA()
        Dim MRAIO As Double
        Dim MINV_F As Double
        Dim XUY As Double
        Dim YUX As Double
        Dim XMCZ As Double
        Dim M500000 As Double
        Dim M10000000 As Double
        Dim FATORK0 As Double
        Dim XN As Double
        Dim XEL2 As Double
        Dim XEL4 As Double
        Dim XM As Double
        Dim XMU As Double
        Dim XE1 As Double
        Dim XJ1 As Double
        Dim XDLTLX As Double
        Dim XDLX As Double
        Dim XE2 As Double
        Dim XE4 As Double
        Dim XE6 As Double
        Dim XEPSL As Double
        Dim XNU2 As Double
        Dim XNU4 As Double
        Dim XNU As Double
        Dim XX As Double
        Dim XJ2 As Double
        Dim XJ3 As Double
        Dim XJ4 As Double
        Dim XL As Double
        Dim XUF As Double
        Dim XWF As Double
        Dim XTF As Double
        Dim XE10 As Double
        Dim XFC As Double
        Dim XR2 As Double
        Dim XRP As Double
        Dim XC3 As Double
        Dim XFC1 As Double

        ' _pi is set here and in CONVERTE (FormMEMORIAL.6.vb). CALCULA_CONVERGENCIA reads it
        ' without setting it, so one of the two must run first; otherwise _pi is still 0 there,
        ' and XARCGRAU and every Sin(... * _pi / 180) term become 0.
        _pi = 3.14159265358979
        MRAIO = 0.0
        ' The radius and the flattening below depend on IDATUM. Any
        ' IDATUM outside 0–3 leaves MRAIO at 0. The Double divisions by MRAIO then yield Infinity
        ' or NaN rather than an exception.
        If IDATUM = 0 Then MRAIO = 6378160
        If IDATUM = 1 Then MRAIO = 6378388
        If IDATUM = 2 Then MRAIO = 6378137
        If IDATUM = 3 Then MRAIO = 6378137
        ' Flattening kept for IDATUM 0. IDATUM 1 to 3 replace it with (a - b) / a, using their
        ' polar radius.
        MINV_F = 0.003352891869237217
        If IDATUM = 1 Then MINV_F = (MRAIO - 6356911.94612795) / MRAIO
        If IDATUM = 2 Then MINV_F = (MRAIO - 6356752.31424518) / MRAIO
        If IDATUM = 3 Then MINV_F = (MRAIO - 6356752.31) / MRAIO
        XUY = Val(_utmX)
        YUX = Val(_utmY)
        XMCZ = Val(_centralMeridian) * (-1)
        M10000000 = 10000000
        M500000 = 500000
        FATORK0 = 0.9996

        ' 1 / (2/f - 1) equals f / (2 - f), the third flattening that drives the series
        ' coefficients below.
        XN = (2 / MINV_F - 1) ^ (-1)
        XEL2 = 1 + 3 * XN * (-1 + 1.75 * XN * (1 - XN / 0.79))
        XEL4 = 1 - XEL2 + 4 / 10 ^ 10
        XM = 3 * XN * (1 - XN / 0.269)
        XMU = 1.88 * XM
        ' The northing minus 10000000, reduced by k0 and the radius, gives a first latitude in
        ' radians; XDLTLX then corrects it.
        XE1 = (YUX - M10000000) * (1 - MINV_F) / (FATORK0 * XEL2 * MRAIO)
        XJ1 = Cos(XE1) ^ 2
        XDLTLX = XE1 + XEL4 * XJ1 * Tan(XE1) * (1 + XM * XJ1 * (1 + XMU * XJ1))
        XDLX = Tan(XDLTLX)
        XE2 = XDLX ^ 2
        ' First eccentricity squared, 2f - f². XE6 turns it into the second eccentricity squared.
        XE4 = 2 * MINV_F - MINV_F ^ 2
        XE6 = XE4 / (1 - XE4)
        XEPSL = XE6 * Cos(XDLTLX) ^ 2
        XNU2 = Sqrt(1 + XEPSL)
        ' Distance from the central meridian, easting minus 500000, reduced by k0 and the radius.
        ' At easting 500000 this is 0, which makes XL 0 and XR2 exactly FATORK0.
        XNU4 = XNU2 * (1 - MINV_F) * (XUY - M500000) / (MRAIO * FATORK0)
        XNU = XNU4 ^ 2
        XX = XDLX * XNU / 2
        XJ2 = XE2 * (1 - XEPSL * (2 + 3 * XEPSL)) + XEPSL * (2 - XEPSL)
        XJ3 = 4 + 3 * XE2 * (2 + XE2)
        XDLX = XX * (-1 - XEPSL + XNU / 12 * (5 + 3 * XJ2 - XNU / 2 * XJ3))
        XJ4 = 1 + 2 * XE2 + XEPSL - XNU / 20 * (5.5 + 4 * XE2 * (7 + 6 * XE2))
        ' Longitude offset from the central meridian in radians, from the distance term and the
        ' corrected latitude.
        XL = XNU4 / Cos(XDLTLX) * (1 - XNU / 6 * XJ4)
        XUF = XDLTLX + XDLX
        XWF = Sin(XUF)
        XTF = Cos(XUF)
        XE10 = _pi * XMCZ / 180 + XL
        XFC = XL * XWF + XL ^ 3 / 3 * XWF * XTF ^ 2 * (1 + 3 * XEPSL + 2 * XEPSL ^ 2) + XL ^ 5 / 15 * XWF * XTF ^ 4 * (2 - XE2)
        ' Its leading term adds XL²·cos²(latitude)/2·(1+XEPSL) to 1, so the factor rises from
        ' 0.9996 as the point moves away from the meridian.
        XR2 = FATORK0 * (1 + XL ^ 2 * XTF ^ 2 / 2 * (1 + XEPSL) + XL ^ 4 * XTF ^ 4 / 24 * (5 - 4 * XE2 + 14 * XEPSL + 13 * XEPSL ^ 2 - 28 * XE2 * XEPSL + 4 * XEPSL ^ 3 - 48 * XE2 * XEPSL ^ 2 - 24 * XE2 * XEPSL ^ 3) + XL ^ 6 * XTF ^ 6 / 720 * (61 - 148 * XE2 + 16 * XE2 ^ 2))
        XC3 = 1 + XEPSL + XL ^ 2 * XTF ^ 2 / 12 * (5 - 4 * XE2 + 42 * XEPSL + 13 * XEPSL ^ 2)
        XRP = FATORK0 * (1 + XL ^ 2 * XTF ^ 2 / 2 * XC3)
        XFC1 = XR2 - XRP

        'CALCULANDO O FATOR DE ESCALA 31-05-2012
        VFATORESCALA = Format(XR2, "#0.00000000")
    End Sub

    ''' <summary>
    ''' Unpacks the stored latitude and longitude, then builds a grid northing (VC3Y) and easting
    ''' distance (VC2Y) with k0 0.9996. It recovers the footpoint latitude phing from the northing
    ''' and sums a series in the easting to get the convergence, which it writes to
    ''' _convergenceText.
    ''' </summary>
    Private Sub CALCULA_CONVERGENCIA()
        Dim lat, lon As Double
        Dim XMCZ As Double
        Dim a, b As Double
        Dim MRAIO, MINV_F, e2l, E4 As Double
        Dim XN, XN2, XN4, XN6, XN8, XN10 As Double
        Dim XCA, XCB, XCC, XCD, XCE, XCF As Double
        Dim XQ1, XQ2, XQ3, XQ4, XQ5 As Double
        Dim XARCGRAU, XGRAD As Double
        Dim LONGG, LOM, LONGM, SGLONG As Double
        Dim LATG, LATM, LATGM, SLLAT As Double
        Dim LONGG2, LOM2, LONGM2, XLONG2 As Double
        Dim LATG2, LATM2, LATGM2, XLAT0 As Double
        Dim XNY, XNX, XNX2 As Double
        Dim XC1Y, XC2Y, XC3Y, XC4Y, VC3Y, XLDELTA As Double
        Dim XE1Y, XF1Y, XE2Y, XF2Y, XG2Y, XE3Y, XF3Y, XG3Y As Double
        Dim XC2Y2, XL2Y2, XC1Y1, XE4Y, XF4Y As Double
        Dim XC5Y, XC6Y, XC7Y, VC2Y As Double
        Dim lambg, phing, XF, V, V2, A1, A2, A3 As Double
        Dim XLONGPMA, XABS, XGRAUS, XMINS, XMIN, XSEG, XSEGD, XGMS, XCONV As Double

        lat = _latitudeCm
        lon = _longitudeCm
        XMCZ = Val(_centralMeridian) * (-1)

        ' With IDATUM outside 0 to 3, a and b stay 0, so e2l is 0/0 and every later value is NaN.
        If IDATUM = 0 Then a = 6378160 : b = 6356774.71919531
        If IDATUM = 1 Then a = 6378388 : b = 6356911.94612795
        If IDATUM = 2 Then a = 6378137 : b = 6356752.31424518
        If IDATUM = 3 Then a = 6378137 : b = 6356752.31

        MRAIO = a
        ' Here MINV_F holds the polar radius b, not a flattening as it does in
        ' CALCULA_FATOR_ESCALA.
        MINV_F = b
        ' First eccentricity sqrt(a²-b²)/a. E4 is its square, and XN2 to XN10 are its even powers.
        e2l = Sqrt(MRAIO ^ 2 - MINV_F ^ 2) / MRAIO
        E4 = e2l ^ 2

        XN = e2l
        XN2 = XN ^ 2
        XN4 = XN ^ 4
        XN6 = XN ^ 6
        XN8 = XN ^ 8
        XN10 = XN ^ 10
        ' XCA to XCF are the meridian-arc series coefficients in powers of e². XC1Y and the XQ
        ' terms both use them.
        XCB = 0.75 * XN2 + 0.9375 * XN4 + 1.025390625 * XN6 + 1.07666015625 * XN8 + 1.1103057861328125 * XN10
        XQ1 = XCB * MRAIO * (1 - E4) / 2
        XCA = 1 + 0.75 * XN2 + 0.703125 * XN4 + 0.68359375 * XN6 + 0.67291259765625 * XN8 + 0.6661834716796875 * XN10
        ' Meridian arc per degree. Multiplied by XGRAD below, it becomes arc per radian.
        XARCGRAU = XCA * MRAIO * (1 - E4) * _pi / 180
        ' 180/π taken from Atan, so it does not depend on _pi.
        XGRAD = 180 / (Atan(1) * 4)

        'LATITUDE E LONGITUDE INICIAIS (SEXAGESIMAIS)
        If lon < 0 Then
            LONGG = Fix(lon)
        Else
            LONGG = Int(lon)
        End If
        LOM = (lon - LONGG) * 100
        ' Int rounds down, so a negative minutes part would be one too low; Int(LOM + 1) restores
        ' truncation toward zero. For -46.3015: LONGG is -46 and LOM is -30.15. Int(-29.15)/60
        ' gives -0.5, and the leftover -0.15 becomes -15/3600, so SGLONG is -46.504167.
        If Int(LOM) < 0 Then
            LONGM = Int(LOM + 1) / 60
            SGLONG = LONGG + LONGM + (LOM - (1 + Int(LOM))) * 100 / 3600
        Else
            LONGM = Int(LOM) / 60
            SGLONG = LONGG + LONGM + (LOM - Int(LOM)) * 100 / 3600
        End If
        XCC = 0.234375 * XN4 + 0.41015625 * XN6 + 0.538330078125 * XN8 + 0.63446044921875 * XN10
        XCD = 0.068359375 * XN6 + 0.15380859375 * XN8 + 0.23792266845703125 * XN10
        XCE = 0.01922607421875 * XN8 + 0.0528717041015625 * XN10
        XCF = 0.00487518310546875 * XN10
        ' The same unpacking turns the latitude into SLLAT.
        If lat < 0 Then
            LATG = Fix(lat)
        Else
            LATG = Int(lat)
        End If
        LATM = (lat - LATG) * 100
        If Int(LATM) < 0 Then
            LATGM = Int(LATM + 1) / 60
            SLLAT = LATG + LATGM + (LATM - (1 + Int(LATM))) * 100 / 3600
        Else
            LATGM = Int(LATM) / 60
            SLLAT = LATG + LATGM + (LATM - Int(LATM)) * 100 / 3600
        End If

        ' Repeats the longitude unpacking, so XLONG2 always equals SGLONG.
        If lon < 0 Then
            LONGG2 = Fix(lon)
        Else
            LONGG2 = Int(lon)
        End If
        LOM2 = (lon - LONGG2) * 100
        If Int(LOM2) < 0 Then
            LONGM2 = Int(LOM2 + 1) / 60
            XLONG2 = LONGG2 + LONGM2 + (LOM2 - (1 + Int(LOM2))) * 100 / 3600
        Else
            LONGM2 = Int(LOM2) / 60
            XLONG2 = LONGG2 + LONGM2 + (LOM2 - Int(LOM2)) * 100 / 3600
        End If

        ' Prime-vertical radius of curvature at the latitude, a/sqrt(1 - e²·sin²φ).
        XNY = MRAIO / Sqrt(1 - E4 * Sin(SLLAT * _pi / 180) ^ 2)
        ' The arc series is odd in the latitude, and multiplying by Sign(SLLAT) yields its size
        ' for either hemisphere.
        XC1Y = 0.9996 * (MRAIO * (1 - E4) * (XCA * (SLLAT * _pi / 180) - 0.5 * XCB * Sin(2 * RADIANOS(SLLAT)) + 0.25 * XCC * Sin(4 * RADIANOS(SLLAT)) - 1 / 6 * XCD * Sin(6 * RADIANOS(SLLAT)) + 0.125 * XCE * Sin(8 * RADIANOS(SLLAT)) - 0.1 * XCF * Sin(10 * RADIANOS(SLLAT))) * Sign(SLLAT))
        ' The longitude difference enters as an absolute value in units of 10⁴ arcseconds (degrees
        ' × 3600 × 0.0001).
        XC2Y = XNY * Sin(RADIANOS(SLLAT * Sign(SLLAT))) * Cos(RADIANOS(SLLAT * Sign(SLLAT))) * 2.35044305389E-11 / 2 * 99960000.0 * ((SGLONG - XMCZ) * 3600 * 0.0001 * Sign((SGLONG - XMCZ) * 3600 * 0.0001)) ^ 2

        ' Second eccentricity sqrt(a²-b²)/b; XNX2 is its square.
        XNX = Sqrt(MRAIO ^ 2 - MINV_F ^ 2) / MINV_F

        XNX2 = XNX ^ 2

        ' Repeats the latitude unpacking, so XLAT0 always equals SLLAT.
        If lat < 0 Then
            LATG2 = Fix(lat)
        Else
            LATG2 = Int(lat)
        End If
        LATM2 = (lat - LATG2) * 100
        If Int(LATM2) < 0 Then
            LATGM2 = Int(LATM2 + 1) / 60
            XLAT0 = LATG2 + LATGM2 + (LATM2 - (1 + Int(LATM2))) * 100 / 3600
        Else
            LATGM2 = Int(LATM2) / 60
            XLAT0 = LATG2 + LATGM2 + (LATM2 - Int(LATM2)) * 100 / 3600
        End If

        XC3Y = 5.5245825495862E-22 * XNY * Sin(RADIANOS(SLLAT * Sign(SLLAT))) * Cos(RADIANOS(SLLAT * Sign(SLLAT))) ^ 3 / 24 *
               (5 - Tan(RADIANOS(SLLAT * Sign(SLLAT))) ^ 2 + 9 * XNX2 * Cos(RADIANOS(SLLAT * Sign(SLLAT))) ^ 2 _
               + 4 * XNX2 ^ 2 * Cos(RADIANOS(SLLAT * Sign(SLLAT))) ^ 4) * 0.9996 * 10 ^ 16 _
               * ((SGLONG - XMCZ) * 3600 * 0.0001 * Sign((SGLONG - XMCZ) * 3600 * 0.0001)) ^ 4

        XC4Y = 1.29852166793243E-32 * XNY * (Sin(RADIANOS(XLAT0 * Sign(XLAT0))) * (Cos(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 5 / 720) *
               (61 - 58 * Tan(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 2 + Tan(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 4 _
               + 270 * XNX2 * Cos(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 2 - 330 * XNX2 * Sin(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 2) * 0.9996 * 10 ^ 24) _
               * (0.0001 * (XMCZ * Sign(XMCZ) - XLONG2 * Sign(XLONG2)) * 3600 * Sign(0.0001 * (XLONG2 * Sign(XMCZ) - XMCZ * Sign(XLONG2)) * 3600)) ^ 6

        VC3Y = XC1Y + XC2Y + XC3Y + XC4Y
        ' Dividing the northing by k0 and the arc length per radian gives a first footpoint
        ' latitude in radians. XF4Y later corrects it.
        XLDELTA = VC3Y / (0.9996 * XARCGRAU * XGRAD)

        XQ2 = XCC * MRAIO * (1 - E4) / 4
        XQ3 = XCD * MRAIO * (1 - E4) / 6
        XQ4 = XCE * MRAIO * (1 - E4) / 8
        XQ5 = XCF * MRAIO * (1 - E4) / 10

        ' XE1Y is the derivative of the meridian-arc series at XLDELTA. The XF, XE and XG terms
        ' and XC1Y1 feed a power series in XC1Y1 whose sum, XF4Y, is added to XLDELTA.
        XE1Y = XARCGRAU * XGRAD - 2 * XQ1 * Cos(2 * XLDELTA) + 4 * XQ2 * Cos(4 * XLDELTA) _
               - 6 * XQ3 * Cos(6 * XLDELTA) + 8 * XQ4 * Cos(8 * XLDELTA) - 10 * XQ5 * Cos(10 * XLDELTA)
        XF1Y = -1 / XE1Y * (2 * XQ1 * Sin(2 * XLDELTA) - 8 * XQ2 * Sin(4 * XLDELTA) + 18 * XQ3 * Sin(6 * XLDELTA))
        XE2Y = -1 / XE1Y * (4 / 3 * XQ1 * Cos(2 * XLDELTA) - (32 / 3 * (XQ2 * Cos(4 * XLDELTA)) + 36 * XQ3 * Cos(6 * XLDELTA)))
        XF2Y = -1 / XE1Y * (2 / 3 * XQ1 * Sin(2 * XLDELTA) + 32 / 3 * XQ2 * Sin(4 * XLDELTA) - 54 * XQ3 * Sin(6 * XLDELTA))
        XG2Y = -1 / XE1Y * (4 / 15 * XQ1 * Cos(2 * XLDELTA) + 128 / 15 * XQ2 * Cos(4 * XLDELTA) - 324 / 5 * XQ3 * Cos(6 * XLDELTA))
        XE3Y = XE2Y + 2 * XF1Y ^ 2
        XF3Y = XF2Y + 5 * XF1Y * XE2Y + 5 * XF1Y ^ 3
        XG3Y = XG2Y + 6 * XF1Y * XF2Y + 3 * XE2Y ^ 2 + 21 * XF1Y ^ 2 * XE2Y + 14 * XF1Y ^ 4
        XC2Y2 = -1 / XE1Y * (4 / 15 * XQ1 * Sin(2 * XLDELTA) - 128 / 15 * XQ2 * Sin(4 * XLDELTA) + 324 / 5 * XQ3 * Sin(6 * XLDELTA))
        XL2Y2 = XF1Y
        XC1Y1 = (XQ1 * Sin(2 * XLDELTA) - XQ2 * Sin(4 * XLDELTA) + XQ3 * Sin(6 * XLDELTA) - XQ4 * Sin(8 * XLDELTA) +
                XQ5 * Sin(10 * XLDELTA)) / XE1Y
        XE4Y = XC2Y2 + 7 * (XF1Y * XG2Y + XE2Y * XF2Y) + 28 * (XF1Y ^ 2 * XF2Y + XF1Y * XE2Y ^ 2) + 84 * XF1Y ^ 3 * XE2Y + 42 * XF1Y ^ 5
        XF4Y = XC1Y1 + XL2Y2 * XC1Y1 ^ 2 + XE3Y * XC1Y1 ^ 3 + XF3Y * XC1Y1 ^ 4 + XG3Y * XC1Y1 ^ 5 + XE4Y * XC1Y1 ^ 6

        ' Leading easting term: N·cos φ times k0 times the longitude difference. 4.848…E-06 ×
        ' 10000 converts 10⁴-arcsecond units back to radians.
        XC7Y = XNY * Cos(RADIANOS(XLAT0 * Sign(XLAT0))) * 4.84813681107636E-06 * 0.9996 * 10000 * ((XLONG2 - XMCZ) * 3600 * 0.0001 * Sign((XLONG2 - XMCZ) * 3600 * 0.0001))

        XC6Y = 1.13952694919095E-16 * XNY * (Cos(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 3 / 6) *
               (1 - Tan(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 2 + XNX2 * Cos(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 2) * 0.9996 * 10 ^ 12 _
               * (0.0001 * (XMCZ * Sign(XMCZ) - XLONG2 * Sign(XLONG2)) * 3600) ^ 3 _
               * Sign(0.0001 * (XMCZ * Sign(XMCZ) - XLONG2 * Sign(XLONG2)) * 3600)

        XC5Y = 2.6783932024479E-27 * XNY * Cos(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 5 / 120 *
               (5 - 18 * Tan(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 2 + Tan(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 4 _
               + 14 * XNX2 * Cos(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 2 - 58 * XNX2 * Sin(RADIANOS(XLAT0 * Sign(XLAT0))) ^ 2) * 0.9996 * 10 ^ 20 _
               * (0.0001 * (XMCZ * Sign(XMCZ) - XLONG2 * Sign(XLONG2)) * 3600 * Sign(0.0001 * (XMCZ * Sign(XMCZ) - XLONG2 * Sign(XLONG2)) * 3600)) ^ 5

        ' Easting distance from the meridian as the sum of first, third and fifth order terms.
        VC2Y = XC7Y + XC6Y + XC5Y

        lon = 0
        ' Radians in one arcsecond (π/648000), so A1 to A3 come out in arcseconds.
        lambg = 0.00000484813681
        phing = XLDELTA + XF4Y
        XF = MRAIO / (1 - E4 * Sin(phing) ^ 2) ^ 0.5
        V = Tan(phing)
        V2 = XNX2 ^ 0.5 * Cos(phing)

        ' Convergence series in the easting VC2Y at phing. 0.9988004799360002 and
        ' 0.9980015993601282 are 0.9996³ and 0.9996⁵, matching the XF³ and XF⁵ divisors.
        A3 = (2 + 5 * V ^ 2 + 3 * V ^ 4) * VC2Y ^ 5 * (Tan(phing) / (15 * XF ^ 5 * lambg * 0.9980015993601282))
        A2 = (1 + V ^ 2 - V2 ^ 2 - 2 * V2 ^ 4) * -1 * VC2Y ^ 3 * (Tan(phing) / (3 * XF ^ 3 * lambg * 0.9988004799360002))
        A1 = Tan(phing) / (XF * lambg * 0.9996) * VC2Y

        ' Arcseconds to decimal degrees. XABS drops the sign, and XGMS puts it back.
        XLONGPMA = (A3 + A2 + A1) / 3600
        XABS = Abs(XLONGPMA)
        If XABS < 0 Then
            XGRAUS = 1 + Int(XABS)
        Else
            XGRAUS = Int(XABS)
        End If
        ' XMINS is the fractional degree in minutes and XSEG the leftover in seconds. For 0.5125°
        ' that gives 30.75 minutes, XMIN 30 and XSEG 45.
        XMINS = (XABS - XGRAUS) * 60
        XMIN = Int(XMINS)
        XSEG = Abs(Int(XMINS) - XMINS) * 60
        XSEGD = XSEG / 10000
        ' The convergence is packed like the inputs, as degrees + minutes/100 + seconds/10000, with
        ' the sign of (longitude - meridian) · latitude: the terms above use only the size of the
        ' longitude difference. So 0.5125° east of the meridian in the south gives -0.3045, that
        ' is -0°30'45".
        XGMS = Sign((XLONG2 - XMCZ) * XLONGPMA) * (XMIN / 100 + XGRAUS + XSEGD)
        XCONV = XGMS

        _convergenceText = Format(XCONV, "+#00.000000;-#00.000000")
        ' The text starts with its sign and two degree digits, and the decimal separator sits at
        ' position 4. For -0.3045 the result is -00°30'45.00" with a trailing space.
        _convergenceText = Mid(_convergenceText, 1, 3) & "°" & Mid(_convergenceText, 5, 2) & "'" & Format(XSEGD * 10000, "00.00") & """ "
    End Sub
    ''' <summary>
    ''' Uses 4·Atan(1) for π, so it gives correct radians even while _pi is still 0.
    ''' </summary>
    Private Function RADIANOS(ByRef ANGG As Double) As Double
        RADIANOS = ANGG * (4 * Atan(1) / 180)
    End Function
    ''' <summary>
    ''' Inverse of RADIANOS, converting radians to degrees with the same Atan-based π.
    ''' </summary>
    Private Function GRAUS(ByRef ANGR As Double) As Double
        GRAUS = ANGR * (180 / (4 * Atan(1)))
    End Function

    ''' <summary>
    ''' Only stores the text. Both calculations read it on their next call; nothing is recalculated
    ''' here.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        _centralMeridian = ComboBox4.Text

    End Sub


End Class

''' <summary>
''' Public members here are shared program-wide and keep their values for the life of the process.
''' </summary>
Module ModMEMORIAL


    Public MICREG As String = "Software\\Valnero"
    Public MLUREG As String = "Software\\Valnero\\\\MEMORIALLOTEURB"
    Public I As Short
    Public K_MICREG As Microsoft.Win32.RegistryKey
    Public K_MLUREG As Microsoft.Win32.RegistryKey

    Public FLAGOK As Boolean
    Public IdeName As String
    Public IdeVersion As String
    Public VSXDRV As String
    Public VSXDRVT As String
    Public IdeLicense As String
    Public VIXTIPO As Short
    Public DataFileName As String
    Public VSXMEARQ As String
    Public NOMEARQ As String
    Public Drive As String
    Public XMODDOC As String
    Public SpreadsheetModel As String
    Public RichTextModel As String
    Public CsvModel As String
    Public ModelFileName As String
    Public LINHA As String
    Public XRETCOD As Integer

    ''' <summary>
    ''' Returns the fixed text " XX", leading space included.
    ''' </summary>
    Public Function INFORMAFW() As String
        Dim CFW As String
        CFW = " XX"
        INFORMAFW = CFW
        Exit Function

    End Function


    ''' <summary>
    ''' Formats with DD decimals and thousand groups under pt-BR, which groups with '.' and uses ','
    ''' for decimals: 1234.5 with DD 2 gives 1.234,50. The culture object is created on each call.
    ''' </summary>
    Public Function CONVNUMMIL(ByVal VV As Double, ByVal DD As Integer) As String
        CONVNUMMIL = VV.ToString("N" & DD, System.Globalization.CultureInfo.CreateSpecificCulture("pt-BR"))
    End Function
    ''' <summary>
    ''' Val reads '.' as the decimal point and stops at the first other character. So "1234.5" gives
    ''' 1.234,50, but "1.234,5" is read as 1.234 and gives 1,23.
    ''' </summary>
    Public Function CONVSTRMIL(ByVal VV As String, ByVal DD As Integer) As String
        CONVSTRMIL = Val(VV).ToString("N" & DD, System.Globalization.CultureInfo.CreateSpecificCulture("pt-BR"))
    End Function

End Module
