' Exposes LISP-callable functions to a Teigha-hosted CAD session, plus helpers that convert angles
' between forms. One group formats decimal degrees as degree-minute-second text, converts between
' decimal degrees and a packed D.MMSS number, and converts between degrees and radians. Another
' reads a binary file of 64-byte point records into a nested LISP list, and another launches an
' external query module with a coordinate pair. The functions share no state and can be called in
' any order. Option Compare Text makes the "LAT"/"LON" Select Case comparisons case-insensitive.
Option Compare Text
Imports Teigha.Runtime
Imports Entity = Teigha.DatabaseServices.Entity
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports Teigha.DatabaseServices
Imports System.ServiceProcess
Imports System.Management
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web

Partial Public Class ClassELTANEX
    Implements IExtensionApplication

    ''' <summary>
    ''' Takes (number format) and returns DMS text with seconds fixed at three decimals, because DCM
    ''' is hard-coded to 3. For example, -23.5 with "LAT" gives PG -23, MG -30 and SG 0, which
    ''' yields 23°30'00.000"S.
    ''' </summary>
    <LispFunction("FCDEGGMS")>
    Public Function FCDEGGMS(rbfArgs As ResultBuffer) As String

        Dim X() = rbfArgs.AsArray
        Dim Numero As Double = X(0).Value
        Dim Formato As String = X(1).Value
        Dim PG As Double
        Dim MG As Double
        Dim SG As Double
        Dim DCM As Integer = 3
        Dim RESULTADO As String
        Dim ND As Double
        Dim GR As String
        Dim MI As String
        Dim SE As String
        Dim HE As String
        ND = Numero
        ' Fix truncates toward zero, so degrees, minutes and seconds all carry the sign of ND. The
        ' parts are shown as absolute values, and the sign is expressed by the hemisphere letter
        ' or the leading "-".
        PG = Fix(ND)
        MG = Fix((ND - PG) * 60)
        SG = ((ND - PG) * 60 - MG) * 60
        GR = Math.Abs(PG)
        MI = Math.Abs(MG)
        ' The If chain below picks 0–8 second decimals, and any DCM outside that range keeps this
        ' three-decimal default.
        SE = Format(Math.Abs(SG), "00.000")
        If DCM = 0 Then
            SE = Format(Math.Abs(SG), "00")
        ElseIf DCM = 1 Then
            SE = Format(Math.Abs(SG), "00.0")
        ElseIf DCM = 2 Then
            SE = Format(Math.Abs(SG), "00.00")
        ElseIf DCM = 3 Then
            SE = Format(Math.Abs(SG), "00.000")
        ElseIf DCM = 4 Then
            SE = Format(Math.Abs(SG), "00.0000")
        ElseIf DCM = 5 Then
            SE = Format(Math.Abs(SG), "00.00000")
        ElseIf DCM = 6 Then
            SE = Format(Math.Abs(SG), "00.000000")
        ElseIf DCM = 7 Then
            SE = Format(Math.Abs(SG), "00.0000000")
        ElseIf DCM = 8 Then
            SE = Format(Math.Abs(SG), "00.00000000")
        End If
        ' LAT and LON use N or E only when ND is greater than zero, so exactly 0 is labelled S or
        ' W. Any other format string prefixes "-" for negative values.
        Select Case Formato
            Case "LAT"
                HE = "S"
                If ND > 0 Then HE = "N"
                RESULTADO = GR & "°" & MI & "'" & SE & """" & HE
            Case "LON"
                HE = "W"
                If ND > 0 Then HE = "E"
                RESULTADO = GR & "°" & MI & "'" & SE & """" & HE
            Case Else
                HE = ""
                If ND < 0 Then HE = "-"
                RESULTADO = HE & GR & "°" & MI & "'" & SE & """"
        End Select
        FCDEGGMS = RESULTADO
    End Function

    ''' <summary>
    ''' Behaves like FCDEGGMS, except that a third argument sets the number of second decimals.
    ''' </summary>
    <LispFunction("FCDEGGMS2")>
    Public Function FCDEGGMS2(rbfArgs As ResultBuffer) As String

        'Converte graus para Grau, Minuto e Segundo
        Dim X() = rbfArgs.AsArray
        Dim Numero As Double = X(0).Value
        Dim Formato As String = X(1).Value
        Dim DCM As Integer = X(2).Value
        Dim RESULTADO As String
        Dim ND As Double
        Dim GR As String
        Dim MI As String
        Dim SE As String
        Dim HE As String
        Dim PG As Double
        Dim MG As Double
        Dim SG As Double


        ND = Numero
        PG = Fix(ND)
        MG = Fix((ND - PG) * 60)
        SG = ((ND - PG) * 60 - MG) * 60

        GR = Math.Abs(PG)
        MI = Math.Abs(MG)
        SE = Format(Math.Abs(SG), "00.000")
        If DCM = 0 Then
            SE = Format(Math.Abs(SG), "00")
        ElseIf DCM = 1 Then
            SE = Format(Math.Abs(SG), "00.0")
        ElseIf DCM = 2 Then
            SE = Format(Math.Abs(SG), "00.00")
        ElseIf DCM = 3 Then
            SE = Format(Math.Abs(SG), "00.000")
        ElseIf DCM = 4 Then
            SE = Format(Math.Abs(SG), "00.0000")
        ElseIf DCM = 5 Then
            SE = Format(Math.Abs(SG), "00.00000")
        ElseIf DCM = 6 Then
            SE = Format(Math.Abs(SG), "00.000000")
        ElseIf DCM = 7 Then
            SE = Format(Math.Abs(SG), "00.0000000")
        ElseIf DCM = 8 Then
            SE = Format(Math.Abs(SG), "00.00000000")
        End If
        Select Case Formato
            Case "LAT"
                HE = "S"
                If ND > 0 Then HE = "N"
                RESULTADO = GR & "°" & MI & "'" & SE & """" & HE
            Case "LON"
                HE = "W"
                If ND > 0 Then HE = "E"
                RESULTADO = GR & "°" & MI & "'" & SE & """" & HE
            Case Else
                HE = ""
                If ND < 0 Then HE = "-"
                RESULTADO = HE & GR & "°" & MI & "'" & SE & """"
        End Select
        FCDEGGMS2 = RESULTADO

    End Function
    ''' <summary>
    ''' Converts a packed D.MMSS value to decimal degrees. For example, 10.3015 gives GR 10, ANG
    ''' 30.15, MI 30 and SE 15, which yields 10 + 30/60 + 15/3600 ≈ 10.5041667.
    ''' </summary>
    Function GMSDEG(AngGMS As Double) As Double
        Dim SINAL As Integer
        Dim GR As Double
        Dim MI As Double
        Dim SE As Double
        Dim ANG As Double
        ' The sign is removed so that Fix works on the magnitude, and it is reapplied at the end.
        ' An input of 0 gives SINAL 0 and therefore a result of 0.
        SINAL = Math.Sign(AngGMS)
        AngGMS = AngGMS * SINAL
        ANG = AngGMS
        GR = Fix(ANG)
        ' Round to 10 places before truncating so binary error cannot drop a minute: 10.30 - 10
        ' gives 0.29999…, which Fix would turn into 29 (46.36 - 46 is 0.35999999999999943).
        ANG = Math.Round((ANG - GR) * 100, 10)
        MI = Fix(ANG)
        ANG = ANG - MI
        SE = ANG * 100
        GMSDEG = (GR + MI / 60 + SE / 3600) * SINAL
    End Function

    ''' <summary>
    ''' Converts decimal degrees to the packed D.MMSS form, the reverse of GMSDEG. For example,
    ''' 10.5041667 gives GR 10, MI 30 and SE ≈ 15.0001, which yields ≈ 10.3015.
    ''' </summary>
    Function DEGGMS(AngDeg As Double) As Double

        Dim GR As Double
        Dim MI As Double
        Dim SE As Double
        Dim SINAL As Integer
        Dim ANG As Double
        SINAL = Math.Sign(AngDeg)
        AngDeg = AngDeg * SINAL
        ANG = Math.Round(AngDeg, 9)
        GR = Fix(ANG)
        ' Rounding minutes to 7 places can reach 60. For example, 10.999999999 gives 59.99999994,
        ' which rounds to 60, so minutes become 0 and degrees become 11.
        ANG = Math.Round((ANG - GR) * 60, 7)
        If ANG >= 60 Then
            ANG = ANG - 60
            GR = GR + 1
        End If
        MI = Fix(ANG)
        If MI >= 60 Then
            MI = MI - 60
            GR = GR + 1
        End If
        SE = (ANG - MI) * 60
        ' When seconds reach 60 after rounding to five places, a minute is carried, and the carry
        ' passes on into degrees if minutes then reach 60.
        If Math.Round(SE, 5) >= 60 Then
            SE = 60 - Math.Round(SE, 5)
            MI = MI + 1
            If MI >= 60 Then
                MI = MI - 60
                GR = GR + 1
            End If
        End If
        ' Minutes are packed as hundredths and seconds as ten-thousandths, so 10°30'15" becomes 10
        ' + 0.30 + 0.0015 = 10.3015.
        DEGGMS = (GR + MI / 100 + SE / 10000) * SINAL
    End Function

    ''' <summary>
    ''' 4·Atan(1) equals π. The ByRef argument is only read, so the caller's variable is left
    ''' unchanged.
    ''' </summary>
    Private Function RADIANOS(ByRef ANGG As Double) As Double
        RADIANOS = ANGG * (4 * Math.Atan(1) / 180)
    End Function

    Private Function GRAUS(ByRef ANGR As Double) As Double
        GRAUS = ANGR * (180 / (4 * Math.Atan(1)))
    End Function

    Function ATanH(value As Double) As Double
        ' Equals ½·ln((1+v)/(1−v)) and is real only for |value| < 1.
        Return Math.Log((1 + value) / (1 - value)) / 2
    End Function

    ''' <summary>
    ''' Computes ln(v + √(v²+1)), which is defined for every real value.
    ''' </summary>
    Function ASinH(value As Double) As Double
        Return Math.Log(value + Math.Sqrt(value * value + 1))
    End Function

    ''' <summary>
    ''' Returns the number of whole 64-byte records, or nil if the file is missing, shorter than 64
    ''' bytes, or does not start with byte 1. Integer division drops a trailing partial record, so a
    ''' 200-byte file gives 3.
    ''' </summary>
    <LispFunctionAttribute("VALNERONTS330CHECK")>
    Public Function VALNERONTS330CHECK(rbfArgs As ResultBuffer)
        Try
            Dim X() = rbfArgs.AsArray
            Dim Arquivo As String = X(0).Value

            If Not File.Exists(Arquivo) Then Return Nothing

            Dim Bytes As Byte() = File.ReadAllBytes(Arquivo)
            'Primeiro BYTE deve ser 1
            If Bytes.Length < 64 Then Return Nothing
            If Bytes(0) <> 1 Then Return Nothing
            Return Bytes.Length \ 64
        Catch ex As Teigha.Runtime.Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads every 64-byte record without the first-byte check that VALNERONTS330CHECK applies.
    ''' Byte 3 holds the record type, bytes 4–13 the name, byte 14 the code, and bytes 24, 32 and 40
    ''' the doubles read as north, east and height.
    ''' </summary>
    <LispFunctionAttribute("VALNERONTS330READ")>
    Public Function VALNERONTS330READ(rbfArgs As ResultBuffer)
        Try
            Dim X() = rbfArgs.AsArray
            Dim Arquivo As String = X(0).Value

            If Not File.Exists(Arquivo) Then Return Nothing

            Dim Bytes As Byte() = File.ReadAllBytes(Arquivo)

            ' Any bytes beyond the last multiple of 64 are ignored.
            Dim Registros As Integer = Bytes.Length \ 64
            If Registros = 0 Then Return Nothing

            Dim Coordenadas As New ResultBuffer
            ' The result is a list of (name north
            ' east height code) lists, each field a string.
            Coordenadas.Add(New TypedValue(LispDataType.ListBegin))

            Dim ContadorPontos As Integer = 0

            For I As Integer = 0 To Registros - 1
                Dim Pacote(63) As Byte
                Array.Copy(Bytes, I * 64, Pacote, 0, 64)

                Dim TipoPacote As Byte = Pacote(3)

                ' ACEITAR: Ponto natural (1) e ligação manual (5)
                If TipoPacote <> 1 AndAlso TipoPacote <> 5 Then Continue For

                Dim NomeBytes(9) As Byte
                Array.Copy(Pacote, 4, NomeBytes, 0, 10)
                ' The name is decoded as Windows-1252, then null padding and surrounding spaces
                ' are removed. A name that ends up empty causes the record to be skipped.
                Dim Nome As String = Encoding.GetEncoding(1252).GetString(NomeBytes).TrimEnd(vbNullChar).Trim

                If Nome = "" Then Continue For

                Dim CodigoByte As Byte = Pacote(14)
                Dim Codigo As String
                ' Only printable ASCII (32–126) is kept as the code character; any other byte
                ' becomes "V".
                If CodigoByte >= 32 AndAlso CodigoByte < 127 Then
                    Codigo = Chr(CodigoByte)
                Else
                    Codigo = "V"
                End If

                Dim Norte As Double = BitConverter.ToDouble(Pacote, 24)
                Dim Este As Double = BitConverter.ToDouble(Pacote, 32)
                Dim Altitude As Double = BitConverter.ToDouble(Pacote, 40)

                ' Validações
                If Double.IsNaN(Norte) OrElse Double.IsInfinity(Norte) Then Continue For
                If Double.IsNaN(Este) OrElse Double.IsInfinity(Este) Then Continue For
                ' A record is dropped if north or east is not finite, or if both are exactly zero.
                ' Altitude is not checked.
                If Norte = 0 AndAlso Este = 0 Then Continue For

                Dim SI As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
                ' The invariant culture keeps "." as the decimal separator in every locale, so
                ' 7456123.4567 becomes "7456123.457".
                Dim StrNorte As String = Norte.ToString("F3", SI)
                Dim StrEste As String = Este.ToString("F3", SI)
                Dim StrAltitude As String = Altitude.ToString("F3", SI)

                Coordenadas.Add(New TypedValue(LispDataType.ListBegin))
                Coordenadas.Add(New TypedValue(LispDataType.Text, Nome))
                Coordenadas.Add(New TypedValue(LispDataType.Text, StrNorte))
                Coordenadas.Add(New TypedValue(LispDataType.Text, StrEste))
                Coordenadas.Add(New TypedValue(LispDataType.Text, StrAltitude))
                Coordenadas.Add(New TypedValue(LispDataType.Text, Codigo))
                Coordenadas.Add(New TypedValue(LispDataType.ListEnd))

                ContadorPontos += 1
            Next

            Coordenadas.Add(New TypedValue(LispDataType.ListEnd))
            ' The outer list is closed first, but if no record was accepted the function returns
            ' nil instead of an empty list.
            If ContadorPontos = 0 Then Return Nothing
            Return Coordenadas

        Catch ex As Teigha.Runtime.Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Starts MODULOS\ONR-CONSULTA.exe from the folder of the loaded assembly, without waiting for
    ''' it to finish. The function returns "OK" once the process is launched, and "ERRO" if
    ''' launching raises a Win32 or Teigha exception, for example when the executable is missing.
    ''' </summary>
    <LispFunctionAttribute("FCCONSULTAONR")>
    Public Function FCCONSULTAONR(rbfArgs As ResultBuffer)
        Try
            Dim CI As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

            Dim X() = rbfArgs.AsArray
            Dim ValorX As Double = X(0).Value
            Dim ValorY As Double = X(1).Value
            Dim TipoConsulta As String = CStr(X(2).Value).ToUpper

            ' Six invariant-culture decimals are used, so (-23.5, -46.6) becomes "-23.500000,
            ' -46.600000".
            Dim Coordendas As String = ValorX.ToString("F6", CI) & ", " & ValorY.ToString("F6", CI)
            Dim AppPath As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)
            Dim ExePath As String = AppPath & "\MODULOS\ONR-CONSULTA.exe"
            Dim psi As New ProcessStartInfo
            psi.FileName = ExePath
            ' The coordinates are quoted, so "x, y" reaches the module as one argument despite
            ' its comma and space.
            psi.Arguments = """" & Coordendas & """ " & TipoConsulta
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            ' Process.Start may return Nothing, which the ?. operator tolerates. Dispose releases
            ' only the process handle and leaves the launched module running.
            Process.Start(psi)?.Dispose()

            ' Indica sucesso
            FCCONSULTAONR = New ResultBuffer(New TypedValue(LispDataType.Text, "OK"))
        Catch ex As Teigha.Runtime.Exception
            FCCONSULTAONR = New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO"))
        Catch ex As System.ComponentModel.Win32Exception
            FCCONSULTAONR = New ResultBuffer(New TypedValue(LispDataType.Text, "ERRO"))
        End Try
    End Function

End Class
