''' <summary>
''' Maps UTM coordinates to a local plane and back with one tie point. The constructor stores the
''' UTM tie point and the local coordinates given to it. It also fixes a combined factor: the
''' elevation factor of XHT divided by the UTM scale factor at XUTME with radius XRM. DE_UTM and
''' PARA_UTM scale offsets from the tie point by that factor in opposite directions, with no
''' rotation.
''' </summary>
Public Class ClassPTL

    Private MEA As Double
    Private MNA As Double
    Private MXA As Double
    Private MYA As Double
    Private MFATOR As Double
    Private MHT As Double

    Public Sub New(ByVal XUTME As Double, ByVal XUTMN As Double,
                   ByVal XXLOC As Double, ByVal XYLOC As Double,
                   ByVal XHT As Double, ByVal XRM As Double)
        MEA = XUTME
        MNA = XUTMN
        MXA = XXLOC
        MYA = XYLOC
        MHT = XHT
        ' Example: XHT = 1000 and XUTME = 500000 give 1.000157 / 0.9996 ≈ 1.0005572.
        MFATOR = STL_FATOR_ELEVACAO(XHT) / STL_FATOR_ESCALA_UTM(XUTME, XRM)
    End Sub

    Public ReadOnly Property FATOR As Double
        Get
            Return MFATOR
        End Get
    End Property

    Public Sub DE_UTM(ByVal XUTME As Double, ByVal XUTMN As Double,
                      ByRef XX As Double, ByRef XY As Double)
        ' With that factor, a point 100 m east of MEA lands 100.0557 m east of MXA.
        XX = MXA + (XUTME - MEA) * MFATOR
        XY = MYA + (XUTMN - MNA) * MFATOR
    End Sub

    Public Sub PARA_UTM(ByVal XX As Double, ByVal XY As Double,
                        ByRef XUTME As Double, ByRef XUTMN As Double)
        XUTME = MEA + (XX - MXA) / MFATOR
        XUTMN = MNA + (XY - MYA) / MFATOR
    End Sub

    Public Function CABECALHO() As String
        Dim LSB As New System.Text.StringBuilder
        LSB.AppendLine("*PLANO TOPOGRAFICO LOCAL (modo de compatibilidade)")
        LSB.AppendLine("*NAO e o Sistema Topografico Local da NBR 14166.")
        LSB.AppendLine("*Gerado por TOPOCAD2000")
        LSB.AppendLine("*Amarracao UTM ........ E=" & STL_FMT(MEA, 3) & "  N=" & STL_FMT(MNA, 3))
        LSB.AppendLine("*Local atribuido ...... X=" & STL_FMT(MXA, 3) & "  Y=" & STL_FMT(MYA, 3))
        LSB.AppendLine("*Ht de referencia ..... " & STL_FMT(MHT, 3) & " m")
        LSB.AppendLine("*Fator combinado ...... " & STL_FMT(MFATOR, 9))
        Return LSB.ToString
    End Function

End Class
