Imports System
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput

''' <summary>
''' All inputs and outputs pass through the shared XCells* fields. XCellsI2/I4/I6, XCELLNPT,
''' XCells13, XCells15 and XNCDA must be filled before a Convert* call.
''' </summary>
Module ModXSGL_IA

    ' =======================================================================
    '  ModXSGL_IA - Cálculo dos itens SGL (sistema geodésico local) com
    '  rotinas paramétricas próprias: SE/SN/SU, segmentos, área e perímetro.
    '
    '  Parâmetros usados (preenchidos pela tela):
    '    XCells13  = MC central do plano de projeção (graus)
    '    XCells15  = hemisfério (2 = Sul (FN = 10 milhões); outro = Norte)
    '    XCellsI2(i) = X (Leste / longitude) ; XCellsI4(i) = Y (Norte / latitude)
    '    XCellsI6(i) = Altitude
    '
    '  Saídas:
    '    XCellsI16(i) = SglE   ; XCellsI17(i) = SglN   ; XCellsI18(i) = SglU
    '    XCellsI20(i) = Distância ao próximo ; XCellsI19(i) = Azimute ao próximo
    '    XCells19 = Área (ha); XCells191 = Área (m²); XCells111 = Perímetro
    '
    ' =======================================================================

#Region "Constantes e rotinas próprias de projeção"

    ' Constantes WGS-84 / projeção
	Private Const IA_PI As Double = 3.14159265358979
	Private Const IA_RAD As Double = 0.017453292519943278 '   PI / 180
	Private Const IA_DEG As Double = 57.29577951308238    '   180 / PI
	Private Const IA_A As Double = 6378137.0              '   Semi-eixo maior
	Private Const IA_F As Double = 0.003352810681182319   '   Achatamento
	Private Const IA_E2 As Double = 0.006694380022900787  '   Excentricidade ao quadrado
	Private Const IA_EP2 As Double = 0.006739496775478957 '   Segunda excentricidade ao quadrado
	Private Const IA_K0 As Double = 0.9996                '   Fator de escala
	Private Const IA_FE As Double = 500000.0              '   Falso Leste
	''' <summary>
	''' These offsets keep SGL E and N positive around the centre of projection.
	''' </summary>
	Private Const IA_FEAST As Double = 150000.0           '   Falso Leste (SGL: E = fEast + ...)
	Private Const IA_FNORTH As Double = 250000.0          '   Falso Norte (SGL: N = fNorth + ...)

	' ---------------------------------------------------------------
	' Conversão UTM -> Geodésica.
	' Retorna apenas valores (latitude e longitude em graus decimais),
	' sem formatação nem arredondamento.
	' Retorno: array double(0)=latitude , double(1)=longitude
	' ---------------------------------------------------------------
	Private Function Utm2Geo_IA(ByVal E As Double, ByVal N As Double, ByVal mcDeg As Double, ByVal fn As Double) As Double()
		Dim MC As Double = mcDeg * IA_RAD 'Meridiano Central radianos
		' False easting is always 500000. The false northing comes from the caller: 10000000 for
		' south, 0 for north.
		Dim Efeit As Double = E - IA_FE
		Dim Nfeit As Double = N - fn
		Dim A0 As Double = Nfeit / IA_K0

		Dim my As Double = A0 / 6367449.145908449
		Dim y0 As Double = (1 - Math.Sqrt(0.9933056199770992)) / (1 + Math.Sqrt(0.9933056199770992))
		' l1 and l2 below are power series in d1 around the footpoint mu1, so accuracy drops as E
		' moves away from 500000.
		Dim mu1 As Double = my + (3 * y0 / 2 - 27 * y0 ^ 3 / 32) * Math.Sin(2 * my) + (21 * y0 ^ 2 / 16 - 55 * y0 ^ 4 / 32) * Math.Sin(4 * my) + 151 * y0 ^ 3 / 96 * Math.Sin(6 * my) + 1097 * y0 ^ 4 / 512 * Math.Sin(8 * my)
		Dim c1 As Double = IA_EP2 * Math.Cos(mu1) ^ 2
		Dim t1 As Double = Math.Tan(mu1) ^ 2
		Dim n1 As Double = IA_A / Math.Sqrt(1 - IA_E2 * Math.Sin(mu1) ^ 2)
		Dim r1 As Double = 6335439.327083875 / (1 - (IA_E2 * Math.Sin(mu1) ^ 2)) ^ (3 / 2)
		Dim d1 As Double = Efeit / (n1 * IA_K0)
		Dim l1 As Double = mu1 - (n1 * Math.Tan(mu1) / r1) * ((d1 ^ 2 / 2) - (5 + (3 * t1) + (10 * c1) - (4 * c1 ^ 2) - 0.060655470979310615) * (d1 ^ 4 / 24) + (61 + (90 * t1) + (298 * c1) + (45 * t1 ^ 2) - 1.6983531874206972 - (3 * c1 ^ 2)) * (d1 ^ 6) / 720)
		Dim l2 As Double = MC + ((d1 - (1 + (2 * t1) + c1) * d1 ^ 3 / 6) + ((5 - (2 * c1) + (28 * t1) - (3 * c1 ^ 2) + 0.05391597420383166 + (24 * t1 ^ 2)) * (d1 ^ 5) / 120)) / Math.Cos(mu1)

		' Results are in degrees: element 0 is latitude, element 1 is longitude.
		Return {l1 / IA_RAD, l2 / IA_RAD}
	End Function

    ' Geodésica (lat/lon/alt, graus/graus/m) -> coordenada cartesiana 3D
    ' ECEF (x/y/z em metros) no elipsoide WGS-84.
	Private Function Geo2Ecef_IA(ByVal latDeg As Double, ByVal lonDeg As Double, ByVal h As Double) As Double()
		Dim lat As Double = latDeg * IA_RAD 'converte lat/lon de graus para radianos.
		Dim lon As Double = lonDeg * IA_RAD
		Dim v As Double = IA_A / Math.Sqrt(1 - IA_E2 * Math.Pow(Math.Sin(lat), 2))   'Raio de curvatura do primeiro vertical.
		Dim x As Double = (v + h) * Math.Cos(lat) * Math.Cos(lon)  'x, y, z
		Dim y As Double = (v + h) * Math.Cos(lat) * Math.Sin(lon)
		Dim z As Double = (v * (1 - IA_E2) + h) * Math.Sin(lat)   'IA_E2 = excentricidade ao quadrado
		Return {x, y, z}
	End Function

    ' Azimute PLANO (rad, 0 .. 2PI), medido a partir do Norte no sentido
    ' horário, no referencial horizontal topocêntrico (componentes E,N).
	Private Function AzimutePlano_IA(ByVal E0 As Double, ByVal N0 As Double, ByVal E1 As Double, ByVal N1 As Double) As Double
		' Passing east first to Atan2 gives a clockwise angle from north. For example, dE = 1 and
		' dN = 0 gives PI/2, which is 90°.
		Dim az As Double = Math.Atan2(E1 - E0, N1 - N0)
		' This brings the range to [0, 2PI); due north stays 0.
		If az < 0 Then az += 2 * IA_PI   ' azimute positivo
		Return az
	End Function

    ' Formata um ângulo (em radianos) como "S ddg mm' ss,ssss""
    ' com XNCDA casas decimais nos segundos.
	Private Function Ggmmss_IA(ByVal angRad As Double) As String
		Dim sn As String = ""
		Dim v As Double = angRad
		If v < 0 Then
			sn = "-"
			v = -v
		End If
		Dim g As Double = v * IA_DEG
		' Int truncates, so seconds never round up to 60. For example, 123.5° gives 123°30'.
		Dim deg As Integer = CInt(Int(g))
		Dim m As Double = (g - deg) * 60
		Dim min As Integer = CInt(Int(m))
		Dim ss As Double = (m - min) * 60
		Dim strss As String = ""
		' An XNCDA above 4 is capped at 4 places. A negative XNCDA leaves the seconds out
		' entirely.
		If XNCDA = 0 Then strss = TruncFmt_IA(ss, 0)
		If XNCDA = 1 Then strss = TruncFmt_IA(ss, 1)
		If XNCDA = 2 Then strss = TruncFmt_IA(ss, 2)
		If XNCDA = 3 Then strss = TruncFmt_IA(ss, 3)
		If XNCDA >= 4 Then strss = TruncFmt_IA(ss, 4)
		Dim s As String = sn & deg & Chr(176) & Format(min, "00") & "'"
		If XNCDA > -1 Then s &= strss & """"
		Return s
	End Function

    ' Trunca (como o Int do VB) e formata com o número de casas
    ' decimais indicado, usando o separador ','.
	Private Function TruncFmt_IA(ByVal v As Double, ByVal casas As Integer) As String
		Dim fator As Double = 10 ^ casas
		' This truncates instead of rounding: v = 5.378 with casas = 2 gives "05,37".
		Dim vat As Double = Int(v * fator) / fator
		Dim mascara As String = "00"
		If casas > 0 Then mascara = "00." & New String("0"c, casas)
		Dim s As String = Format(vat, mascara)
		' A '.' separator produced by Format becomes ','.
		Return Replace(s, ".", ",")
	End Function
	
	' Converte uma string no formato "S DD° MM' SS,sss""
	' (grau gravado como chr(176)) no valor em graus decimais.
	Private Function Fangdec_IA(ByVal ang As String) As Double
		Dim Pg As Integer = ang.IndexOf(Chr(176))
		Dim Pm As Integer = ang.IndexOf("'")
		Dim Ps As Integer = ang.IndexOf(Chr(34))
		' IndexOf is zero-based and Mid is one-based, so +2 skips the symbol itself.
		Dim g As String = Mid(ang, 1, Pg)
		Dim m As String = Mid(ang, Pg + 2, Pm - Pg - 1)
		Dim s As String = Mid(ang, Pm + 2, Ps - Pm - 1)
		' Val only parses '.', so the decimal comma is replaced first.
		s = s.Replace(",", ".")
		Dim ang_dec As Double
		Try
			' The sign comes only from the degree part: "-45°30'00,0"" gives -45.5.
			ang_dec = Math.Abs(Val(g)) + Val(m) / 60 + Val(s) / 3600
			If g.Trim().StartsWith("-") Then ang_dec = -ang_dec
		Catch
			' Any parse error yields 0 instead of an exception.
			ang_dec = 0
		End Try
		Return ang_dec
	End Function

#End Region

#Region "Depuração de entrada/saída SGL_IA"

    '   Despeja os dados de ENTRADA (X/Y/Z por vértice) + MC/hemisfério/NPT/NCDA
    ' na Command Line do AutoCAD, para conferência.
	Private Sub DumpEntrada_IA(ByVal npt As Integer, ByVal fmt As String)
		' This needs an open drawing; the messages go to its command line.
		Dim acDoc As Document = Application.DocumentManager.MdiActiveDocument
		Dim ed As Editor = acDoc.Editor
		ed.WriteMessage(vbCrLf & "========== SGL_IA ENTRADA (" & fmt & ") - comparar com a ODS ==========")
		Dim i As Integer
		For i = 0 To npt - 1
			ed.WriteMessage(vbCrLf & _
						 Format(i + 1, "000") & _
						 "  X=[" & XCellsI2(i) & "]  Y=[" & XCellsI4(i) & "]  Z=[" & XCellsI6(i) & "]")
		Next
		ed.WriteMessage(vbCrLf & "MC=" & XCells13 & _
						 "  HEM=" & XCells15 & _
						 "  NPT=" & npt & _
						 "  NCDA=" & XNCDA)
		ed.WriteMessage(vbCrLf & "=====================================================================")
	End Sub
	
	'   Despeja um bloco de verificação: SE/SN/SU por vértice, distância
    ' ao próximo ponto, azimute ao próximo e área/perímetro, na Command Line.
	Private Sub DumpVerificacao_IA(ByVal npt As Integer)
		Dim acDoc As Document = Application.DocumentManager.MdiActiveDocument
		Dim ed As Editor = acDoc.Editor
		ed.WriteMessage(vbCrLf & "========== SGL_IA (verificacao) ==========")
		ed.WriteMessage(vbCrLf & "PT    SglE           SglN           SglU          DIST(m)     AZIMUTE")
		Dim i As Integer
		For i = 0 To npt - 1
			ed.WriteMessage(vbCrLf & _
						 Format(i + 1, "000") & "  " & _
						 XCellsI16(i).ToString("F3") & "  " & _
						 XCellsI17(i).ToString("F3") & "  " & _
						 XCellsI18(i).ToString("F3") & "  " & _
						 XCellsI20(i).ToString("F3") & "  " & _
						 XCellsI19(i))
		Next
		ed.WriteMessage(vbCrLf & "------------------------------------------")
		ed.WriteMessage(vbCrLf & "AREA      = " & XCells19.ToString("F4") & " ha  (" & XCells191.ToString("F2") & " m2)")
		ed.WriteMessage(vbCrLf & "PERIMETRO = " & XCells111.ToString("F3") & " m")
		ed.WriteMessage(vbCrLf & "==========================================")
	End Sub
#End Region

#Region "Cálculo dos itens SGL a partir de XCellsI2/I4/I6 (SGL_IA - 16/17/18/19/20)"

    '   Lê as coordenadas geodésicas da tela (X = longitude, Y = latitude,
    ' no formato grau/minuto/segundo) e a altitude, e calcula os itens SGL.
	Public Sub ConvertLatLonAltToSgl_GEO_IA()
		Dim NPT As Integer = XCELLNPT
		' The arrays get NPT + 1 slots, because VB takes the upper bound. Only 0 .. NPT - 1 are
		' filled and used.
		Dim GEOLAT_TELA(NPT) As Double
		Dim GEOLON_TELA(NPT) As Double
		Dim GEOALT_TELA(NPT) As Double
		Dim i As Integer

		For i = 0 To NPT - 1
			' Longitude is read from XCellsI2 and latitude from XCellsI4, both as
			' degree/minute/second text.
			GEOLON_TELA(i) = Fangdec_IA(XCellsI2(i))
			GEOLAT_TELA(i) = Fangdec_IA(XCellsI4(i))
			GEOALT_TELA(i) = val(XCellsI6(i))
		Next i
		CalculaSGL_IA(GEOLAT_TELA, GEOLON_TELA, GEOALT_TELA, NPT)
	End Sub

    '   Converte Leste/Norte (UTM na MC e hemisfério do usuário) para
    ' Geodésica via rotina paramétrica própria, com a Altitude, e calcula
    ' os itens SGL.
	Public Sub ConvertLatLonAltToSgl_UTM_IA()
		Dim NPT As Integer = XCELLNPT
		Dim GEOLAT_TELA(NPT) As Double
		Dim GEOLON_TELA(NPT) As Double
		Dim GEOALT_TELA(NPT) As Double
		Dim i As Integer
		Dim mcDeg As Double = XCells13
		Dim Hem As Double
		' Only XCells15 = 2 means south, with false northing 10000000. Any other value means
		' north.
		If XCells15 = 2 Then
			Hem = 10000000
		Else : Hem = 0
		End If

		For i = 0 To NPT - 1
			Dim dE As Double = Val(XCellsI2(i))
			Dim dN As Double = Val(XCellsI4(i))
			GEOALT_TELA(i) = val(XCellsI6(i))
			' rotina paramétrica: UTM -> geodésica (MC e falso norte do hemisfério)
			Dim geo = Utm2Geo_IA(dE, dN, mcDeg, Hem)
			GEOLAT_TELA(i) = geo(0)
			GEOLON_TELA(i) = geo(1)
		Next i
		CalculaSGL_IA(GEOLAT_TELA, GEOLON_TELA, GEOALT_TELA, NPT)
	End Sub

    '   Núcleo de cálculo dos itens SGL (XCellsI16, I17, I18, I19, I20), a
    ' partir de coordenadas geodésicas (lat/lon/alt) e de um centro de
    ' projeção obtido pela média aritmética dos vértices.
    ' Saídas:
    '   SglE/SglN/SglU - plano topocêntrico centrado no centro de projeção
    '   Distância (horizontal topocêntrica) e azimute ao próximo vértice
    '   Área e perímetro do polígono no plano SGL
	Private Sub CalculaSGL_IA(ByVal lat() As Double, ByVal lon() As Double, ByVal alt() As Double, ByVal npt As Integer)

		' 1) CENTRO DE PROJEÇÃO = média aritmética das coordenadas.
		Dim ajst As Integer
		Dim LAT_SUM As Double = 0
		Dim LON_SUM As Double = 0
		Dim ALT_SUM As Double = 0
		For ajst = 0 To npt - 1
			LAT_SUM = LAT_SUM + lat(ajst)
			LON_SUM = LON_SUM + lon(ajst)
			ALT_SUM = ALT_SUM + alt(ajst)
		Next
		' With npt = 0 these averages are NaN, but no vertex uses them, so area and perimeter come
		' out 0.
		Dim latCentro As Double = LAT_SUM / npt
		Dim lonCentro As Double = LON_SUM / npt
		Dim altCentro As Double = ALT_SUM / npt
		Dim ecefCx_CNTR As Double, ecefCy_CNTR As Double, ecefCz_CNTR As Double

		' 2) ECEF do centro + base horizontal topocêntrica (E, N, U) do centro.
		Dim ceftr() As Double = Geo2Ecef_IA(latCentro, lonCentro, altCentro)
		ecefCx_CNTR = ceftr(0)
		ecefCy_CNTR = ceftr(1)
		ecefCz_CNTR = ceftr(2)

		Dim latCr_RAD As Double = latCentro * IA_RAD
		Dim lonCr_RAD As Double = lonCentro * IA_RAD
		Dim sinLonCr As Double = Math.Sin(lonCr_RAD)
		Dim cosLonCr As Double = Math.Cos(lonCr_RAD)
		Dim sinLatCr As Double = Math.Sin(latCr_RAD)
		Dim cosLatCr As Double = Math.Cos(latCr_RAD)

		' 3) Coordenadas SGL (E, N) de cada vértice.
		Dim ESTGEOT2() As Double = New Double(npt) {}
		Dim NORTGEOT2() As Double = New Double(npt) {}

		Dim SE_SGL_IA As Double = 0
		Dim SN_SGL_IA As Double = 0

		Dim npt_dd As Integer = npt - 1
		' Para cada ponto vértice...
		npt_dd = npt - 1
		For i_dd = 0 To npt_dd
			Dim ecef_v() As Double = Geo2Ecef_IA(lat(i_dd), lon(i_dd), alt(i_dd))
			' diferença do ponto ao centro, em ECEF...
			Dim dc_x As Double = ecef_v(0) - ecefCx_CNTR
			Dim dc_y As Double = ecef_v(1) - ecefCy_CNTR
			Dim dc_z As Double = ecef_v(2) - ecefCz_CNTR

			' ... projetada na base (E, N, U) do centro.
			SE_SGL_IA = -sinLonCr * dc_x + cosLonCr * dc_y + IA_FEAST
			SN_SGL_IA = -sinLatCr * cosLonCr * dc_x - sinLatCr * sinLonCr * dc_y + cosLatCr * dc_z + IA_FNORTH
			Dim SU_SGL_IA As Double = cosLatCr * cosLonCr * dc_x + cosLatCr * sinLonCr * dc_y + sinLatCr * dc_z + altCentro

			ESTGEOT2(i_dd) = SE_SGL_IA
			NORTGEOT2(i_dd) = SN_SGL_IA
			XCellsI16(i_dd) = ESTGEOT2(i_dd)
			XCellsI17(i_dd) = NORTGEOT2(i_dd)
			XCellsI18(i_dd) = SU_SGL_IA
		Next

		' 4) Área, perímetro, distância e azimute ao ponto seguinte.
		Dim area2 As Double = 0
		Dim Perim As Double = 0
		Dim k_j As Integer
		npt_dd = npt - 1
		For i_dd = 0 To npt_dd
			' Acresce ao somatório da área.
			k_j = i_dd + 1
			' This wraps the last vertex back to the first, so the polygon closes without a
			' repeated vertex.
			If k_j = npt Then k_j = 0

			' This is the shoelace term; its sign depends on vertex order, hence Math.Abs below. A
			' 100 m square sums to 20000, giving 10000 m², which is 1 ha.
			area2 = area2 + ESTGEOT2(i_dd) * NORTGEOT2(k_j) - ESTGEOT2(k_j) * NORTGEOT2(i_dd)
			' Lado no plano SGL, para o perímetro.
			Dim Ef_j As Double = ESTGEOT2(k_j) - ESTGEOT2(i_dd)
			Dim Nf_j As Double = NORTGEOT2(k_j) - NORTGEOT2(i_dd)
			Dim DIST_SEG_G As Double = Math.Sqrt(Ef_j * Ef_j + Nf_j * Nf_j)
			Perim = Perim + DIST_SEG_G

			' Distância e azimute ao próximo ponto.
			Dim DistSgl As Double = DistSegmento_IA(lat(i_dd), lon(i_dd), alt(i_dd), _
													lat(k_j), lon(k_j), alt(k_j))
			XCellsI20(i_dd) = ArredondaNBR5891_IA(DistSgl, 2)
			' The azimuth is taken in the SGL plane of the centre, not at each vertex.
			Dim azCalc = AzimutePlano_IA(ESTGEOT2(i_dd), NORTGEOT2(i_dd), _
										 ESTGEOT2(k_j), NORTGEOT2(k_j))
			XCellsI19(i_dd) = Ggmmss_IA(azCalc)
		Next

		' arredonda
		area2 = Math.Abs(area2) / 2
		XCells191 = ArredondaNBR5891_IA(area2, 2)
		' Hectares are rounded from the unrounded area, not from the already rounded m² value.
		XCells19 = ArredondaNBR5891_IA(area2 / 10000.0, 4)
		' The perimeter sums unrounded sides and is rounded once.
		XCells111 = ArredondaNBR5891_IA(Perim, 2)

	End Sub

#End Region

#Region "Utilitários próprios de geodésica"

	'   Distância HORIZONTAL TOPOCÊNTRICA entre dois vértices: ambos são
	' levados à altitude média, convertidos para ECEF e a diferença é
	' projetada no plano horizontal local do primeiro vértice.
	Private Function DistSegmento_IA(ByVal lat1 As Double, ByVal lon1 As Double, ByVal h1 As Double, _
								ByVal lat2 As Double, ByVal lon2 As Double, ByVal h2 As Double) As Double
		' Both points are placed at the mean height, so a height difference adds nothing to the
		' distance.
		Dim hm As Double = (h1 + h2) / 2
		Dim p1() As Double = Geo2Ecef_IA(lat1, lon1, hm)
		Dim p2() As Double = Geo2Ecef_IA(lat2, lon2, hm)
		Dim dSGL_x As Double = p2(0) - p1(0)
		Dim dSGL_y As Double = p2(1) - p1(1)
		Dim dSGL_z As Double = p2(2) - p1(2)

		' The horizontal plane is that of the first point, so swapping the two points can change
		' the result slightly.
		Dim latR As Double = lat1 * IA_RAD
		Dim lonR As Double = lon1 * IA_RAD
		Dim sinLon As Double = Math.Sin(lonR)
		Dim cosLon As Double = Math.Cos(lonR)
		Dim sinLat As Double = Math.Sin(latR)
		Dim cosLat As Double = Math.Cos(latR)
		Dim Es As Double = -sinLon * dSGL_x + cosLon * dSGL_y
		Dim Ns As Double = -sinLat * cosLon * dSGL_x - sinLat * sinLon * dSGL_y + cosLat * dSGL_z
		Return Math.Sqrt(Es * Es + Ns * Ns)
	End Function

    ' Arredondamento NBR 5891/77: regra "arredondar para par".
	Private Function ArredondaNBR5891_IA(ByVal Valor As Double, Optional ByVal Casas As Integer = 2) As Double
		' Rounding goes through Decimal, so 2.125 is rounded as 2.125 rather than by its binary
		' approximation. NaN, or a value beyond the Decimal range, throws OverflowException.
		Dim v As Decimal = CType(Valor, Decimal)
		' There is a single stage, ties to even, straight to Casas places. With Casas = 2, 2.125
		' gives 2.12, and 2.1251 gives 2.13.
		Return Convert.ToDouble(Math.Round(v, Casas, MidpointRounding.ToEven))
	End Function

#End Region

End Module
