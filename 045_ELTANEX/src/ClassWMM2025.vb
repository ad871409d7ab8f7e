''' <summary>
''' Computes geomagnetic declination, its yearly change, inclination, horizontal and total
''' intensity, and a declination uncertainty for a point and decimal year, from spherical-harmonic
''' coefficients up to degree and order 12. All state is shared. The first call to Calcular or
''' Descricao runs Carregar, which fills the four coefficient arrays once. It uses a WMM.COF file
''' beside the assembly when that file yields enough rows, and otherwise the built-in COEF lines.
''' Calcular shifts the coefficients to the requested year, evaluates Legendre functions and sums
''' the field; LinhaCSV wraps AnoDecimal and Calcular into one text row.
''' </summary>
Public Class ClassWMM2025
    'Campo Magnético Terrestre pelo modelo WMM2025.
    'Leitura do arquivo padrão WMM2025 dos coeficientes (WMM.COF);
    ' Conversão de latitude, longitude e altitude para declinação, inclinação e intensidade.

    Private Const MAXORD As Integer = 12   'grau/ordem máximo
    ''' <summary>
    ''' The sum in Calcular weights each degree n by (RE/h)^(n+2), where h is the geocentric radius,
    ''' so RE sets the scale of every term.
    ''' </summary>
    Private Const RE As Double = 6371200.0 'Raio terrestre médio (m)
    Private Const AWGS As Double = 6378137.0
    Private Const FWGS As Double = 1.0 / 298.257223563
    Private Const RAD As Double = Math.PI / 180.0
    Private Const GRA As Double = 180.0 / Math.PI
    Private Const UNC_OFF As Double = 0.26      '   Offset for uncertainty equation
    Private Const UNC_COEF As Double = 5417.0      '   Coefficient for uncertainty equation

    ''' <summary>
    ''' WG and WH hold the main field and WGD and WHD its yearly change, indexed (n, m) from 0 to
    ''' 12. Row 0 and every entry with m &gt; n stay zero, because LerLinhas accepts only 1 ≤ n ≤ 12
    ''' and 0 ≤ m ≤ n.
    ''' </summary>
    Private Shared WG, WH, WGD, WHD As Double(,)
    ''' <summary>
    ''' A file header overwrites these values and the fallback resets them. The public properties
    ''' read them without loading, so before the first Calcular or Descricao they show only these
    ''' initial values.
    ''' </summary>
    Private Shared mEpoca As Double = 2025.0
    Private Shared mValIni As Double = 2025.0
    Private Shared mValFim As Double = 2030.0
    Private Shared mOrigem As String = "EMBUTIDO" 'STRING INFORMATIVA

    ''' <summary>
    ''' Set only after loading finishes, so Carregar does its work once per process.
    ''' </summary>
    Private Shared Carregado As Boolean = False

    'COEFICIENTES EMBUTIDOS
    Private Shared ReadOnly COEF As String() = {
"1 0 -29351.8 0.0 12.0 0.0",
"1 1 -1410.8 4545.4 9.7 -21.5",
"2 0 -2556.6 0.0 -11.6 0.0",
"2 1 2951.1 -3133.6 -5.2 -27.7",
"2 2 1649.3 -815.1 -8.0 -12.1",
"3 0 1361.0 0.0 -1.3 0.0",
"3 1 -2404.1 -56.6 -4.2 4.0",
"3 2 1243.8 237.5 0.4 -0.3",
"3 3 453.6 -549.5 -15.6 -4.1",
"4 0 895.0 0.0 -1.6 0.0",
"4 1 799.5 278.6 -2.4 -1.1",
"4 2 55.7 -133.9 -6.0 4.1",
"4 3 -281.1 212.0 5.6 1.6",
"4 4 12.1 -375.6 -7.0 -4.4",
"5 0 -233.2 0.0 0.6 0.0",
"5 1 368.9 45.4 1.4 -0.5",
"5 2 187.2 220.2 0.0 2.2",
"5 3 -138.7 -122.9 0.6 0.4",
"5 4 -142.0 43.0 2.2 1.7",
"5 5 20.9 106.1 0.9 1.9",
"6 0 64.4 0.0 -0.2 0.0",
"6 1 63.8 -18.4 -0.4 0.3",
"6 2 76.9 16.8 0.9 -1.6",
"6 3 -115.7 48.8 1.2 -0.4",
"6 4 -40.9 -59.8 -0.9 0.9",
"6 5 14.9 10.9 0.3 0.7",
"6 6 -60.7 72.7 0.9 0.9",
"7 0 79.5 0.0 -0.0 0.0",
"7 1 -77.0 -48.9 -0.1 0.6",
"7 2 -8.8 -14.4 -0.1 0.5",
"7 3 59.3 -1.0 0.5 -0.8",
"7 4 15.8 23.4 -0.1 0.0",
"7 5 2.5 -7.4 -0.8 -1.0",
"7 6 -11.1 -25.1 -0.8 0.6",
"7 7 14.2 -2.3 0.8 -0.2",
"8 0 23.2 0.0 -0.1 0.0",
"8 1 10.8 7.1 0.2 -0.2",
"8 2 -17.5 -12.6 0.0 0.5",
"8 3 2.0 11.4 0.5 -0.4",
"8 4 -21.7 -9.7 -0.1 0.4",
"8 5 16.9 12.7 0.3 -0.5",
"8 6 15.0 0.7 0.2 -0.6",
"8 7 -16.8 -5.2 -0.0 0.3",
"8 8 0.9 3.9 0.2 0.2",
"9 0 4.6 0.0 -0.0 0.0",
"9 1 7.8 -24.8 -0.1 -0.3",
"9 2 3.0 12.2 0.1 0.3",
"9 3 -0.2 8.3 0.3 -0.3",
"9 4 -2.5 -3.3 -0.3 0.3",
"9 5 -13.1 -5.2 0.0 0.2",
"9 6 2.4 7.2 0.3 -0.1",
"9 7 8.6 -0.6 -0.1 -0.2",
"9 8 -8.7 0.8 0.1 0.4",
"9 9 -12.9 10.0 -0.1 0.1",
"10 0 -1.3 0.0 0.1 0.0",
"10 1 -6.4 3.3 0.0 0.0",
"10 2 0.2 0.0 0.1 -0.0",
"10 3 2.0 2.4 0.1 -0.2",
"10 4 -1.0 5.3 -0.0 0.1",
"10 5 -0.6 -9.1 -0.3 -0.1",
"10 6 -0.9 0.4 0.0 0.1",
"10 7 1.5 -4.2 -0.1 0.0",
"10 8 0.9 -3.8 -0.1 -0.1",
"10 9 -2.7 0.9 -0.0 0.2",
"10 10 -3.9 -9.1 -0.0 -0.0",
"11 0 2.9 0.0 0.0 0.0",
"11 1 -1.5 0.0 -0.0 -0.0",
"11 2 -2.5 2.9 0.0 0.1",
"11 3 2.4 -0.6 0.0 -0.0",
"11 4 -0.6 0.2 0.0 0.1",
"11 5 -0.1 0.5 -0.1 -0.0",
"11 6 -0.6 -0.3 0.0 -0.0",
"11 7 -0.1 -1.2 -0.0 0.1",
"11 8 1.1 -1.7 -0.1 -0.0",
"11 9 -1.0 -2.9 -0.1 0.0",
"11 10 -0.2 -1.8 -0.1 0.0",
"11 11 2.6 -2.3 -0.1 0.0",
"12 0 -2.0 0.0 0.0 0.0",
"12 1 -0.2 -1.3 0.0 -0.0",
"12 2 0.3 0.7 -0.0 0.0",
"12 3 1.2 1.0 -0.0 -0.1",
"12 4 -1.3 -1.4 -0.0 0.1",
"12 5 0.6 -0.0 -0.0 -0.0",
"12 6 0.6 0.6 0.1 -0.0",
"12 7 0.5 -0.1 -0.0 -0.0",
"12 8 -0.1 0.8 0.0 0.0",
"12 9 -0.4 0.1 0.0 -0.0",
"12 10 -0.2 -1.0 -0.1 -0.0",
"12 11 -1.3 0.1 -0.0 0.0",
"12 12 -0.7 0.2 -0.1 -0.1"
}

    Public Shared ReadOnly Property Epoca As Double
        Get
            Return mEpoca
        End Get
    End Property

    Public Shared ReadOnly Property ValidadeIni As Double
        Get
            Return mValIni
        End Get
    End Property

    Public Shared ReadOnly Property ValidadeFim As Double
        Get
            Return mValFim
        End Get
    End Property

    Public Shared ReadOnly Property Origem As String
        Get
            Return mOrigem
        End Get
    End Property

    Private Shared Sub Carregar()
        If Carregado Then Return

        '   Alocação 13x13 (índices 0..12)
        ReDim WG(MAXORD, MAXORD), WH(MAXORD, MAXORD), WGD(MAXORD, MAXORD), WHD(MAXORD, MAXORD)

        Dim leuArquivo As Boolean = False

        Try
            ' The coefficient file is looked for in the folder of the running assembly, not in the
            ' working directory.
            Dim pasta As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
            Dim arquivo As String = System.IO.Path.Combine(pasta, "WMM.COF")
            If System.IO.File.Exists(arquivo) Then
                ' A file counts only if LerLinhas accepts at least 90 rows. A shorter file may
                ' still have written some entries and the epoch, which the fallback clears.
                If LerLinhas(System.IO.File.ReadAllLines(arquivo)) Then
                    leuArquivo = True
                    mOrigem = "WMM.COF"
                End If
            End If
        Catch
            ' Any exception while locating or reading the file is handled the same way as a
            ' missing file.
            leuArquivo = False
        End Try

        ' The reallocation below zeroes every entry, so partial values from a rejected file cannot
        ' mix with the built-in set; the epoch and window are reset for the same reason.
        If Not leuArquivo Then
            '   Fallback embutido
            ReDim WG(MAXORD, MAXORD), WH(MAXORD, MAXORD), WGD(MAXORD, MAXORD), WHD(MAXORD, MAXORD)
            mEpoca = 2025
            mValIni = 2025
            mValFim = 2030
            mOrigem = "EMBUTIDO"
            ' The result is not checked, because the embedded table has exactly one row for each
            ' of the 90 positions.
            LerLinhas(COEF)
        End If

        Carregado = True
    End Sub

    ''' <summary>
    ''' Parses coefficient lines into the shared arrays and epoch fields, skipping any line it
    ''' cannot use instead of failing.
    ''' </summary>
    Private Shared Function LerLinhas(ByVal linhas As String()) As Boolean
        Dim lidas As Integer = 0
        Dim cult As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

        For Each LINHA As String In linhas
            If LINHA Is Nothing Then Continue For
            Dim s As String = LINHA.Trim()
            If s.Length = 0 Then Continue For
            ' Lines beginning with 9999 are skipped like blank ones.
            If s.StartsWith("9999") Then Continue For
            Dim toks() As String = s.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)

            ' A three-token line is treated only as a header and is never stored as coefficients.
            ' Its first token sets the epoch when it parses to a year strictly between 1900 and
            ' 2200, with validity running to epoch + 5, e.g. 2025.0 gives 2025 to 2030.
            If toks.Length = 3 Then
                '   Pode ser cabeçalho com a época (ex: "2025.0")
                Dim valEpoca As Double
                If Double.TryParse(toks(0), Globalization.NumberStyles.Float, cult, valEpoca) Then
                    If valEpoca > 1900 AndAlso valEpoca < 2200 Then
                        mEpoca = valEpoca
                        mValIni = valEpoca
                        mValFim = valEpoca + 5
                    End If
                End If
                Continue For
            End If

            ' Tokens after the sixth are ignored.
            If toks.Length < 6 Then Continue For

            Dim n As Integer
            If Not Integer.TryParse(toks(0), Globalization.NumberStyles.Integer, cult, n) Then Continue For
            Dim m As Integer
            If Not Integer.TryParse(toks(1), Globalization.NumberStyles.Integer, cult, m) Then Continue For
            ' Rows outside degree 1..12, or with order above degree, are dropped, which keeps the
            ' indices inside the 13×13 arrays.
            If n < 1 OrElse n > MAXORD OrElse m < 0 OrElse m > n Then Continue For
            Dim gr, hr, gd, hd As Double
            If Not Double.TryParse(toks(2), Globalization.NumberStyles.Float, cult, gr) Then Continue For
            If Not Double.TryParse(toks(3), Globalization.NumberStyles.Float, cult, hr) Then Continue For
            If Not Double.TryParse(toks(4), Globalization.NumberStyles.Float, cult, gd) Then Continue For
            If Not Double.TryParse(toks(5), Globalization.NumberStyles.Float, cult, hd) Then Continue For
            WG(n, m) = gr : WH(n, m) = hr
            WGD(n, m) = gd : WHD(n, m) = hd
            ' Counts accepted rows, not distinct (n, m) pairs, so a repeated pair overwrites the
            ' earlier values and still adds to the count.
            lidas += 1
        Next

        ' For n = 1..12 there are n + 1 orders each: 2 + 3 + ... + 13 = 90.
        Return lidas >= 90 '90 é o número de linhas das matrizes total.
    End Function

    ''' <summary>
    ''' Turns a calendar date into a fractional year counted from 1 January. Month is clamped to
    ''' 1..12 and day to 1..days in that month, so 2025-02-31 becomes 2025-02-28. Example: 2 July
    ''' 2025 is 182 days after 1 January in a 365-day year, giving 2025 + 182/365 ≈ 2025.49863. A
    ''' year that Date cannot represent makes DaysInMonth throw.
    ''' </summary>
    Public Shared Function AnoDecimal(ByVal ano As Integer, ByVal mes As Integer, ByVal dia As Integer) As Double
        If mes < 1 Then mes = 1
        If mes > 12 Then mes = 12
        Dim diasNoMes As Integer = Date.DaysInMonth(ano, mes)
        If dia < 1 Then dia = 1
        If dia > diasNoMes Then dia = diasNoMes

        Dim dataAtual As New Date(ano, mes, dia)
        Dim inicio As New Date(ano, 1, 1)
        Dim fim As New Date(ano + 1, 1, 1)

        ' Measuring to the next 1 January gives 366 days in leap years, so the fraction stays
        ' below 1.
        Dim diasNoAno As Double = (fim - inicio).TotalDays
        Dim diasDesdeInicio As Double = (dataAtual - inicio).TotalDays

        'Ano decimal = ano inteiro + fração de dias decorridos no ano
        Return ano + diasDesdeInicio / diasNoAno
    End Function

    ''' <summary>
    ''' Fills P and DP by recursion from P(0,0) = 1. Diagonal terms follow P(n,n) =
    ''' sqrt((2n−1)/(2n))·st·P(n−1,n−1); the others use a three-term recurrence in n. DP is the
    ''' derivative with respect to the angle whose cosine is ct and sine is st, e.g. P(1,0) = ct
    ''' gives DP(1,0) = −st.
    ''' </summary>
    Private Shared Sub Legendre(ByVal ct As Double, ByVal st As Double, ByRef P As Double(,), ByRef DP As Double(,))
        '   P (n,m):  polinômios de Legendre normalizados até ordem MAXORD.
        '   DP(n,m):  derivadas dos polinômios (campo sempre normalizado)
        ReDim P(MAXORD, MAXORD), DP(MAXORD, MAXORD)
        P(0, 0) = 1.0 : DP(0, 0) = 0.0
        Dim n As Integer
        For n = 1 To MAXORD
            Dim m As Integer
            For m = 0 To n
                If (n = m) Then
                    If n = 1 Then
                        P(1, 1) = st : DP(1, 1) = ct
                    Else
                        Dim f As Double = Math.Sqrt((2.0 * n - 1.0) / (2.0 * n))
                        P(n, n) = f * st * P(n - 1, n - 1)
                        DP(n, n) = f * (st * DP(n - 1, n - 1) + ct * P(n - 1, n - 1))
                    End If
                Else
                    Dim k As Double = Math.Sqrt(CType(n * n - m * m, Double))
                    Dim h As Double = 0.0, P2 As Double = 0.0, DP2 As Double = 0.0
                    ' When n − 2 < m there is no P(n−2,m) term and it counts as zero. Example:
                    ' P(2,0) uses k = 2, h = 1 and P2 = 1, giving (3·ct² − 1)/2.
                    If n - 2 >= m Then
                        h = Math.Sqrt(CType((n - 1) * (n - 1) - m * m, Double))
                        P2 = P(n - 2, m)
                        DP2 = DP(n - 2, m)
                    End If
                    P(n, m) = ((2.0 * n - 1.0) * ct * P(n - 1, m) - h * P2) / k
                    DP(n, m) = ((2.0 * n - 1.0) * (ct * DP(n - 1, m) - st * P(n - 1, m)) - h * DP2) / k
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills six outputs from a geodetic latitude and longitude in degrees, an altitude and a
    ''' decimal year. It returns True only inside the validity window, but the outputs are computed
    ''' either way. Angles are in degrees and varAnual in degrees per year. Uncertainty falls as
    ''' horizontal intensity rises: bh = 20000 gives sqrt(0.26² + (5417/20000)²) ≈ 0.375.
    ''' </summary>
    Public Shared Function Calcular(ByVal lat As Double, ByVal lon As Double, ByVal altM As Double,
                                    ByVal anoDec As Double,
                                    ByRef declinacao As Double, ByRef varAnual As Double, ByRef inclinacao As Double,
                                    ByRef intensH As Double, ByRef intensF As Double, ByRef incerteza As Double) As Boolean

        Carregar()

        ' Coefficients change linearly from the epoch. With the embedded set at 2027.5, dt = 2.5
        ' and g(1,0) becomes −29351.8 + 2.5 × 12.0 = −29321.8; dates before the epoch give a
        ' negative dt.
        Dim dt As Double = anoDec - mEpoca ' Delta t em anos (para corrigir os coeficientes para a época atual)
        Dim latr As Double = lat * RAD
        Dim lonr As Double = lon * RAD
        Dim st As Double = Math.Sin(latr), ct As Double = Math.Cos(latr)

        '   Modelo elipsoidal WGS-84
        Dim sq As Double = 6378137.0 * 6378137.0
        ' sq and sb are the squared semi-major and semi-minor axes. The steps below derive the
        ' geocentric radius h, the latitude terms latG and r, and ct2 and st2, which later rotate
        ' the summed components back to the local frame.
        Dim sb As Double = 6356752.314245179 * 6356752.314245179
        Dim dif = sq - sb
        Dim sq2 = sq * sq
        Dim sb2 = sb * sb
        Dim dif2 = sq2 - sb2
        Dim b = Math.Sqrt(sq - (dif * st * st))
        'Raio Terrestre efetivo
        Dim z = altM * b
        Dim ceff = Math.Pow(((z + sq) / (z + sb)), 2)
        Dim latG = st / Math.Sqrt(ceff * ct * ct + st * st)
        Dim r = Math.Sqrt(1 - latG * latG)
        ' Geoid relativo ao elipsóide - Correção de Altitude
        Dim h = Math.Sqrt((altM * altM) + (2 * z) + ((sq2 - (dif2 * st * st)) / (b * b)))
        Dim cd = Math.Sqrt(sq * ct * ct + sb * st * st)
        Dim ct2 = (altM + cd) / h
        Dim st2 = dif * ct * st / (h * cd)
        'Calculate geocentric latitude and convert from thc to geocentric cs
        'Calculate the Legendre polynomials
        Dim P1 As Double(,) = Nothing
        Dim DP1 As Double(,) = Nothing

        ' latG and r are passed as the cosine and sine, so the polynomials and their derivatives
        ' follow the geocentric angle, not the geodetic one.
        Legendre(latG, r, P1, DP1)

        ' Componentes geocêntricos usando expansão do potencial
        Dim Bx As Double = 0.0
        Dim By As Double = 0.0
        Dim Bz As Double = 0.0
        Dim Bxd As Double = 0.0
        Dim Byd As Double = 0.0
        Dim Bzd As Double = 0.0

        ' Each degree n is weighted by (RE/h)^(n+2), so higher degrees fade fastest as altitude
        ' grows.
        Dim rscale As Double = RE / h
        Dim n As Integer

        For n = 1 To MAXORD
            Dim rn2 As Double = Math.Pow(rscale, n + 2)
            Dim m As Integer
            For m = 0 To n
                Dim cosm As Double = Math.Cos(m * lonr)
                Dim sinm As Double = Math.Sin(m * lonr)

                '   Coeficientes atualizados para o ano com derivadas temporais
                Dim g_dep As Double = WG(n, m) + dt * WGD(n, m)
                Dim h_dep As Double = WH(n, m) + dt * WHD(n, m)

                ' cp and sp combine g and h with cos(m·lon) and sin(m·lon). cpd and spd do the
                ' same with only the yearly-change terms, so the d-suffixed sums give the field's
                ' change per year.
                Dim cp As Double = g_dep * cosm + h_dep * sinm
                Dim sp As Double = g_dep * sinm - h_dep * cosm
                Dim cpd As Double = WGD(n, m) * cosm + WHD(n, m) * sinm
                Dim spd As Double = WGD(n, m) * sinm - WHD(n, m) * cosm

                Bz += (n + 1) * rn2 * cp * P1(n, m)
                By -= rn2 * cp * DP1(n, m)
                Bzd += (n + 1) * rn2 * cpd * P1(n, m)
                Byd -= rn2 * cpd * DP1(n, m)

                ' Near the poles r approaches zero and the east term would divide by it; below
                ' 1e-10 the east contribution and its rate are left out.
                If r > 1.0E-10 Then
                    Bx += rn2 * m * sp * P1(n, m) / r
                    Bxd += rn2 * m * spd * P1(n, m) / r
                End If
            Next
        Next

        ' Rotates the geocentric components through ct2 and st2 into north, east and down, and
        ' applies the same rotation to the rates.
        Dim Bn As Double = -By * ct2 - Bz * st2
        Dim Be As Double = Bx
        Dim Bd As Double = By * st2 - Bz * ct2
        Dim dBn As Double = -Byd * ct2 - Bzd * st2
        Dim dBe As Double = Bxd
        Dim dBd As Double = Byd * st2 - Bzd * ct2

        Dim bh As Double = Math.Sqrt(Bn * Bn + Be * Be)

        ' Saída em unidades WMM (nT, e derivada em nT/ano)
        intensH = bh                                  'NÃO MEXER!
        intensF = Math.Sqrt(bh * bh + Bd * Bd)

        ' Atan2 keeps the full −180..180 range: declination is positive when the east component is
        ' positive, and inclination is positive when the field points down.
        declinacao = Math.Atan2(Be, Bn) * GRA
        inclinacao = Math.Atan2(Bd, bh) * GRA
        ' Time derivative of atan2(Be, Bn) by the chain rule, (Bn·dBe − Be·dBn)/bh², converted
        ' from radians to degrees.
        varAnual = (Bn * dBe - Be * dBn) / (bh * bh) * GRA

        ' Incerteza da declinação (equação de incerteza do WMM2025)
        incerteza = Math.Sqrt(UNC_OFF * UNC_OFF + (UNC_COEF / bh) * (UNC_COEF / bh))

        ' Both ends are inclusive, so with the default window 2030.0 still counts as valid.
        Return (anoDec >= mValIni AndAlso anoDec <= mValFim)
    End Function

    ''' <summary>
    ''' Builds one comma-separated row: decimal year, latitude, longitude, altitude divided by 1000,
    ''' declination, yearly change, uncertainty and a status of OK or FORA-VALIDADE. Each number has
    ''' five decimals in invariant culture, so the decimal mark is a point. Inclination and
    ''' intensities are computed but not written.
    ''' </summary>
    Public Shared Function LinhaCSV(ByVal lat As Double, ByVal lon As Double, ByVal altM As Double,
                                    ByVal ano As Integer, ByVal mes As Integer, ByVal dia As Integer) As String
        Dim cult As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Try
            Dim Dtt As Double = AnoDecimal(ano, mes, dia)
            Dim decl As Double, varAnual As Double, incl As Double, IH As Double, IF_ As Double, unc As Double
            Dim Calc As Boolean = Calcular(lat, lon, altM, Dtt, decl, varAnual, incl, IH, IF_, unc)
            Dim status As String = "OK"
            If Not Calc Then status = "FORA-VALIDADE"
            Return Dtt.ToString("F5", cult) & "," & lat.ToString("F5", cult) & "," & lon.ToString("F5", cult) & "," &
                   (altM / 1000).ToString("F5", cult) & "," & decl.ToString("F5", cult) & "," &
                   varAnual.ToString("F5", cult) & "," & unc.ToString("F5", cult) & "," & status
        Catch
            ' Any exception, such as a year that Date cannot represent in AnoDecimal, yields this
            ' fixed all-zero row marked ERRO, with the same number of fields.
            Return "0.00000,0.00000,0.00000,0.00000,0.00000,0.00000,0.00000,ERRO"
        End Try
    End Function

    ''' <summary>
    ''' Calls Carregar first so the reported epoch, window and origin come from the coefficients
    ''' actually loaded, not from the initial defaults.
    ''' </summary>
    Public Shared Function Descricao() As String
        Carregar()
        Dim cult As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Return "WMM epoca " & mEpoca.ToString("F1", cult) & "  validade " & mValIni.ToString("F1", cult) &
               " a " & mValFim.ToString("F1", cult) & "  (coeficientes: " & mOrigem & ")"
    End Function

End Class
