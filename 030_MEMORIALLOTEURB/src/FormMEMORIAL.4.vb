' Loads a saved memorial text file back into this form. SUB_LERDADOSX reads the first line to pick
' a reader: a "00**INCRA" or "00**GERAL" marker goes to LER_DADOSX_OUTRO, and anything else goes
' to LER_DADOSX_LOTEURB. LER_DADOSX_OUTRO reads file number 2 strictly in order, using MEMLINHA,
' MEMCAMPO and MEMITEM to fetch lines and strip their prefixes. It fills the shared per-point
' arrays and form-level fields, then copies the values into the controls. Only the position of a
' line in the file says what it holds, so the number and order of reads must match the file layout
' exactly.
Imports System.IO
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Bricscad.Runtime
Imports Bricscad.EditorInput
Partial Public Class FormMEMORIAL
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' These are declared WithEvents so handlers with Handles clauses can bind to them.
    ''' LER_DADOSX_OUTRO writes saved header values into TXT02 through TXT05 and TXT07.
    ''' </summary>
    Public WithEvents TXT02 As System.Windows.Forms.TextBox
    Public WithEvents TXT03 As System.Windows.Forms.TextBox
    Public WithEvents TXT04 As System.Windows.Forms.TextBox
    Public WithEvents TXT05 As System.Windows.Forms.TextBox
    Public WithEvents TXT07 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ComboBox5 and ComboBox6 take LI13 and LI14 only when those values are nonblank, so a blank
    ''' saved value keeps the current selection.
    ''' </summary>
    Public WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBox6 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' A blank NOMEARQ or a missing file makes this return silently without touching the form.
    ''' </summary>
    Public Sub SUB_LERDADOSX()

        Dim LI01 As String = ""

        If Trim(NOMEARQ & "") = "" Then Exit Sub
        If Not File.Exists(NOMEARQ) Then Exit Sub


        Try
            ' File number 2 is shared with MEMLINHA, MEMITEM's callers and LER_DADOSX_OUTRO, which
            ' opens the same number again.
            FileOpen(2, NOMEARQ, OpenMode.Input)
            If EOF(2) = False Then
                ' UCase and Trim make the marker test ignore case and surrounding spaces, so "
                ' 00**incra " still matches. An empty file leaves LI01 empty, and the file goes to
                ' the lot reader.
                LI01 = UCase(Trim(LineInput(2)))
            End If
        Catch
            ' A failed read is treated as a file with no marker instead of aborting the load.
            LI01 = ""
        End Try
        Try
            ' The file must be closed before either reader runs, because FileOpen on a file number
            ' that is still open raises an error. The Try keeps a failed close from blocking the
            ' load.
            FileClose(2)
        Catch
        End Try
        '------------------------------------------------------------
        If LI01 = "00**INCRA" Then
            MsgBox("ARQUIVO DO MEMORIAL INCRA-SIGEF." & vbCrLf &
                   "SERAO LIDOS OS PONTOS E OS DADOS COMPATIVEIS COM O LOTE URBANO.")
            LER_DADOSX_OUTRO("INCRA")
            Exit Sub
        End If

        If LI01 = "00**GERAL" Then
            MsgBox("ARQUIVO DO MEMORIAL GERAL." & vbCrLf &
                   "SERAO LIDOS OS PONTOS E OS DADOS COMPATIVEIS COM O LOTE URBANO.")
            LER_DADOSX_OUTRO("GERAL")
            Exit Sub
        End If

        ' Any other first line, including an empty one, goes to LER_DADOSX_LOTEURB.
        LER_DADOSX_LOTEURB()
        '-------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Returns an empty string at end of file, so reads past the end of a short file give blanks
    ''' instead of errors. File 2 must already be open.
    ''' </summary>
    Private Function MEMLINHA() As String
        If EOF(2) Then
            Return ""
        End If
        Return LineInput(2)
    End Function
    ''' <summary>
    ''' Returns S from 1-based position N onward, dropping the first N-1 characters. Nothing, or a
    ''' string shorter than N, gives "". For example, MEMCAMPO("AB:hello", 4) gives "hello" and
    ''' MEMCAMPO("AB", 4) gives "".
    ''' </summary>
    Private Function MEMCAMPO(S As String, N As Integer) As String
        If S Is Nothing Then Return ""
        If Len(S) < N Then Return ""
        Return Mid(S, N)
    End Function
    ''' <summary>
    ''' An array that is Nothing, or an index past the end, gives "". A line with fewer fields than
    ''' expected therefore leaves the missing fields blank.
    ''' </summary>
    Private Function MEMITEM(L() As String, IX As Integer, N As Integer) As String
        If L Is Nothing Then Return ""
        If IX > L.GetUpperBound(0) Then Return ""
        Return MEMCAMPO(L(IX), N)
    End Function

    ''' <summary>
    ''' If anything fails while reading or filling, the file is closed and a warning is shown.
    ''' Values already assigned before the failure stay in place.
    ''' </summary>
    Private Sub LER_DADOSX_OUTRO(ORIGEM As String)
        Dim L As String = ""
        Dim IK As Integer

        Dim X As String() = Nothing
        Dim XRC As String() = Nothing

        Try

            Dim LI02 As String = ""
            Dim LI03 As String = ""
            Dim LI04 As String = ""
            Dim LI05 As String = ""
            Dim LI06 As String = ""
            Dim LI07 As String = ""
            Dim LI08 As String = ""
            Dim LI09 As String = ""
            Dim LI10 As String = ""
            Dim LI11 As String = ""
            Dim LI12 As String = ""
            Dim LI13 As String = ""
            Dim LI14 As String = ""
            Dim LI15 As String = ""
            Dim LI16 As String = ""
            Dim LI17 As String = ""
            Dim LI18 As String = ""
            Dim LI19 As String = ""
            Dim LI20 As String = ""
            Dim LI21 As String = ""

            Dim LI22 As String = ""
            Dim LI23 As String = ""
            Dim LI24 As String = ""
            Dim LI25 As String = ""
            Dim LI26 As String = ""
            Dim LI27 As String = ""
            Dim LI28 As String = ""
            Dim LI29 As String = ""
            Dim LI30 As String = ""
            Dim LI31 As String = ""
            Dim LI32 As String = ""
            Dim LI33 As String = ""
            Dim LI34 As String = ""
            Dim LI35 As String = ""
            Dim LI36 As String = ""

            Dim LI37 As String = ""
            Dim LI38 As String = ""
            Dim LI39 As String = ""
            Dim LI40 As String = ""

            Dim LI41 As String = ""
            Dim LI42 As String = ""
            Dim LI43 As String = ""
            Dim LI44 As String = ""

            Dim PT01 As String = ""
            Dim PT02 As String = ""
            Dim PT03 As String = ""
            Dim PT04 As String = ""
            Dim PT05 As String = ""
            Dim PT06 As String = ""
            Dim PT07 As String = ""
            Dim PT08 As String = ""
            Dim PT09 As String = ""
            Dim PT10 As String = ""
            Dim PT11 As String = ""

            FileOpen(2, NOMEARQ, OpenMode.Input)

            ' SUB_LERDADOSX has already checked the marker line, so here it is only skipped.
            L = MEMLINHA() '00**INCRA / 00**GERAL

            ' Each header line loses its first three characters. LI02 through LI21 are 20 lines
            ' read in fixed order, so one extra or missing read shifts every later value.
            LI02 = MEMCAMPO(MEMLINHA(), 4)
            LI03 = MEMCAMPO(MEMLINHA(), 4)
            LI04 = MEMCAMPO(MEMLINHA(), 4)
            LI05 = MEMCAMPO(MEMLINHA(), 4)
            LI06 = MEMCAMPO(MEMLINHA(), 4)
            LI07 = MEMCAMPO(MEMLINHA(), 4)
            LI08 = MEMCAMPO(MEMLINHA(), 4)
            LI09 = MEMCAMPO(MEMLINHA(), 4)
            LI10 = MEMCAMPO(MEMLINHA(), 4)
            LI11 = MEMCAMPO(MEMLINHA(), 4)
            LI12 = MEMCAMPO(MEMLINHA(), 4)
            LI13 = MEMCAMPO(MEMLINHA(), 4)
            LI14 = MEMCAMPO(MEMLINHA(), 4)
            LI15 = MEMCAMPO(MEMLINHA(), 4)
            LI16 = MEMCAMPO(MEMLINHA(), 4)
            LI17 = MEMCAMPO(MEMLINHA(), 4)
            LI18 = MEMCAMPO(MEMLINHA(), 4)
            LI19 = MEMCAMPO(MEMLINHA(), 4)
            LI20 = MEMCAMPO(MEMLINHA(), 4)
            LI21 = MEMCAMPO(MEMLINHA(), 4) 'TOTAL DE PONTOS

            ' Val reads the leading number, so "12" or "12 pts" gives 12. A blank or non-numeric
            ' line gives 0, which skips the point loop and goes straight to the trailer lines.
            _pointCount = Val(LI21)
            If _pointCount > 0 Then

                For I = 0 To _pointCount - 1

                    ' Each INCRA point is one semicolon-separated line. Field 0 is ignored, and
                    ' fields 4 and 5 drop four characters instead of three.
                    If ORIGEM = "INCRA" Then

                        L = MEMLINHA()
                        X = L.Split(";")

                        XVERTICE(I) = MEMITEM(X, 1, 4)
                        XPONTO(I) = MEMITEM(X, 2, 4)
                        XDISTANCIA(I) = MEMITEM(X, 3, 4)
                        XRAIO(I) = MEMITEM(X, 4, 5)
                        XCOMP(I) = MEMITEM(X, 5, 5)
                        XAZIMUTE(I) = MEMITEM(X, 6, 4)
                        XCOORDX(I) = MEMITEM(X, 7, 4)
                        XCOORDY(I) = MEMITEM(X, 8, 4)
                        XSITUACAO(I) = MEMITEM(X, 9, 4)
                        XCONFRONTA(I) = MEMITEM(X, 10, 4)
                        XFESCALA(I) = MEMITEM(X, 11, 4)
                        XLATITUDE(I) = MEMITEM(X, 12, 4)
                        XLONGITUDE(I) = MEMITEM(X, 13, 4)

                    Else

                        ' Each GERAL point is 11 value lines followed by 19 skipped lines, 30
                        ' lines per point in all.
                        PT01 = MEMLINHA()
                        PT02 = MEMLINHA()
                        PT03 = MEMLINHA()
                        PT04 = MEMLINHA()
                        PT05 = MEMLINHA()
                        PT06 = MEMLINHA()
                        PT07 = MEMLINHA()
                        PT08 = MEMLINHA()
                        PT09 = MEMLINHA()
                        PT10 = MEMLINHA()
                        PT11 = MEMLINHA()

                        XVERTICE(I) = MEMCAMPO(PT01, 4)
                        XPONTO(I) = MEMCAMPO(PT02, 4)

                        XDISTANCIA(I) = ""
                        XRAIO(I) = ""
                        XCOMP(I) = ""

                        ' After the prefix is stripped, the third point line holds the values for
                        ' XDISTANCIA, XRAIO and XCOMP, separated by spaces. Runs of spaces
                        ' collapse, and missing trailing items stay blank. For example, "AB:12.5
                        ' 30" gives XDISTANCIA "12.5", XRAIO "30" and an empty XCOMP.
                        XRC = MEMCAMPO(PT03, 4).Split(New Char() {" "c},
                                                   StringSplitOptions.RemoveEmptyEntries)
                        If XRC.Length > 0 Then XDISTANCIA(I) = XRC(0)
                        If XRC.Length > 1 Then XRAIO(I) = XRC(1)
                        If XRC.Length > 2 Then XCOMP(I) = XRC(2)

                        XAZIMUTE(I) = MEMCAMPO(PT04, 4)
                        XCOORDX(I) = MEMCAMPO(PT05, 4)
                        XCOORDY(I) = MEMCAMPO(PT06, 4)
                        XSITUACAO(I) = MEMCAMPO(PT07, 4)
                        XCONFRONTA(I) = MEMCAMPO(PT08, 4)
                        XFESCALA(I) = MEMCAMPO(PT09, 4)
                        XLATITUDE(I) = MEMCAMPO(PT10, 4)
                        XLONGITUDE(I) = MEMCAMPO(PT11, 4)
                        '--------------------------------------------------
                        For IK = 1 To 19
                            L = MEMLINHA()
                        Next IK

                    End If

                Next I

                ' This runs after all points are stored. An error here is ignored so the trailer
                ' lines are still read.
                Try : LBPONTOS_ATUALIZA() : Catch : End Try
            End If

            ' The trailer is 15 value lines, 5 skipped lines, 4 value lines, 6 skipped lines, then
            ' 4 final lines. The skip counts are part of the layout.
            LI22 = MEMCAMPO(MEMLINHA(), 4)
            LI23 = MEMCAMPO(MEMLINHA(), 4)
            LI24 = MEMCAMPO(MEMLINHA(), 4)
            LI25 = MEMCAMPO(MEMLINHA(), 4)
            LI26 = MEMCAMPO(MEMLINHA(), 4)
            LI27 = MEMCAMPO(MEMLINHA(), 4)
            LI28 = MEMCAMPO(MEMLINHA(), 4)
            LI29 = MEMCAMPO(MEMLINHA(), 4)
            LI30 = MEMCAMPO(MEMLINHA(), 4)
            LI31 = MEMCAMPO(MEMLINHA(), 4)
            LI32 = MEMCAMPO(MEMLINHA(), 4)
            LI33 = MEMCAMPO(MEMLINHA(), 4)
            LI34 = MEMCAMPO(MEMLINHA(), 4)
            LI35 = MEMCAMPO(MEMLINHA(), 4)
            LI36 = MEMCAMPO(MEMLINHA(), 4)

            For IK = 1 To 5
                L = MEMLINHA()
            Next IK

            LI37 = MEMCAMPO(MEMLINHA(), 4)
            LI38 = MEMCAMPO(MEMLINHA(), 4)
            LI39 = MEMCAMPO(MEMLINHA(), 4)
            LI40 = MEMCAMPO(MEMLINHA(), 4)

            For IK = 1 To 6
                L = MEMLINHA()
            Next IK

            LI41 = MEMCAMPO(MEMLINHA(), 4)
            LI42 = MEMCAMPO(MEMLINHA(), 4)
            LI43 = MEMCAMPO(MEMLINHA(), 4)
            LI44 = MEMCAMPO(MEMLINHA(), 4)

            ' The file is closed before any control is touched, so all reading finishes first.
            FileClose(2)

            '' INTERPRETACAO DOS DADOS LIDOS

            TXT02.Text = LI03
            ' TXT02 through TXT05 take LI03 through LI06.
            TXT03.Text = LI04
            TXT04.Text = LI05
            TXT05.Text = LI06

            ' The two layouts differ here. INCRA puts LI07 and LI08 into TXT06 and TXT07, and
            ' accepts LI16 into ComboBox3 only if it is S or N. GERAL puts LI08 and LI09 into
            ' TXT07 and TXT08.
            If ORIGEM = "INCRA" Then

                TXT06.Text = LI07
                TXT07.Text = LI08
                If UCase(Trim(LI16)) = "S" Or UCase(Trim(LI16)) = "N" Then ComboBox3.Text = UCase(Trim(LI16))

            Else
                TXT07.Text = LI08
                TXT08.Text = LI09

            End If

            ' A blank LI12 keeps the current _centralMeridian and ComboBox4 text.
            If Trim(LI12) <> "" Then
                _centralMeridian = LI12
                ComboBox4.Text = _centralMeridian
            End If

            If Trim(LI13) <> "" Then ComboBox5.Text = LI13
            If Trim(LI14) <> "" Then ComboBox6.Text = LI14

            XPONTOX = LI22
            XLONGIT = LI23
            XLATITU = LI24
            XFATORK = LI25
            XCONVER = LI26
            If Trim(LI27) <> "" Then XDATUM = LI27

            If Trim(LI28) <> "" Then
                ' IDATUM keeps whatever value was read, but ComboBox7 changes only if that value
                ' is a valid XLDATUM index. For example, with three entries, "5" sets IDATUM to 5
                ' and leaves ComboBox7 as it was.
                IDATUM = Val(LI28)
                If IDATUM >= 0 And IDATUM <= XLDATUM.GetUpperBound(0) Then
                    ComboBox7.Text = XLDATUM(IDATUM)
                End If
            End If

            _flagC = LI29
            _flagV = LI30

            If Trim(LI33) <> "" Then
                ' The same bounds check applies here: an out-of-range _cddIndex is stored but
                ' leaves ComboBox8 unchanged.
                _cddIndex = Val(LI33)
                If _cddIndex >= 0 And _cddIndex <= _cddList.GetUpperBound(0) Then
                    ComboBox8.Text = _cddList(_cddIndex)
                End If
            End If

            If Trim(LI34) <> "" Then
                ' An out-of-range _cdcIndex is stored but leaves ComboBox9 unchanged.
                _cdcIndex = Val(LI34)
                If _cdcIndex >= 0 And _cdcIndex <= _cdcList.GetUpperBound(0) Then
                    ComboBox9.Text = _cdcList(_cdcIndex)
                End If
            End If

            '' RESPONSAVEL TECNICO

            TXTRESPONSAVEL.Text = LI37
            TXTTITULO.Text = LI38
            TXTCREA.Text = LI39
            TXT74.Text = LI40

            XDATA = LI41
            XAREAM2 = LI42
            XAREAHA = LI43
            XPERIMETRO = LI44

            ' The text is XAREAHA, then " / ", then XAREAM2; for example, "1,25" and "12500" give
            ' "1,25 / 12500".
            TXT43.Text = XAREAHA & " / " & XAREAM2 ''  AREA
            TXT44.Text = XPERIMETRO ''                  PERIMETRO

        Catch

            ' File 2 may already be closed if the error came after FileClose, so this close is
            ' guarded. The sub then returns, keeping whatever was already assigned.
            Try : FileClose(2) : Catch : End Try
            MessageBox.Show("*** NAO FOI POSSIVEL LER O ARQUIVO. ***", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Exit Sub

        End Try

    End Sub

End Class
