' Converts a grid easting and northing on one of six ellipsoids into a decimal latitude and
' longitude for a Lisp caller. FCRTMGEO unpacks six Lisp arguments into class fields and passes
' them to CONV_RTMGEO. It then reads VVLATDEC and VVLONDEC, which CONV_RTMGEO writes as its last
' step, so the call must finish before the return buffer is built. CONV_RTMGEO first finds a
' latitude from the northing alone by iterating a meridian-arc series. It then corrects that
' latitude and derives the longitude offset with power series in the distance from easting 400000.
Option Compare Text
Imports System.Runtime
Imports Teigha.Runtime
Imports BrxDb = Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Teigha.GraphicsInterface
Imports System.Net.WebRequestMethods

Partial Public Class ClassELTANEX
    Implements Teigha.Runtime.IExtensionApplication
    ''' <summary>
    ''' Expects six arguments in this order: datum index (0 to 5), easting, northing, integer
    ''' central meridian, an N or S letter and an E or W letter. They are read by position only and
    ''' their Lisp types are not checked here. Fewer than six makes GetValue throw. Returns latitude
    ''' first and then longitude, both in decimal degrees.
    ''' </summary>
    <LispFunction("FCRTMGEO")>
    Public Function FCRTMGEO(ByVal rbfArgs As BrxDb.ResultBuffer) As BrxDb.ResultBuffer

        '' --------------------DATOS-----------------''
        Dim arrArgs As System.Array = rbfArgs.AsArray()
        '' ------------------------------------------''
        IDAT = CType(arrArgs.GetValue(0), BrxDb.TypedValue).Value
        RTME = CType(arrArgs.GetValue(1), BrxDb.TypedValue).Value
        RTMN = CType(arrArgs.GetValue(2), BrxDb.TypedValue).Value
        MC = CType(arrArgs.GetValue(3), BrxDb.TypedValue).Value
        NS = CType(arrArgs.GetValue(4), BrxDb.TypedValue).Value
        EW = CType(arrArgs.GetValue(5), BrxDb.TypedValue).Value
        ' CONV_RTMGEO returns nothing and leaves its results in VVLATDEC and VVLONDEC, which the
        ' next statement reads.
        CONV_RTMGEO(IDAT, RTME, RTMN, MC, NS, EW)
        ' LispDataType.Double hands each value back to Lisp as a real.
        FCRTMGEO = New BrxDb.ResultBuffer(New BrxDb.TypedValue(LispDataType.Double, VVLATDEC),
              New BrxDb.TypedValue(LispDataType.Double, VVLONDEC))

    End Function

    ''' <summary>
    ''' Works in three stages: ellipsoid constants chosen by XIDATUM, a latitude from the northing
    ''' alone, and then corrections in powers of the distance from easting 400000 that give the
    ''' final latitude and the longitude offset.
    ''' </summary>
    Private Sub CONV_RTMGEO(
                            ByVal XIDATUM As Integer,
                            ByVal XRTME As Double,
                            ByVal XRTMN As Double,
                            ByVal XMC As Integer,
                            ByVal XNS As String,
                            ByVal XEW As String)
        Dim XAEJE As Double
        Dim XBEJE As Double
        ' Each index sets the semi-major axis (XAEJE) and the semi-minor axis (XBEJE), and indices
        ' 3 and 5 give the same pair. Any other index leaves both at 0, so the later divisions by
        ' XAEJE yield NaN instead of throwing.
        If XIDATUM = 0 Then
            XAEJE = 6378160
            XBEJE = 6356774.719
        End If
        If XIDATUM = 1 Then
            XAEJE = 6378388
            XBEJE = 6356912
        End If
        If XIDATUM = 2 Then
            XAEJE = 6378137
            XBEJE = 6356752.31424518
        End If
        If XIDATUM = 3 Then
            XAEJE = 6378137
            XBEJE = 6356752.3141
        End If
        If XIDATUM = 4 Then
            XAEJE = 6378388
            XBEJE = 6356911.9
        End If
        If XIDATUM = 5 Then
            XAEJE = 6378137
            XBEJE = 6356752.3141
        End If

        Dim XMCEW As Integer
        XMCEW = XMC
        ' West negates the integer central meridian, so western longitudes come out negative.
        ' Under Option Compare Text a lowercase w also matches, and any other letter leaves the
        ' meridian positive.
        If XEW = "W" Then XMCEW = XMCEW * -1
        If XEW = "E" Then XMCEW = XMCEW

        Dim XRTME4 As Double
        Dim XRTMN4 As Double
        Dim XNS4 As String
        XRTME4 = XRTME
        XRTMN4 = XRTMN

        Dim H4, I4, J4, K4, L4, M4, N4, O4, P4, Q4, R4, S4, T4, U4, V4, W4, X4, Y4, Z4 As Double
        Dim AA4, AB4, AC4, AD4, AE4, AF4, AG4, AH4, AI4, AJ4, AK4 As Double
        Dim AL4, AM4, AN4, AO4, AP4, AQ4, AR4, AS4 As Double

        XNS4 = XNS

        ' Multiplying by the sign gives the absolute distance of the easting from 400000, and the
        ' side is recovered later from XRTME4. Example: easting 350000 gives H4 = 50000.
        H4 = (400000 - XRTME4) * Math.Sign(400000 - XRTME4)
        ' Northing measured back from 5000000, positive when the northing is smaller.
        I4 = 5000000 - XRTMN4

        ' S4 and T4, like U4 to X4 below, are series in the first eccentricity e = sqrt(a^2 -
        ' b^2)/a up to e^10, and they form the coefficients of the meridian arc length.
        S4 = 1 + (3 / 4) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 2 + (45 / 64) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 4 + (175 / 256) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 6 + (11025 / 16384) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 8 + (43659 / 65536) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 10
        T4 = 3 / 4 * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 2 + (15 / 16) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 4 + (525 / 512) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 6 + (2205 / 2048) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 8 + (72765 / 65536) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 10


        ' Y4 is the arc length of one degree of meridian, a(1 - e^2)·S4·π/180, so dividing a
        ' distance by it yields degrees.
        Y4 = S4 * XAEJE * (1 - ((XAEJE ^ 2 - XBEJE ^ 2) / (XAEJE ^ 2))) * Math.PI / 180

        ' First latitude guess in degrees: the northing offset, divided by 0.999995 as a scale
        ' divisor, over the length of one degree.
        J4 = I4 / 0.999995 * (1 / Y4)

        ' Z4 to AD4 are the amplitudes of the sin 2φ to sin 10φ terms of the arc. Each is a(1 -
        ' e^2) times its series, divided by 2, 4, 6, 8 or 10, and they are applied with
        ' alternating signs below.
        Z4 = T4 * XAEJE * (1 - ((XAEJE ^ 2 - XBEJE ^ 2) / (XAEJE ^ 2))) / 2

        U4 = (15 / 64) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 4 + (105 / 256) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 6 + (2205 / 4096) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 8 + (10395 / 16384) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 10
        V4 = (35 / 512) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 6 + (315 / 2048) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 8 + (31185 / 131072) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 10
        W4 = (315 / 16384) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 8 + (3465 / 65536) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 10
        X4 = (639 / 131072) * ((Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2)) / XAEJE) ^ 10
        AA4 = U4 * XAEJE * (1 - ((XAEJE ^ 2 - XBEJE ^ 2) / (XAEJE ^ 2))) / 4
        AB4 = V4 * XAEJE * (1 - ((XAEJE ^ 2 - XBEJE ^ 2) / (XAEJE ^ 2))) / 6
        AC4 = W4 * XAEJE * (1 - ((XAEJE ^ 2 - XBEJE ^ 2) / (XAEJE ^ 2))) / 8
        AD4 = X4 * XAEJE * (1 - ((XAEJE ^ 2 - XBEJE ^ 2) / (XAEJE ^ 2))) / 10

        ' K4 to O4 are five fixed-point passes. Each pass takes the previous latitude, adds the
        ' periodic arc terms evaluated at it and divides by Y4 again. There is no convergence
        ' test, so O4 after exactly five passes is the latitude used below.
        K4 = 1 / Y4 * (I4 / 0.999995 + Z4 * Math.Sin(2 * (RADIANOS(J4))) - AA4 * Math.Sin(4 * (RADIANOS(J4))) + AB4 * Math.Sin(6 * (RADIANOS(J4))) - AC4 * Math.Sin(8 * (RADIANOS(J4))) + AD4 * Math.Sin(10 * (RADIANOS(J4))))
        L4 = 1 / Y4 * (I4 / 0.999995 + Z4 * Math.Sin(2 * (RADIANOS(K4))) - AA4 * Math.Sin(4 * (RADIANOS(K4))) + AB4 * Math.Sin(6 * (RADIANOS(K4))) - AC4 * Math.Sin(8 * (RADIANOS(K4))) + AD4 * Math.Sin(10 * (RADIANOS(K4))))
        M4 = 1 / Y4 * (I4 / 0.999995 + Z4 * Math.Sin(2 * (RADIANOS(L4))) - AA4 * Math.Sin(4 * (RADIANOS(L4))) + AB4 * Math.Sin(6 * (RADIANOS(L4))) - AC4 * Math.Sin(8 * (RADIANOS(L4))) + AD4 * Math.Sin(10 * (RADIANOS(L4))))
        N4 = 1 / Y4 * (I4 / 0.999995 + Z4 * Math.Sin(2 * (RADIANOS(M4))) - AA4 * Math.Sin(4 * (RADIANOS(M4))) + AB4 * Math.Sin(6 * (RADIANOS(M4))) - AC4 * Math.Sin(8 * (RADIANOS(M4))) + AD4 * Math.Sin(10 * (RADIANOS(M4))))
        O4 = 1 / Y4 * (I4 / 0.999995 + Z4 * Math.Sin(2 * (RADIANOS(N4))) - AA4 * Math.Sin(4 * (RADIANOS(N4))) + AB4 * Math.Sin(6 * (RADIANOS(N4))) - AC4 * Math.Sin(8 * (RADIANOS(N4))) + AD4 * Math.Sin(10 * (RADIANOS(N4))))


        ' AE4 to AJ4 are the series coefficients at O4, expressed in arc seconds through the
        ' division by the sine of 1/3600 degree. Each trailing factor is (1/0.999995)^n for the
        ' power n of its term. The powers of ten undo the 0.000001 scaling of AK4, so AG4·AK4^2
        ' equals the term in H4^2.
        AE4 = Math.Tan(RADIANOS(O4) * Math.Sign(O4)) / (720 * (XAEJE / Math.Sqrt(1 - (XAEJE ^ 2 - XBEJE ^ 2) / XAEJE ^ 2 * Math.Sin(RADIANOS(O4)) ^ 2)) ^ 6 * Math.Sin(RADIANOS(0.000277777777777777))) * (61 + 90 * Math.Tan(RADIANOS(O4) * Math.Sign(O4)) ^ 2 + 45 * Math.Tan(RADIANOS(O4) * Math.Sign(O4)) ^ 4 + 107 * (Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2) / XBEJE) ^ 2 * Math.Cos(RADIANOS(O4) * Math.Sign(O4)) ^ 2 - 162 * (Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2) / XBEJE) ^ 2 * Math.Sin(RADIANOS(O4) * Math.Sign(O4)) ^ 2 - 45 * (Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2) / XBEJE) ^ 2 * Math.Tan(RADIANOS(O4) * Math.Sign(O4)) ^ 2 * Math.Sin(RADIANOS(O4) * Math.Sign(O4)) ^ 2) * 1.0000300005250071 * 1.0E+36
        AF4 = (1 / Math.Cos(RADIANOS(O4) * Math.Sign(O4))) / (120 * (XAEJE / Math.Sqrt(1 - (XAEJE ^ 2 - XBEJE ^ 2) / XAEJE ^ 2 * Math.Sin(RADIANOS(O4)) ^ 2)) ^ 5 * Math.Sin(RADIANOS(0.000277777777777777))) * (5 + 28 * Math.Tan(RADIANOS(O4) * Math.Sign(O4)) ^ 2 + 24 * Math.Tan(RADIANOS(O4) * Math.Sign(O4)) ^ 4 + 6 * ((XAEJE ^ 2 - XBEJE ^ 2) / XBEJE ^ 2) * Math.Cos(RADIANOS(O4) * Math.Sign(O4)) ^ 2 + 8 * ((XAEJE ^ 2 - XBEJE ^ 2) / XBEJE ^ 2) * Math.Sin(RADIANOS(O4) * Math.Sign(O4)) ^ 2) * 1.0000250003750044 * 1.0E+30
        AG4 = Math.Tan(RADIANOS(O4) * Math.Sign(O4)) / (2 * (XAEJE / Math.Sqrt(1 - (XAEJE ^ 2 - XBEJE ^ 2) / XAEJE ^ 2 * Math.Sin(RADIANOS(O4)) ^ 2)) ^ 2 * Math.Sin(RADIANOS(0.000277777777777777))) * (1 + (XAEJE ^ 2 - XBEJE ^ 2) / XBEJE ^ 2 * Math.Cos(RADIANOS(O4) * Math.Sign(O4)) ^ 2) * 1.0000100000750005 * 1.0E+12
        AH4 = Math.Tan(RADIANOS(O4) * Math.Sign(O4)) / (24 * (XAEJE / Math.Sqrt(1 - (XAEJE ^ 2 - XBEJE ^ 2) / XAEJE ^ 2 * Math.Sin(RADIANOS(O4)) ^ 2)) ^ 4 * Math.Sin(RADIANOS(0.000277777777777777))) * (5 + 3 * Math.Tan(RADIANOS(O4) * Math.Sign(O4)) ^ 2 + 6 * (Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2) / XBEJE) ^ 2 * Math.Cos(RADIANOS(O4) * Math.Sign(O4)) ^ 2 - 6 * (Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2) / XBEJE) ^ 2 * Math.Sin(RADIANOS(O4) * Math.Sign(O4)) ^ 2 - 3 * (Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2) / XBEJE) ^ 4 * Math.Cos(RADIANOS(O4) * Math.Sign(O4)) ^ 4 - 9 * (Math.Sqrt(XAEJE ^ 2 - XBEJE ^ 2) / XBEJE) ^ 4 * Math.Cos(RADIANOS(O4) * Math.Sign(O4)) ^ 4 * Math.Sin(RADIANOS(O4) * Math.Sign(O4)) ^ 2) * 1.0000200002500026 * 1.0E+24
        AI4 = (1 / Math.Cos(RADIANOS(O4) * Math.Sign(O4))) / (XAEJE / Math.Sqrt(1 - (XAEJE ^ 2 - XBEJE ^ 2) / XAEJE ^ 2 * Math.Sin(RADIANOS(O4)) ^ 2) * Math.Sin(RADIANOS(0.000277777777777777))) * 1.0000050000250003 * 1000000
        AJ4 = (1 / Math.Cos(RADIANOS(O4) * Math.Sign(O4))) / (6 * (XAEJE / Math.Sqrt(1 - (XAEJE ^ 2 - XBEJE ^ 2) / XAEJE ^ 2 * Math.Sin(RADIANOS(O4)) ^ 2)) ^ 3 * Math.Sin(RADIANOS(0.000277777777777777))) * (1 + 2 * Math.Tan(RADIANOS(O4) * Math.Sign(O4)) ^ 2 + (XAEJE ^ 2 - XBEJE ^ 2) / XBEJE ^ 2 * Math.Cos(RADIANOS(O4) * Math.Sign(O4)) ^ 2) * 1.0000150001500012 * 1.0E+18


        ' AK4 is H4 in millions, 0.05 for H4 = 50000, and the coefficients above carry the
        ' compensating powers of ten.
        AK4 = 0.000001 * H4
        ' P4 is the latitude in degrees: O4 is turned into seconds, the even-power corrections are
        ' applied with alternating signs, and the sum is turned back into degrees. Q4 is the
        ' longitude offset from the central meridian in degrees, built from the odd powers.
        P4 = (O4 * 3600 - AG4 * (AK4 ^ 2) + AH4 * (AK4 ^ 4) - AE4 * (AK4 ^ 6)) / 3600
        Q4 = (AI4 * AK4 - AJ4 * (AK4 ^ 3) + AF4 * (AK4 ^ 5)) / 3600

        ' East of 400000 the offset is added to the signed central meridian, and otherwise it is
        ' subtracted. Example: meridian 75 with W gives -75, and easting 350000 gives R4 = -75 -
        ' Q4. An easting of exactly 400000 makes H4 and Q4 zero, so R4 is the meridian itself.
        If (XRTME4 > 400000) Then
            R4 = (XMCEW + (Q4))
        Else
            R4 = (XMCEW - (Q4))
        End If

        ' The intermediate values go to the debug output, where they hold up no drawing session.
        Debug.Print("E4 = " & XRTME4.ToString("F4"))
        Debug.Print("F4 = " & XRTMN4.ToString("F4"))
        Debug.Print("G4 = " & XNS4)
        Debug.Print("H4 = " & H4.ToString("F4"))
        Debug.Print("I4 = " & I4.ToString("F4"))
        Debug.Print("J4 = " & J4.ToString("F8"))
        Debug.Print("K4 = " & K4.ToString("F8"))
        Debug.Print("L4 = " & L4.ToString("F8"))
        Debug.Print("M4 = " & M4.ToString("F8"))
        Debug.Print("N4 = " & N4.ToString("F8"))
        Debug.Print("O4 = " & O4.ToString("F8"))
        Debug.Print("P4 = " & P4.ToString("F8"))
        Debug.Print("Q4 = " & Q4.ToString("F9"))
        Debug.Print("R4 = " & R4.ToString("F8"))
        Debug.Print("S4 = " & S4.ToString("F9"))
        Debug.Print("T4 = " & T4.ToString("F9"))
        Debug.Print("U4 = " & String.Format("{0,5:0.00000e+00}", U4))
        Debug.Print("V4 = " & String.Format("{0,8:0.00000e+00}", V4))
        Debug.Print("W4 = " & String.Format("{0,11:0.00000e+00}", W4))
        Debug.Print("X4 = " & String.Format("{0,14:0.00000e+00}", X4))
        Debug.Print("Y4 = " & Y4.ToString("F4"))
        Debug.Print("Z4 = " & Z4.ToString("F5"))
        Debug.Print("AA4 = " & AA4.ToString("F8"))
        Debug.Print("AB4 = " & AB4.ToString("F9"))
        Debug.Print("AC4 = " & String.Format("{0,5:0.00000e+00}", AC4))
        Debug.Print("AD4 = " & String.Format("{0,8:0.00000e+00}", AD4))
        Debug.Print("AE4 = " & AE4.ToString("F9"))
        Debug.Print("AF4 = " & AF4.ToString("F9"))
        Debug.Print("AG4 = " & AG4.ToString("F6"))
        Debug.Print("AH4 = " & AH4.ToString("F5"))
        Debug.Print("AI4 = " & AI4.ToString("F5"))
        Debug.Print("AJ4 = " & AJ4.ToString("F7"))
        Debug.Print("AK4 = " & AK4.ToString("F8"))


        ' A southern hemisphere flips the latitude sign. A letter other than N or S leaves AL4 at
        ' its default of 0, so a latitude of 0 is returned.
        If XNS = "N" Then
            AL4 = P4
        End If
        If XNS = "S" Then
            AL4 = P4 * -1
        End If

        ' AM4 to AO4 and AQ4 to AS4 split latitude and longitude into degrees, minutes and
        ' seconds. They work on the absolute value and put the sign back on the degrees only, so
        ' AL4 = -12.5 gives -12, 30 and 0. These parts are only printed, and the decimal values
        ' are what is returned.
        AM4 = Int(AL4 * Math.Sign(AL4)) * Math.Sign(AL4)
        AN4 = Int((AL4 * Math.Sign(AL4) - Int(AL4 * Math.Sign(AL4))) * 60)
        AO4 = ((AL4 * Math.Sign(AL4) - Int(AL4 * Math.Sign(AL4))) * 60 - Int((AL4 * Math.Sign(AL4) - Int(AL4 * Math.Sign(AL4))) * 60)) * 60
        AP4 = R4
        AQ4 = Int(AP4 * Math.Sign(AP4)) * Math.Sign(AP4)
        AR4 = Int((AP4 * Math.Sign(AP4) - Int(AP4 * Math.Sign(AP4))) * 60)
        AS4 = ((AP4 * Math.Sign(AP4) - Int(AP4 * Math.Sign(AP4))) * 60 - Int((AP4 * Math.Sign(AP4) - Int(AP4 * Math.Sign(AP4))) * 60)) * 60

        Debug.Print("AL4 = " & AL4.ToString("F8"))
        Debug.Print("AM4 = " & AM4.ToString("F0"))
        Debug.Print("AN4 = " & AN4.ToString("F0"))
        Debug.Print("AO4 = " & AO4.ToString("F4"))
        Debug.Print("AP4 = " & AP4.ToString("F8"))
        Debug.Print("AQ4 = " & AQ4.ToString("F0"))
        Debug.Print("AR4 = " & AR4.ToString("F0"))
        Debug.Print("AS4 = " & AS4.ToString("F4"))

        ' These class fields are the method's only output, and FCRTMGEO reads them right after the
        ' call.
        VVLONDEC = AP4
        VVLATDEC = AL4
    End Sub
End Class
