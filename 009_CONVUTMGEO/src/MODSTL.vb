Public Module ModSTL

#Region "Constantes do Sistema Topografico Local (NBR 14166:1998)"

    '- Termo constante somado as coordenadas do plano, que as mantem
    '  positivas.
    Public Const STL_X0 As Double = 150000.0
    Public Const STL_Y0 As Double = 250000.0

    '- Afastamento maximo da origem em x e em y, e o raio-limite
    '  correspondente.
    Public Const STL_AFAST_LIMITE As Double = 50000.0
    ''' <summary>
    ''' 50000 m times the square root of two, about 70710.678 m: the corner of the square allowed by
    ''' STL_AFAST_LIMITE, rounded up in the last digit.
    ''' </summary>
    Public Const STL_RAIO_LIMITE As Double = 70710.68

    '- Diferenca de nivel maxima tolerada em relacao ao plano; o excesso
    '  obriga a subdivisao do sistema.
    Public Const STL_DESNIVEL_LIMITE As Double = 150.0

    '- Nome do cadastro de municipios.
    Public Const STL_ARQ_MUNICIPIOS As String = "MUNICIPIOS_STL.TXT"

#End Region

#Region "Funcoes utilitarias"

    '- Semieixos dos elipsoides, indexados pelo codigo do datum.
    '  0=SAD69 (UGGI 1967)   1=Hayford   2=WGS84   demais=GRS80
    Public Sub STL_ELIPSOIDE(ByVal XIDATUM As Integer, ByRef XA As Double, ByRef XB As Double)
        ' Any code other than 0, 1 or 2 yields GRS80. WGS84 and GRS80 share the semi-major axis
        ' and differ only in the semi-minor one.
        Select Case XIDATUM
            Case 0
                XA = 6378160.0
                XB = 6356774.719195306
            Case 1
                XA = 6378388.0
                XB = 6356911.946127946
            Case 2
                XA = 6378137.0
                XB = 6356752.314245179
            Case Else
                XA = 6378137.0
                XB = 6356752.3141403558
        End Select
    End Sub

    '- Fator de elevacao do plano: 1 + 1,57E-07 * Ht (aproximadamente 1 + Ht/R).
    Public Function STL_FATOR_ELEVACAO(ByVal XHT As Double) As Double
        ' Example: Ht = 800 m gives 1.0001256.
        Return 1.0 + 0.000000157 * XHT
    End Function

    '- Fator de escala UTM no ponto:
    '  fator = 0,9996 * (1 + (E - 500.000)^2 / (2 (0,9996 Rm)^2)).
    Public Function STL_FATOR_ESCALA_UTM(ByVal XUTME As Double, ByVal XRM As Double) As Double
        Dim LD As Double = XUTME - 500000.0
        Dim LFM As Double = 0.9996
        ' On the central meridian (E = 500000) the factor is exactly 0.9996, and it grows with the
        ' square of the distance from it. For E = 600000 and Rm near 6370 km it is about 0.99972.
        Return LFM * (1.0 + LD * LD / (2 * (LFM * XRM) * (LFM * XRM)))
    End Function

    '- Encoding Latin-1 (ISO-8859-1) usado na leitura e gravacao do cadastro;
    '  na falta dele, UTF-8.
    Public Function STL_ENCODING() As System.Text.Encoding
        Try
            Return System.Text.Encoding.GetEncoding(28591)
        Catch
            Return System.Text.Encoding.UTF8
        End Try
    End Function

    '- Formatacao canonica independente da localidade.
    Public Function STL_FMT(ByVal XV As Double, ByVal XCASAS As Integer) As String
        ' The "F" format never groups thousands and always uses a point, so the text reads back
        ' through STL_VAL. STL_FMT(1234.5, 2) gives "1234.50".
        Return XV.ToString("F" & XCASAS.ToString(System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.InvariantCulture)
    End Function

    '- Conversao independente de localidade: aceita virgula ou ponto decimal.
    Public Function STL_TENTA_VAL(ByVal XS As String, ByRef XV As Double) As Boolean
        XV = 0.0
        If XS Is Nothing Then Return False
        ' Every comma becomes a decimal point, so a value written with thousands separators fails
        ' to parse.
        XS = XS.Trim.Replace(",", ".")
        If XS.Length = 0 Then Return False
        Return Double.TryParse(XS, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, XV)
    End Function

    ''' <summary>
    ''' Unlike STL_TENTA_VAL, this returns 0.0 both on failure and for a true zero, so a bad field
    ''' cannot be told from zero.
    ''' </summary>
    Public Function STL_VAL(ByVal XS As String) As Double
        Dim LV As Double
        If XS Is Nothing Then Return 0.0
        XS = XS.Trim.Replace(",", ".")
        If Double.TryParse(XS, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, LV) Then Return LV
        Return 0.0
    End Function

    '- Angulo dado em segundos, escrito em graus, minutos e segundos.
    Public Function STL_GMS(ByVal XSEG As Double, ByVal XCASAS As Integer) As String
        ' Non-negative input always carries "+".
        Dim LSINAL As String = "+"
        If XSEG < 0.0 Then LSINAL = "-"
        Dim LA As Double = Math.Abs(XSEG)
        Dim LG As Integer = CInt(Fix(LA / 3600))
        Dim LM As Integer = CInt(Fix((LA - LG * 3600.0) / 60))
        Dim LS As Double = STL_VAL(STL_FMT(LA - LG * 3600.0 - LM * 60.0, XCASAS))
        If LS >= 60.0 Then
            LS -= 60.0
            LM += 1
            If LM >= 60 Then
                LM -= 60
                LG += 1
            End If
        End If
        Dim LSTR As String = STL_FMT(LS, XCASAS)
        ' Keeps the seconds at two integer digits. For example, 3723.5 s with two places gives
        ' "+1°02'03.50"".
        If LS < 10 Then LSTR = "0" & LSTR
        Return LSINAL & LG.ToString(System.Globalization.CultureInfo.InvariantCulture) & "°" & LM.ToString(System.Globalization.CultureInfo.InvariantCulture).PadLeft(2, "0"c) & "'" & LSTR & """"
    End Function

#End Region

#Region "Cadastro de municipios"

    '- Registro do cadastro de municipios: origem (latitude e longitude),
    '  altitude do plano e termo constante de cada municipio, com fonte e data.
    Public Class MUNICIPIO_STL
        Public NOME As String = ""
        Public UF As String = ""
        Public LAT As Double
        Public LON As Double
        Public HT As Double
        Public X0 As Double = STL_X0
        Public Y0 As Double = STL_Y0
        Public FONTE As String = ""
        Public DATA As String = ""

        Public Overrides Function ToString() As String
            Return NOME & " - " & UF
        End Function

    End Class

    '- Le o cadastro no formato: Municipio;UF;LAT;LON;HT;X0;Y0;FONTE;DATA
    Public Function STL_LE_MUNICIPIOS(ByVal XARQ As String) As List(Of MUNICIPIO_STL)
        Dim LLISTA As New List(Of MUNICIPIO_STL)
        Dim LLINHAS() As String
        ' A missing file yields an empty list, not an error.
        If Not System.IO.File.Exists(XARQ) Then Return LLISTA
        LLINHAS = System.IO.File.ReadAllLines(XARQ, STL_ENCODING)
        For Each LLIN As String In LLINHAS
            Dim LS As String = LLIN.Trim
            If LS.Length = 0 Then Continue For
            If LS.StartsWith(";") Or LS.StartsWith("'") Or LS.StartsWith("#") Then Continue For
            ' Skips the header that STL_GRAVA_MUNICIPIOS writes, so a saved file reloads without a
            ' bogus first record.
            If LS.ToUpper.StartsWith("MUNICIPIO;") Then Continue For
            Dim LP() As String = LS.Split(";"c)
            ' Lines with fewer than five fields are dropped silently. In the lines kept, numbers
            ' that fail to parse become 0.
            If LP.Length < 5 Then Continue For
            Dim LM As New MUNICIPIO_STL
            LM.NOME = LP(0).Trim
            LM.UF = LP(1).Trim
            LM.LAT = STL_VAL(LP(2))
            LM.LON = STL_VAL(LP(3))
            LM.HT = STL_VAL(LP(4))
            ' An empty X0 or Y0 keeps the default constant term.
            If LP.Length > 5 AndAlso LP(5).Trim.Length > 0 Then LM.X0 = STL_VAL(LP(5))
            If LP.Length > 6 AndAlso LP(6).Trim.Length > 0 Then LM.Y0 = STL_VAL(LP(6))
            If LP.Length > 7 Then LM.FONTE = LP(7).Trim
            If LP.Length > 8 Then LM.DATA = LP(8).Trim
            LLISTA.Add(LM)
        Next
        Return LLISTA
    End Function

    '- Grava o cadastro; a origem em graus decimais com nove casas.
    Public Sub STL_GRAVA_MUNICIPIOS(ByVal XARQ As String, ByVal XLISTA As List(Of MUNICIPIO_STL))
        Dim LSB As New System.Text.StringBuilder
        LSB.AppendLine("MUNICIPIO;UF;LAT_ORIGEM;LON_ORIGEM;HT;X0;Y0;FONTE;DATA")
        For Each LM As MUNICIPIO_STL In XLISTA
            LSB.AppendLine(LM.NOME & ";" & LM.UF & ";" & STL_FMT(LM.LAT, 9) & ";" & STL_FMT(LM.LON, 9) & ";" & STL_FMT(LM.HT, 3) & ";" & STL_FMT(LM.X0, 3) & ";" & STL_FMT(LM.Y0, 3) & ";" & LM.FONTE & ";" & LM.DATA)
        Next
        ' Rewrites the whole file, in the same encoding the reader uses.
        System.IO.File.WriteAllText(XARQ, LSB.ToString, STL_ENCODING)
    End Sub

#End Region

End Module
