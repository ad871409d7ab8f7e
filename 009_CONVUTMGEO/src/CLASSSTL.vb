''' <summary>
''' Converts geodetic latitude and longitude to a local tangent plane and back, through geocentric
''' coordinates, and checks plane coordinates and heights. The constructor picks the ellipsoid,
''' converts the origin to radians, caches its sines and cosines and computes the origin's
''' geocentric position. Later calls only read that state. DE_GEODESICAS is the forward
''' transformation, and PARA_GEODESICAS inverts it by repeating the forward one.
''' </summary>
Public Class ClassSTL

    ''' <summary>
    ''' MA and MB receive the semi-axes filled by STL_ELIPSOIDE, and ME2 is the first eccentricity
    ''' squared derived from them.
    ''' </summary>
    Private MA As Double
    Private MB As Double
    Private ME2 As Double
    Private MPHI0 As Double
    Private MLAM0 As Double
    ''' <summary>
    ''' MHT is the height used to place every point in geocentric space, the origin and the
    ''' converted points alike.
    ''' </summary>
    Private MHT As Double
    Private MX0 As Double
    Private MY0 As Double
    '- Centro do plano no espaco geocentrico, para a transformacao rigorosa.
    Private MOX As Double
    Private MOY As Double
    Private MOZ As Double
    '- Senos e cossenos da origem, calculados uma vez.
    Private MSP As Double
    Private MCP As Double
    Private MSL As Double
    Private MCL As Double

    Public Sub New(ByVal XLAT0 As Double, ByVal XLON0 As Double, ByVal XHT As Double,
                   ByVal XIDATUM As Integer,
                   Optional ByVal XX0 As Double = STL_X0,
                   Optional ByVal XY0 As Double = STL_Y0)
        ' Order matters: MA and MB must be filled before ME2, and MHT must be set before
        ' GEOCENTRICAS, which reads it to place the origin.
        STL_ELIPSOIDE(XIDATUM, MA, MB)
        ME2 = (MA * MA - MB * MB) / (MA * MA)
        MPHI0 = XLAT0 * Math.PI / 180.0
        MLAM0 = XLON0 * Math.PI / 180.0
        MHT = XHT
        MX0 = XX0
        MY0 = XY0
        MSP = Math.Sin(MPHI0)
        MCP = Math.Cos(MPHI0)
        MSL = Math.Sin(MLAM0)
        MCL = Math.Cos(MLAM0)
        GEOCENTRICAS(MPHI0, MLAM0, MOX, MOY, MOZ)
    End Sub

    Public ReadOnly Property LAT0 As Double
        Get
            Return MPHI0 * 180.0 / Math.PI
        End Get
    End Property

    Public ReadOnly Property LON0 As Double
        Get
            Return MLAM0 * 180.0 / Math.PI
        End Get
    End Property

    Public ReadOnly Property HT As Double
        Get
            Return MHT
        End Get
    End Property

    Public ReadOnly Property X0 As Double
        Get
            Return MX0
        End Get
    End Property

    Public ReadOnly Property Y0 As Double
        Get
            Return MY0
        End Get
    End Property

    ''' <summary>
    ''' Geometric mean of the meridian and prime-vertical radii at the origin latitude, in metres.
    ''' </summary>
    Public ReadOnly Property RM As Double
        Get
            Return Math.Sqrt(RAIO_M(MPHI0) * RAIO_N(MPHI0))
        End Get
    End Property

    Private Function RAIO_N(ByVal XPHI As Double) As Double
        Return MA / Math.Sqrt(1.0 - ME2 * Math.Sin(XPHI) * Math.Sin(XPHI))
    End Function

    Private Function RAIO_M(ByVal XPHI As Double) As Double
        Dim LT As Double = 1.0 - ME2 * Math.Sin(XPHI) * Math.Sin(XPHI)
        ' Meridian radius a(1 - e²) / (1 - e² sin²φ)^(3/2), with LT * Sqrt(LT) giving the 3/2
        ' power.
        Return MA * (1.0 - ME2) / (LT * Math.Sqrt(LT))
    End Function

    Private Sub GEOCENTRICAS(ByVal XPHI As Double, ByVal XLAM As Double,
                             ByRef XX As Double, ByRef XY As Double, ByRef XZ As Double)
        Dim LRN As Double = RAIO_N(XPHI)
        ' The height is always MHT, not a per-point altitude, so each point is taken at the
        ' plane's height before projection.
        XX = (LRN + MHT) * Math.Cos(XPHI) * Math.Cos(XLAM)
        XY = (LRN + MHT) * Math.Cos(XPHI) * Math.Sin(XLAM)
        XZ = (LRN * (1.0 - ME2) + MHT) * Math.Sin(XPHI)
    End Sub

    '- Geodesicas para STL, pela transformacao rigorosa: elipsoidicas -->
    '  geocentricas --> rotacoes e translacoes --> plano tangente.
    Public Sub DE_GEODESICAS(ByVal XLAT As Double, ByVal XLON As Double,
                             ByRef XX As Double, ByRef XY As Double,
                             Optional ByRef XU As Double = 0.0)
        Dim LPHI As Double = XLAT * Math.PI / 180.0
        Dim LLAM As Double = XLON * Math.PI / 180.0
        Dim LVX As Double, LVY As Double, LVZ As Double
        Dim LDX As Double, LDY As Double, LDZ As Double
        Dim LVIP As Double, LVIQ As Double
        ' The difference vector from the origin is rotated into east (LVIP), north (LVIQ) and up
        ' (XU) components. At the origin itself all three are zero, so XX = MX0 and XY = MY0.
        GEOCENTRICAS(LPHI, LLAM, LVX, LVY, LVZ)
        LDX = LVX - MOX
        LDY = LVY - MOY
        LDZ = LVZ - MOZ
        LVIP = -MSL * LDX + MCL * LDY
        LVIQ = -MSP * MCL * LDX - MSP * MSL * LDY + MCP * LDZ
        XU = MCP * MCL * LDX + MCP * MSL * LDY + MSP * LDZ
        XX = MX0 + LVIP
        XY = MY0 + LVIQ
    End Sub

    '- Retorno para geodesicas, iterativo, a partir da transformacao direta.
    Public Sub PARA_GEODESICAS(ByVal XX As Double, ByVal XY As Double,
                               ByRef XLAT As Double, ByRef XLON As Double)
        ' Starts from the origin and corrects on each pass. Despite its name, LDLAT holds the X
        ' residual in metres, which changes longitude through the parallel radius (N + h) cos φ.
        ' LDLON holds the Y residual, which changes latitude through the meridian radius M + h.
        Dim LPHI As Double = MPHI0
        Dim LLAM As Double = MLAM0
        Dim LITER As Integer
        LITER = 1
        Do
            Dim LDLAT As Double, LDLON As Double
            Dim LLATG As Double = LPHI * 180.0 / Math.PI
            Dim LLONG As Double = LLAM * 180.0 / Math.PI
            Dim LAUX1 As Double, LAUX2 As Double
            Dim LU As Double = 0.0
            DE_GEODESICAS(LLATG, LLONG, LAUX1, LAUX2, LU)
            LDLAT = XX - LAUX1
            LDLON = XY - LAUX2
            ' The tolerance is 1e-10 m on both axes; if fifty passes end without reaching it, the
            ' last estimate is returned with no other signal.
            If Math.Abs(LDLAT) < 0.0000000001 AndAlso Math.Abs(LDLON) < 0.0000000001 Then Exit Do
            ' Example: a 100 m X residual at φ = 0 with MHT = 0 on GRS80 gives about 100 / 6378137
            ' ≈ 1.57e-5 rad of longitude.
            LLAM = LLAM + LDLAT / ((RAIO_N(LPHI) + MHT) * Math.Cos(LPHI))
            LPHI = LPHI + LDLON / (RAIO_M(LPHI) + MHT)
            LITER = LITER + 1
        Loop Until LITER > 50
        XLAT = LPHI * 180.0 / Math.PI
        XLON = LLAM * 180.0 / Math.PI
    End Sub

    Public Function CONVERGENCIA(ByVal XLAT As Double, ByVal XLON As Double) As Double
        Dim LPHI As Double = XLAT * Math.PI / 180.0
        ' At the origin longitude LY is zero, so the result is zero whenever LX is positive.
        Dim LDL As Double = XLON * Math.PI / 180.0 - MLAM0
        Dim LY As Double, LX As Double
        LY = Math.Sin(LPHI) * Math.Sin(LDL)
        LX = MSP * Math.Sin(LPHI) * Math.Cos(LDL) + MCP * Math.Cos(LPHI)
        Return Math.Atan2(LY, LX) * 180.0 / Math.PI * 3600.0
    End Function

    Public Function CONVERGENCIA_GMS(ByVal XLAT As Double, ByVal XLON As Double) As String
        Return STL_GMS(CONVERGENCIA(XLAT, XLON), 3)
    End Function

    '- Valida a coordenada isenta e a altitude contra o raio-limite e o
    '  desnivel maximo. Valores de retorno: 0=aceita
    '  1=aviso (faixa ou desnivel) 2=fora do raio-limite.
    Public Function VALIDA(ByVal XX As Double, ByVal XY As Double, ByVal XCOTA As Double,
                           ByVal XTEMCOTA As Boolean, ByRef XMSG As String) As Integer
        ' Two builders keep hard errors (LSB) apart from warnings (LSBAV), and the message lists
        ' errors first. The function returns 2 if any error exists, else 1 if any warning exists,
        ' else 0.
        Dim LSB As New System.Text.StringBuilder
        Dim LSBAV As New System.Text.StringBuilder
        Dim LDX As Double = XX - MX0
        Dim LDY As Double = XY - MY0
        ' Example with MX0 = 150000: XX = 210000 gives LDX = 60000, over the offset limit, so the
        ' result is 2. That XX also falls outside 100000 to 200000, which adds a warning.
        If Math.Abs(LDX) > STL_AFAST_LIMITE OrElse Math.Abs(LDY) > STL_AFAST_LIMITE Then
            LSB.AppendLine("Coordenada isenta do termo constante excede " & STL_FMT(STL_AFAST_LIMITE, 0) & " m  (x=" & STL_FMT(LDX, 3) & "  y=" & STL_FMT(LDY, 3) & ").")
        End If
        Dim LAFAST As Double = Math.Sqrt(LDX * LDX + LDY * LDY)
        If LAFAST > STL_RAIO_LIMITE Then
            LSB.AppendLine("Distancia a origem de " & STL_FMT(LAFAST, 3) & " m excede o limite de " & STL_FMT(STL_RAIO_LIMITE, 2) & " m.")
        End If
        '- Coordenadas fora das faixas do item 5.5.1 geram apenas aviso.
        If XX < 100000.0 OrElse XX > 200000.0 Then
            LSBAV.AppendLine("X = " & STL_FMT(XX, 3) & " fora da faixa 100.000 a 200.000 do item 5.5.1.")
        End If
        If XY < 200000.0 OrElse XY > 300000.0 Then
            LSBAV.AppendLine("Y = " & STL_FMT(XY, 3) & " fora da faixa 200.000 a 300.000 do item 5.5.1.")
        End If
        ' When XTEMCOTA is False the height check is skipped and XCOTA is ignored.
        If XTEMCOTA Then
            Dim LDPLAN As Double = XCOTA - MHT
            If Math.Abs(LDPLAN) > STL_DESNIVEL_LIMITE Then
                LSBAV.AppendLine("Desnivel de " & STL_FMT(LDPLAN, 2) & " m em relacao ao plano (limite " & STL_FMT(STL_DESNIVEL_LIMITE, 0) & " m). A norma manda subdividir o sistema.")
            End If
        End If
        XMSG = LSB.ToString & LSBAV.ToString
        If LSB.Length > 0 Then Return 2
        If LSBAV.Length > 0 Then Return 1
        Return 0
    End Function

    Public Function CABECALHO(ByVal XIDATUM As Integer, ByVal XLDATUM As String) As String
        Dim LSB As New System.Text.StringBuilder
        LSB.AppendLine("*SISTEMA TOPOGRAFICO LOCAL - ABNT NBR 14166:1998")
        LSB.AppendLine("*Gerado por TOPOCAD2000 - metodo rigoroso (rotacoes e translacoes)")
        LSB.AppendLine("*Datum ................ " & XLDATUM)
        LSB.AppendLine("*Origem latitude ...... " & STL_FMT(LAT0, 9))
        LSB.AppendLine("*Origem longitude ..... " & STL_FMT(LON0, 9))
        LSB.AppendLine("*Ht do plano .......... " & STL_FMT(MHT, 3) & " m")
        LSB.AppendLine("*Constantes ........... X0=" & STL_FMT(MX0, 3) & "  Y0=" & STL_FMT(MY0, 3))
        LSB.AppendLine("*Fator de elevacao .... " & STL_FMT(STL_FATOR_ELEVACAO(MHT), 9))
        LSB.AppendLine("*Raio-limite .......... " & STL_FMT(STL_RAIO_LIMITE, 2) & " m")
        Return LSB.ToString
    End Function

End Class
